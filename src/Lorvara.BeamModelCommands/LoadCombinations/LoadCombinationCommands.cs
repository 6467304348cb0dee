/*
 * Commands that add, regenerate, remove and edit the model's load cases and the combination each
 * case holds. Each Execute takes the model and an untyped parameter, casts the parameter to the
 * shape it expects, changes the model, and returns a result naming LoadCombinationsData as the
 * changed group. Index parameters address model.LoadCases directly, so they are zero-based
 * positions in that list, not the case numbers shown to the user. The single-value editors share
 * one Execute in LorvaraCellBeamLoadCombValueCommand and differ only in their Key and in which
 * field their SetValue writes.
 */
using Lorvara.BeamConfigurations;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;

namespace Lorvara.BeamModelCommands.ModelCommands.LoadCombinations
{
    /// <summary>
    /// Adds a load case at the end, numbered after the existing ones, with a normal ultimate
    /// combination whose factors are all zero until they are set. The parameter is ignored.
    /// </summary>
    public class LorvaraCellBeamCommandAddNewLoadComb : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "AddNewLoadComb";

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The new number is Count + 1 and is not compared with the numbers in use: with cases
            // numbered 1, 2 and 3 it is 4, but after case 1 is removed it is 3 again. All seven
            // factors start at 0 and the name is empty.
            model.AddLoadCase(LorvaraCellBeamLoadCaseFactory.CreateNewLoadCase(model.LoadCases.Count + 1, "",
                LorvaraDesignSituation.Normal, LorvaraLimitState.Ultimate, 0, 0, 0, 0, 0, 0, 0, false));
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.LoadCombinationsData);
        }
    }

    /// <summary>
    /// Replaces every load case by the combinations of the model's design code. The parameter is
    /// ignored.
    /// </summary>
    public class LorvaraCellBeamCommandAutoGenerateLoadCombs : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "AutoGenerateLoadCombs";

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // Reset rebuilds the list from the model's design code, and the composite revision
            // runs after it so that it works on the generated cases, not on the ones being
            // replaced.
            LorvaraCellBeamLoadCasesDataFactory.Reset(model);
            ReviseLoadCombsForCompositeDesign(model);
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.LoadCombinationsData);
        }
    }

    /// <summary>
    /// Parameter: int, the index of the load case to remove.
    /// </summary>
    public class LorvaraCellBeamCommandRemoveLoadComb : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "RemoveLoadComb";

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The parameter must be a boxed int, since a boxed long fails to unbox. An index
            // outside the list throws before anything is removed.
            model.RemoveLoadCase(model.LoadCases[(int)parameter]);
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.LoadCombinationsData);
        }
    }

    /// <summary>
    /// Base of the commands that set one value of one combination. Parameter: object[] with
    /// [0] = index of the load case (int), [1] = the value.
    /// </summary>
    public abstract class LorvaraCellBeamLoadCombValueCommand : LorvaraCellBeamModelCommand
    {
        protected abstract void SetValue(LorvaraLoadCombination comb, object value);

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The outer array holds the position first and the new value second; anything other
            // than an object[] throws an InvalidCastException here.
            object[] parameters = (object[])parameter;
            // The value is passed on unconverted, and each subclass casts it to its own type, so
            // the caller must box exactly that type.
            SetValue(model.LoadCases[(int)parameters[0]].GetComb(), parameters[1]);
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.LoadCombinationsData);
        }
    }

    public class LorvaraCellBeamCommandChangeLoadCombDeadFactor : LorvaraCellBeamLoadCombValueCommand
    {
        /// <summary>
        /// Each editor reuses the field-name constant of the value it writes as its own key, so the
        /// key and the edited field share one name.
        /// </summary>
        public static readonly string KEY = LorvaraLoadCombination.__LoadCombDF;
        public override string Key => KEY;
        /// <summary>
        /// Unboxing needs a boxed double: a boxed int such as 1 throws an InvalidCastException, so
        /// the caller must pass 1.0. The same holds for every factor command below.
        /// </summary>
        protected override void SetValue(LorvaraLoadCombination comb, object value) { comb.SafetyPartialDeadFactor = (double)value; }
    }

    public class LorvaraCellBeamCommandLoadCombChangeLiveFactor : LorvaraCellBeamLoadCombValueCommand
    {
        public static readonly string KEY = LorvaraLoadCombination.__LoadCombLF;
        public override string Key => KEY;
        protected override void SetValue(LorvaraLoadCombination comb, object value) { comb.SafetyPartialLiveFactor = (double)value; }
    }

    public class LorvaraCellBeamCommandLoadCombChangeSuperDeadFactor : LorvaraCellBeamLoadCombValueCommand
    {
        public static readonly string KEY = LorvaraLoadCombination.__LoadCombSDF;
        public override string Key => KEY;
        protected override void SetValue(LorvaraLoadCombination comb, object value) { comb.SafetyPartialSuperDeadFactor = (double)value; }
    }

    public class LorvaraCellBeamCommandLoadCombChangeNormalSnowFactor : LorvaraCellBeamLoadCombValueCommand
    {
        public static readonly string KEY = LorvaraLoadCombination.__LoadCombNSNF;
        public override string Key => KEY;
        protected override void SetValue(LorvaraLoadCombination comb, object value) { comb.SafetyPartialNormalSnowFactor = (double)value; }
    }

    public class LorvaraCellBeamCommandLoadCombChangeExceptionalSnowFactor : LorvaraCellBeamLoadCombValueCommand
    {
        public static readonly string KEY = LorvaraLoadCombination.__LoadCombESNF;
        public override string Key => KEY;
        protected override void SetValue(LorvaraLoadCombination comb, object value) { comb.SafetyPartialExceptionalSnowFactor = (double)value; }
    }

    public class LorvaraCellBeamCommandLoadCombChangeWindUpFactor : LorvaraCellBeamLoadCombValueCommand
    {
        public static readonly string KEY = LorvaraLoadCombination.__LoadCombWUF;
        public override string Key => KEY;
        protected override void SetValue(LorvaraLoadCombination comb, object value) { comb.SafetyPartialWindUpFactor = (double)value; }
    }

    public class LorvaraCellBeamCommandLoadCombChangeWindDownFactor : LorvaraCellBeamLoadCombValueCommand
    {
        public static readonly string KEY = LorvaraLoadCombination.__LoadCombWDF;
        public override string Key => KEY;
        protected override void SetValue(LorvaraLoadCombination comb, object value) { comb.SafetyPartialWindDownFactor = (double)value; }
    }

    /// <summary>
    /// Value: object[] with [0] = LorvaraLimitState, [1] = LorvaraDesignSituation.
    /// </summary>
    public class LorvaraCellBeamCommandLoadCombChangeStateAndDesignSituation : LorvaraCellBeamLoadCombValueCommand
    {
        public static readonly string KEY = LorvaraLoadCombination.__LoadCombLimitState;
        public override string Key => KEY;
        protected override void SetValue(LorvaraLoadCombination comb, object value)
        {
            object[] values = (object[])value;
            // The limit state comes first and the design situation second, which is the reverse of
            // the order CreateNewLoadCase takes them in.
            comb.LimitState = (LorvaraLimitState)values[0];
            comb.DesignSituation = (LorvaraDesignSituation)values[1];
        }
    }

    public class LorvaraCellBeamCommandLoadCombChangeName : LorvaraCellBeamLoadCombValueCommand
    {
        /// <summary>
        /// This key is the shared object-name constant from LorvaraObjectBase, not one of
        /// LorvaraLoadCombination's own keys.
        /// </summary>
        public static readonly string KEY = LorvaraObjectBase.__Name;
        public override string Key => KEY;
        protected override void SetValue(LorvaraLoadCombination comb, object value) { comb.Name = (string)value; }
    }

    public class LorvaraCellBeamCommandLoadCombChangeNo : LorvaraCellBeamLoadCombValueCommand
    {
        public static readonly string KEY = LorvaraLoadCombination.__LoadCombNo;
        public override string Key => KEY;
        /// <summary>
        /// Only this combination's number changes; the other cases keep theirs, and duplicates are
        /// not checked.
        /// </summary>
        protected override void SetValue(LorvaraLoadCombination comb, object value) { comb.No = (int)value; }
    }
}
