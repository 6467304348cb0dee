/*
 * Commands that change model-wide settings: fire design and method, building type, loaded-area
 * category, deflection and frequency limits, precamber, method switches and two slab flags. Plain
 * setters derive from LorvaraCellBeamMiscValueCommand and report only MiscData. The others
 * override Execute to bring dependent data in line, such as fire combinations or flags that apply
 * only to some slabs, and they also report the extra groups they touch. Each of these commands
 * stores the new value first and then reads it back from the model when it derives anything.
 * MiscCommands.SetFireLiveFactor is the helper that the building-type and category commands share.
 */
using Lorvara.BeamConfigurations;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;
using Lorvara.Engineering.Eurocode;

namespace Lorvara.BeamModelCommands.ModelCommands.Misc
{
    /// <summary>
    /// Parameter: bool. Switching fire design on adds the fire combinations of the design code
    /// when the model has none.
    /// </summary>
    public class LorvaraCellBeamCommandChangeFireDesign : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__FireDesign;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The flag is stored before the check because the check runs only when the model now
            // has fire design switched on.
            model.FireDesign = (bool)parameter;
            // Fire combinations are generated only when the model has no valid one, so fire
            // combinations already there, and their edited factors, are kept. Switching fire
            // design off leaves its combinations in place.
            if (model.FireDesign && !model.HasValidFireLoadComb())
                LorvaraCellBeamLoadCasesDataFactory.ResetFireComb(model);
            // Both groups are reported even when no combination was added.
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.MiscData, LorvaraCellBeamModelDataGroups.LoadCombinationsData);
        }
    }

    /// <summary>
    /// Parameter: LorvaraCellBeamFireMethod
    /// </summary>
    public class LorvaraCellBeamCommandChangeFireMethod : LorvaraCellBeamMiscValueCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__FireMethod;
        public override string Key => KEY;
        protected override void SetValue(LorvaraSingleBeamModel model, object value) { model.FireMethod = (LorvaraCellBeamFireMethod)value; }
    }

    /// <summary>
    /// Parameter: LorvaraBuildingType. Under BS 5950 the live-load factor of the fire
    /// combinations follows the building type.
    /// </summary>
    public class LorvaraCellBeamCommandChangeBuildingType : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__BuildingType;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The type is stored first because the factor below is read back from
            // model.BuildingType.
            model.BuildingType = (LorvaraBuildingType)parameter;
            // Under any other design code only the building type changes, and the fire
            // combinations keep their live-load factor.
            if (model.DesignCode == LorvaraDesignCodeType.BS5950)
                MiscCommands.SetFireLiveFactor(model, LorvaraCellBeamBSLoadCombFactory.GetFireLiveLoadFactor(model.BuildingType));
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.MiscData, LorvaraCellBeamModelDataGroups.LoadCombinationsData);
        }
    }

    /// <summary>
    /// Parameter: LorvaraEC.LorvaraECCategoryOfLoadedArea. Under the Eurocodes the live-load
    /// factor of the fire combinations is the category's psi1.
    /// </summary>
    public class LorvaraCellBeamCommandChangeCategoryOfLoadedArea : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__Cat;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The category is stored first because GetImposedPsi reads it from the model; the
            // final argument 1 selects psi1.
            model.Cat = (LorvaraEC.LorvaraECCategoryOfLoadedArea)parameter;
            if (model.DesignCode == LorvaraDesignCodeType.EC)
                MiscCommands.SetFireLiveFactor(model, LorvaraCellBeamECLoadCombFactory.GetImposedPsi(model.ECAnnexType, model, 1));
            // FloorRoofLoadingData is reported as well, because the loaded-area category is shown
            // with that data too.
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.MiscData,
                LorvaraCellBeamModelDataGroups.LoadCombinationsData, LorvaraCellBeamModelDataGroups.FloorRoofLoadingData);
        }
    }

    /// <summary>
    /// Parameter: double, the site altitude (m).
    /// </summary>
    public class LorvaraCellBeamCommandChangeAltitude : LorvaraCellBeamMiscValueCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__Altitude;
        public override string Key => KEY;
        protected override void SetValue(LorvaraSingleBeamModel model, object value) { model.Altitude = (double)value; }
    }

    /// <summary>
    /// Parameter: double
    /// </summary>
    public class LorvaraCellBeamCommandChangeImposedAsPermanentRatio : LorvaraCellBeamMiscValueCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__ImposedAsPermanentRatio;
        public override string Key => KEY;
        protected override void SetValue(LorvaraSingleBeamModel model, object value) { model.ImposedAsPermanentRatio = (double)value; }
    }

    /// <summary>
    /// Parameter: bool. Kept only where it applies, as ReviseCompositeDesign keeps it.
    /// </summary>
    public class LorvaraCellBeamCommandChangeCompositeHollowcorePlacementOfInsituConcrete : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__CompositeHollowcorePlacementOfInsituConcrete;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // A request for true is stored only when the model passes the applicability check, so
            // true on a model where it does not apply stores false. A request for false is always
            // stored.
            model.CompositeHollowcorePlacementOfInsituConcrete = (bool)parameter && model.IsCompositeHollowcoreForPlacementOfInsituConcreteApplicable();
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.MiscData, LorvaraCellBeamModelDataGroups.SlabData);
        }
    }

    /// <summary>
    /// Parameter: bool. Kept only for a one-way slab acting compositely that is not perpendicular
    /// on both sides, as ReviseCompositeDesign keeps it.
    /// </summary>
    public class LorvaraCellBeamCommandChangeTransverseJointsBetweenUnitsGrouted : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__TransverseJointsBetweenUnitsGrouted;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // All four conditions must hold, so for example true on a two-way slab stores false.
            // If the parameter is false, && stops the evaluation before any of the model queries
            // run.
            model.TransverseJointsBetweenUnitsGrouted = (bool)parameter && model.GetSlabType() == LorvaraSlabType.OneWay
                && !model.IsBothSidesPerpendicular() && model.GetCompositeActionType() == LorvaraCompsiteActionType.Composite;
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.MiscData, LorvaraCellBeamModelDataGroups.SlabData);
        }
    }

    /// <summary>
    /// Parameter: double, the span over imposed deflection ratio.
    /// </summary>
    public class LorvaraCellBeamCommandChangeImposedDeflectionLimit : LorvaraCellBeamMiscValueCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__ImposedDeflectionLimit;
        public override string Key => KEY;
        protected override void SetValue(LorvaraSingleBeamModel model, object value) { model.ImposedDeflectionLimit = (double)value; }
    }

    /// <summary>
    /// Parameter: double. Cleared back to zero where a precamber does not apply.
    /// </summary>
    public class LorvaraCellBeamCommandChangePrecamber : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__Precamber;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The value is stored before the reset so that ResetPrecamber sees it and can clear it
            // back to zero where a precamber does not apply.
            model.Precamber = (double)parameter;
            ResetPrecamber(model);
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.MiscData);
        }
    }

    /// <summary>
    /// Parameter: bool
    /// </summary>
    public class LorvaraCellBeamCommandChangeImposedLoadReduction : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__ImposedLoadReduction;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // FloorRoofLoadingData is reported along with MiscData, since this switch is shown
            // with the floor and roof loading.
            model.ImposedLoadReduction = (bool)parameter;
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.MiscData, LorvaraCellBeamModelDataGroups.FloorRoofLoadingData);
        }
    }

    /// <summary>
    /// Parameter: double (Hz)
    /// </summary>
    public class LorvaraCellBeamCommandChangeNaturalFreqLimit : LorvaraCellBeamMiscValueCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__NaturalFreqLimit;
        public override string Key => KEY;
        protected override void SetValue(LorvaraSingleBeamModel model, object value) { model.NaturalFreqLimit = (double)value; }
    }

    /// <summary>
    /// Parameter: bool
    /// </summary>
    public class LorvaraCellBeamCommandUseOldVierendeelMethod : LorvaraCellBeamMiscValueCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__UseOldVierendeelMethod;
        public override string Key => KEY;
        protected override void SetValue(LorvaraSingleBeamModel model, object value) { model.UseOldVierendeelMethod = (bool)value; }
    }

    /// <summary>
    /// Parameter: bool
    /// </summary>
    public class LorvaraCellBeamCommandUseOldLTBMethod : LorvaraCellBeamMiscValueCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__UseOldLTBMethod;
        public override string Key => KEY;
        protected override void SetValue(LorvaraSingleBeamModel model, object value) { model.UseOldLTBMethod = (bool)value; }
    }

    /// <summary>
    /// Parameter: bool
    /// </summary>
    public class LorvaraCellBeamCommandUseOldDefMethod : LorvaraCellBeamMiscValueCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__UseOldDefMethod;
        public override string Key => KEY;
        protected override void SetValue(LorvaraSingleBeamModel model, object value) { model.UseOldDefMethod = (bool)value; }
    }

    /// <summary>
    /// Base of the commands that set one value of the model's miscellaneous data from the
    /// parameter.
    /// </summary>
    public abstract class LorvaraCellBeamMiscValueCommand : LorvaraCellBeamModelCommand
    {
        /// <summary>
        /// Receives the command parameter exactly as it was given, so each override does its own
        /// cast and throws on a wrong boxed type.
        /// </summary>
        protected abstract void SetValue(LorvaraSingleBeamModel model, object value);

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            SetValue(model, parameter);
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.MiscData);
        }
    }

    internal static class MiscCommands
    {
        /// <summary>
        /// Sets the live-load factor of every fire combination of the model.
        /// </summary>
        public static void SetFireLiveFactor(LorvaraSingleBeamModel model, double factor)
        {
            // The combinations come from GetLoadCombs, and only those whose design situation is
            // Fire are changed. If there are none, nothing changes.
            foreach (var comb in model.GetLoadCombs())
            {
                if (comb.DesignSituation == LorvaraDesignSituation.Fire)
                    comb.SafetyPartialLiveFactor = factor;
            }
        }
    }
}
