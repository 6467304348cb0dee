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
    public class LorvaraCellBeamCommandChangeTransverseBeams : LorvaraCellBeamGAValueCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__TransverseBeams;

        public override string Key => KEY;

        protected override void SetValue(LorvaraSingleBeamModel model, object value)
        {
            var beams = new LorvaraObjCollectionBase<LorvaraTransverseBeam>();
            beams.AddRange((IEnumerable<LorvaraTransverseBeam>)value);
            model.TransverseBeams = beams;
            model.ConnectToChildChangeEvents();

            // The stud zones end at the transverse beams, so they are reset before the sides are
            // revised.
            LorvaraCellBeamCommandManager.Instance.CommandResetStudZoneOnly.Execute(model, null);
        }
    }

    /// <summary>
    /// Parameter: bool
    /// </summary>
    public class LorvaraCellBeamCommandChangeSide1Perpendicular : LorvaraCellBeamGAValueCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__Side1Perpendicular;
        public override string Key => KEY;
        protected override void SetValue(LorvaraSingleBeamModel model, object value) { model.Side1Perpendicular = (bool)value; }
    }

    /// <summary>
    /// Parameter: bool
    /// </summary>
    public class LorvaraCellBeamCommandChangeSide2Perpendicular : LorvaraCellBeamGAValueCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__Side2Perpendicular;
        public override string Key => KEY;
        protected override void SetValue(LorvaraSingleBeamModel model, object value) { model.Side2Perpendicular = (bool)value; }
    }

    /// <summary>
    /// Parameter: double, the floor spacing on side 1 (mm); zero means no floor on that side.
    /// </summary>
    public class LorvaraCellBeamCommandChangeFloorSide1Spacing : LorvaraCellBeamGAValueCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__FloorSide1Spacing;
        public override string Key => KEY;
        protected override void SetValue(LorvaraSingleBeamModel model, object value) { model.FloorSide1Spacing = GeneralArrangementResults.CheckSpacing((double)value, KEY); }
    }

    /// <summary>
    /// Parameter: double, the floor spacing on side 2 (mm).
    /// </summary>
    public class LorvaraCellBeamCommandChangeFloorSide2Spacing : LorvaraCellBeamGAValueCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__FloorSide2Spacing;
        public override string Key => KEY;
        protected override void SetValue(LorvaraSingleBeamModel model, object value) { model.FloorSide2Spacing = GeneralArrangementResults.CheckSpacing((double)value, KEY); }
    }

    /// <summary>
    /// Parameter: bool, true for an edge beam.
    /// </summary>
    public class LorvaraCellBeamCommandChangeEdgeElement : LorvaraCellBeamGAValueCommand
    {
        public static readonly string KEY = LorvaraBeamElement.__EdgeElement;
        public override string Key => KEY;
        protected override void SetValue(LorvaraSingleBeamModel model, object value) { model.CellBeam.EdgeElement = (bool)value; }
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
    /// Base of the commands that set one general arrangement value from the parameter and then
    /// revise what depends on the arrangement.
    /// </summary>
    public abstract class LorvaraCellBeamGAValueCommand : LorvaraCellBeamModelCommand
    {
        protected abstract void SetValue(LorvaraSingleBeamModel model, object value);

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            SetValue(model, parameter);
            ReviseAfterGAChanges(model);
            return GeneralArrangementResults.AfterGAChanges();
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
