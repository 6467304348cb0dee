using System.Collections.Generic;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;

namespace Lorvara.BeamModelCommands.ModelCommands.GeneralArrangement
{
    /// <summary>
    /// Parameter: double, the span (mm). The profile is rebuilt for the new span: cell number,
    /// stud zones and top flange restraints follow it.
    /// </summary>
    public class LorvaraCellBeamCommandChangeSpan : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraBeamElement.__Span;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            double span = (double)parameter;
            if (span <= 0)
                throw new LorvaraCellBeamCommandException("The span must be larger than zero.", "Invalid Input", KEY);

            bool isTopTee = model.IsTeeSolidFlag(true);
            bool isBotTee = model.IsTeeSolidFlag(false);

            model.CellBeam.Span = span;
            model.GetProfile().Span = span;

            ResetCellNo(model, isTopTee, isBotTee);
            LorvaraCellBeamCommandManager.Instance.CommandResetStudZoneOnly.Execute(model, null);
            ReviseTopFlangeRestraint(model);

            return new LorvaraCellBeamCommandResults(
                LorvaraCellBeamModelDataGroups.GeneralArrangementData,
                LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.StudData,
                LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }

    /// <summary>
    /// Parameter: LorvaraTransverseBeam[] (an empty array removes them all), in order of location.
    /// </summary>
    public class LorvaraCellBeamCommandChangeTransverseBeams : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__TransverseBeams;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            var beams = new LorvaraObjCollectionBase<LorvaraTransverseBeam>();
            beams.AddRange((IEnumerable<LorvaraTransverseBeam>)parameter);
            model.TransverseBeams = beams;
            model.ConnectToChildChangeEvents();

            // The stud zones end at the transverse beams, so they are reset before the sides are
            // revised.
            LorvaraCellBeamCommandManager.Instance.CommandResetStudZoneOnly.Execute(model, null);
            ReviseAfterGAChanges(model);

            return GeneralArrangementResults.AfterGAChanges();
        }
    }

    /// <summary>
    /// Parameter: bool
    /// </summary>
    public class LorvaraCellBeamCommandChangeSide1Perpendicular : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__Side1Perpendicular;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.Side1Perpendicular = (bool)parameter;
            ReviseAfterGAChanges(model);
            return GeneralArrangementResults.AfterGAChanges();
        }
    }

    /// <summary>
    /// Parameter: bool
    /// </summary>
    public class LorvaraCellBeamCommandChangeSide2Perpendicular : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__Side2Perpendicular;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.Side2Perpendicular = (bool)parameter;
            ReviseAfterGAChanges(model);
            return GeneralArrangementResults.AfterGAChanges();
        }
    }

    /// <summary>
    /// Parameter: double, the floor spacing on side 1 (mm); zero means no floor on that side.
    /// </summary>
    public class LorvaraCellBeamCommandChangeFloorSide1Spacing : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__FloorSide1Spacing;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.FloorSide1Spacing = GeneralArrangementResults.CheckSpacing((double)parameter, KEY);
            ReviseAfterGAChanges(model);
            return GeneralArrangementResults.AfterGAChanges();
        }
    }

    /// <summary>
    /// Parameter: double, the floor spacing on side 2 (mm).
    /// </summary>
    public class LorvaraCellBeamCommandChangeFloorSide2Spacing : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__FloorSide2Spacing;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.FloorSide2Spacing = GeneralArrangementResults.CheckSpacing((double)parameter, KEY);
            ReviseAfterGAChanges(model);
            return GeneralArrangementResults.AfterGAChanges();
        }
    }

    /// <summary>
    /// Parameter: bool, true for an edge beam.
    /// </summary>
    public class LorvaraCellBeamCommandChangeEdgeElement : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraBeamElement.__EdgeElement;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.CellBeam.EdgeElement = (bool)parameter;
            ReviseAfterGAChanges(model);
            return GeneralArrangementResults.AfterGAChanges();
        }
    }

    /// <summary>
    /// Parameter: LorvaraCellBeamConstructionType. The template, composite design and
    /// automation status follow the construction type.
    /// </summary>
    public class LorvaraCellBeamCommandChangeConstructionType : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__ConstructionType;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.ConstructionType = (LorvaraCellBeamConstructionType)parameter;
            ReviseCompositeDesign(model);
            ReviseAutomateStatus(model);
            ResetPrecamber(model);
            return new LorvaraCellBeamCommandResults(
                LorvaraCellBeamModelDataGroups.GeneralArrangementData,
                LorvaraCellBeamModelDataGroups.BeamGeneralData,
                LorvaraCellBeamModelDataGroups.SlabData,
                LorvaraCellBeamModelDataGroups.AutomateData,
                LorvaraCellBeamModelDataGroups.LoadCombinationsData,
                LorvaraCellBeamModelDataGroups.MiscData);
        }
    }

    /// <summary>
    /// What the general arrangement commands share.
    /// </summary>
    internal static class GeneralArrangementResults
    {
        /// <summary>
        /// The groups ReviseAfterGAChanges can change: sides, studs, deck and composite design.
        /// </summary>
        public static LorvaraCellBeamCommandResults AfterGAChanges()
        {
            return new LorvaraCellBeamCommandResults(
                LorvaraCellBeamModelDataGroups.GeneralArrangementData,
                LorvaraCellBeamModelDataGroups.StudData,
                LorvaraCellBeamModelDataGroups.SlabData,
                LorvaraCellBeamModelDataGroups.BeamGeneralData,
                LorvaraCellBeamModelDataGroups.LoadCombinationsData,
                LorvaraCellBeamModelDataGroups.FloorRoofLoadingData);
        }

        public static double CheckSpacing(double spacing, string key)
        {
            if (spacing < 0)
                throw new LorvaraCellBeamCommandException("The floor spacing can't be negative.", "Invalid Input", key);
            return spacing;
        }
    }
}
