/*
 * Commands that add, edit and remove the beam's additional point and distributed loads, and that
 * set its support end forces. Add commands take an object array of per-load object arrays. Change
 * commands take one flat array led by an index, and remove commands take an array of boxed
 * indices. Indices refer to the array returned by GetAppliedLoads, called with (true, false) for
 * point loads and (false, true) for distributed loads, so an index must be used only with commands
 * that make the matching call. Point-load add, change and remove also call ReviseAutoInfills;
 * distributed-load commands do not.
 */
using Lorvara.BeamConfigurations;
using Lorvara.BeamModelCommands.ModelCommands.DirectLoadings;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;

namespace Lorvara.BeamModelCommands.ModelCommands.DirectLoadings
{
    /// <summary>
    /// Add
    /// object[] of object[]
    ///[0] = LorvaraLoadSource
    ///[1] = LorvaraLoadType
    ///[2] = Position
    ///[3] = ForceValue
    /// </summary>
    public class LorvaraCellBeamCommandAddNewAdditionalPointLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "AddNewAdditionalPointLoad";

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            LorvaraBeamElement beam = model.CellBeam;

            // Each inner array is unboxed by position, so its values must be boxed as exactly
            // these types; a boxed int in the position slot throws InvalidCastException. Loads
            // added before a failing entry stay on the beam. An empty outer array adds nothing but
            // still revises auto infills.
            foreach (object[] loadData in (object[])parameter)
            {
                LorvaraLoadSource source = (LorvaraLoadSource)loadData[0];
                LorvaraLoadType loadType = (LorvaraLoadType)loadData[1];

                double position = (double)loadData[2];
                double forceValue = (double)loadData[3];
                
                LorvaraPointLoad load = LorvaraCellBeamLoadFactory.CreateNewPointLoad(
                    forceValue, position, source, loadType);

                beam.AddAdditionalLoad(load);
            }

