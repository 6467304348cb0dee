/*
 * Commands that each set one floor or roof load value on the bay model from a boxed double and
 * report FloorRoofLoadingData as the changed group. Each command's key is the model's own name
 * constant for the property it writes. None of them checks the value, so negative or zero loads
 * are stored as given, and no revise helper is called.
 */
using Lorvara.BeamModelCommands;
using Lorvara.BeamModelCommands.ModelCommands.FloorRoofLoadings;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Model;

namespace Lorvara.BeamModelCommands.ModelCommands.FloorRoofLoadings
{
    /// <summary>
    /// The parameter must be a boxed double. A boxed int or float throws InvalidCastException
    /// rather than being converted, and this holds for every command in this file.
    /// </summary>
    public class LorvaraCellBeamCommandChangeImposedOccupancyLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__ImposedOccupancyLoad;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.ImposedOccupancyLoad = (double)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.FloorRoofLoadingData);
        }
    }

    public class LorvaraCellBeamCommandChangeImposedPartitionsLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__ImposedPartitionsLoad;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.ImposedPartitionsLoad = (double)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.FloorRoofLoadingData);
        }
    }

    public class LorvaraCellBeamCommandChangeMinDeadLoad : LorvaraCellBeamModelCommand
    {
        /// <summary>
        /// The key is taken from LorvaraSingleBeamModel.__MinDeadLoad, so changing that constant
        /// changes this command's Key as well.
        /// </summary>
        public static readonly string KEY = LorvaraSingleBeamModel.__MinDeadLoad;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.MinDeadLoad = (double)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.FloorRoofLoadingData);
        }
    }

    public class LorvaraCellBeamCommandChangePondingEffectLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__PondingEffectLoad;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // Only the stored value changes. No related load is adjusted here, so a caller that
            // needs other groups refreshed must handle that itself.
            model.PondingEffectLoad = (double)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.FloorRoofLoadingData);
        }
    }

    public class LorvaraCellBeamCommandChangeSnowLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__SnowLoad;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.SnowLoad = (double)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.FloorRoofLoadingData);
        }
    }
    
    /// <summary>
    /// Wind down and wind up are separate model properties with separate commands, so setting one
    /// leaves the other unchanged.
    /// </summary>
    public class LorvaraCellBeamCommandChangeWindDownLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__WindDownLoad;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.WindDownLoad = (double)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.FloorRoofLoadingData);
        }
    }

    /// <summary>
    /// Stores the value exactly as passed; nothing here changes its sign.
    /// </summary>
    public class LorvaraCellBeamCommandChangeWindUpLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__WindUpLoad;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.WindUpLoad = (double)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.FloorRoofLoadingData);
        }
    }

    public class LorvaraCellBeamCommandChangeNonStrcturalScreedLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__NonStrcturalScreedLoad;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // Written directly with no range check, like the other loads in this file.
            model.NonStrcturalScreedLoad = (double)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.FloorRoofLoadingData);
        }
    }
}