            // Runs once after all loads are added, not once per load.
            ReviseAutoInfills(model);
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.DirectLoadingData, LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }

    /// <summary>
    /// Add
    ///[0] = LorvaraLoadSource
    ///[1] = LorvaraLoadType
    ///[2] = Position1 (double)
    ///[3] = Position2 (double)
    ///[4] = Value1 (double)
    ///[5] = Value2 (double)
    /// </summary>
    public class LorvaraCellBeamCommandAddNewAdditionalUDLLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "AddNewAdditionalUDLLoad";

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            LorvaraBeamElement beam = model.CellBeam;

            // Same per-entry layout as the point-load command, but with two positions and two
            // values. The factory takes value and position interleaved (value1, position1, value2,
            // position2), unlike their order in the parameter.
            foreach (object[] loadData in (object[])parameter)
            {
                LorvaraLoadSource source = (LorvaraLoadSource)loadData[0];
                LorvaraLoadType loadType = (LorvaraLoadType)loadData[1];

                double position1 = (double)loadData[2];
                double position2 = (double)loadData[3];
                double value1 = (double)loadData[4];
                double value2 = (double)loadData[5];

                LorvaraDistributedLoad load = LorvaraCellBeamLoadFactory.CreateNewDistributedLoad(
                    value1, position1, value2, position2, source, loadType);

                beam.AddAdditionalLoad(load);
            }

            // Unlike the point-load commands, no auto-infill revision is run and only
            // DirectLoadingData is reported.
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.DirectLoadingData);
        }
    }


    /// <summary>
    /// Parameter
    ///[0] = int
    ///[1] = LorvaraLoadSource
    ///[2] = LorvaraLoadType
    ///[3] = Position1 (double)
    ///[4] = Value1 (double)
    /// </summary>
    public class LorvaraCellBeamCommandChangeAdditionalPointLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "ChangeAdditionalPointLoad";

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The index in loadData[0] selects from this array. An out-of-range index throws
            // IndexOutOfRangeException after the parameter has been unboxed but before any load is
            // changed.
            LorvaraLoadBase[] loads = model.CellBeam.GetAppliedLoads(true, false);

            object[] loadData = (object[])parameter;

            int index = (int)loadData[0];

            LorvaraLoadSource source = (LorvaraLoadSource)loadData[1];
            LorvaraLoadType loadType = (LorvaraLoadType)loadData[2];

            double position = (double)loadData[3];

            double forceValue = (double)loadData[4];

            // If the selected entry is not a point load, the as cast yields null and nothing is
            // changed, though auto infills are still revised.
            LorvaraPointLoad load = loads[index] as LorvaraPointLoad;
            if (load != null)
            {
                load.LoadSource = source;
                load.LoadType = loadType;

                load.Location = position;
                load.Value = forceValue;
            }
            ReviseAutoInfills(model);
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.DirectLoadingData, LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }

    /// <summary>
    /// parameter
    ///[0] = index (int)
    ///[1] = LorvaraLoadSource;
    ///[2] = LorvaraLoadType;
    ///[3] = position1 (double)
    ///[4] = position2 (double)
    ///[5] = value1 (double)
    ///[6] = value2 (double)
    /// </summary>
    public class LorvaraCellBeamCommandChangeAdditionalUDLLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "ChangeAdditionalUDLLoad";

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            LorvaraLoadBase[] loads = model.CellBeam.GetAppliedLoads(false, true);

            object[] loadData = (object[])parameter;

            int index = (int)loadData[0];

            LorvaraLoadSource source = (LorvaraLoadSource)loadData[1];
            LorvaraLoadType loadType = (LorvaraLoadType)loadData[2];
            double position1 = (double)loadData[3];
            double position2 = (double)loadData[4];
            double value1 = (double)loadData[5];
            double value2 = (double)loadData[6];

            // An entry that is not a distributed load is skipped through the as cast. Otherwise
            // all four position and value fields are overwritten together.
            LorvaraDistributedLoad load = loads[index] as LorvaraDistributedLoad;
            if (load != null)
            {
                load.LoadSource = source;
                load.LoadType = loadType;
                load.Location1 = position1;
                load.Location2 = position2;
                load.Value1 = value1;
                load.Value2 = value2;
            }

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.DirectLoadingData);
        }

    }

    /// <summary>
    /// Parameter
    ///[0] = int[]
    /// </summary>
    public class LorvaraCellBeamCommandRemoveAdditionalPointLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "RemoveAdditionalPointLoad";

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model,object parameter)
        {
            LorvaraBeamElement beam = model.CellBeam;

            // The load array is taken once, before anything is removed, so each index refers to
            // the original order. For example, indices {0, 2} remove the first and third loads,
            // not the first load and the one that shifted into slot 2.
            LorvaraLoadBase[] loads = beam.GetAppliedLoads(true, false);

            // The parameter is an object array of boxed ints that the foreach unboxes. A repeated
            // index passes the same load to RemoveAdditionalLoad twice.
            foreach (int index in (object[])parameter)
            {
                beam.RemoveAdditionalLoad(loads[index]);
            }
            ReviseAutoInfills(model);
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.DirectLoadingData, LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }

    /// <summary>
    /// Parameter
    ///[0] = int[]
    /// </summary>
    public class LorvaraCellBeamCommandRemoveAdditionalUDLLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "RemoveAdditionalUDLLoad";

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            LorvaraBeamElement beam = model.CellBeam;

            // Indices are resolved against this snapshot, as in the point-load removal, so earlier
            // removals do not shift later indices.
            LorvaraLoadBase[] loads = beam.GetAppliedLoads(false, true);

            foreach (int index in (object[])parameter)
            {
                beam.RemoveAdditionalLoad(loads[index]);
            }
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.DirectLoadingData);
        }
    }

    /// <summary>
    /// Parameter: double[24]
    /// </summary>
    public class LorvaraCellBeamCommandChangeSupportForcesAndMoments : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraBeamElement.__EndForcesAndMoments;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The first 24 values are passed in order to SetSupportForcesAndMoments, and any
            // values after them are not read. A shorter array throws IndexOutOfRangeException
            // before the beam is updated.
            double[] parms = (double[])parameter;

            model.CellBeam.SetSupportForcesAndMoments(
                parms[0], parms[1], parms[2], parms[3], parms[4], parms[5]
                , parms[6], parms[7], parms[8], parms[9], parms[10], parms[11]
                , parms[12], parms[13], parms[14], parms[15], parms[16], parms[17]
                , parms[18], parms[19], parms[20], parms[21], parms[22], parms[23]);

            // The composite revision only runs when composite or plug-composite design is on.
            // Otherwise the new forces are stored without it.
            if (model.CellBeam.CompositeDesign || model.CellBeam.FENVAVIAPlugComposite)
            {
                ReviseCompositeDesign(model);
            }

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.DirectLoadingData,
                    LorvaraCellBeamModelDataGroups.LoadCombinationsData,
                    LorvaraCellBeamModelDataGroups.BeamGeneralData,
                    LorvaraCellBeamModelDataGroups.SlabData,
                    LorvaraCellBeamModelDataGroups.MiscData,
                    LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
