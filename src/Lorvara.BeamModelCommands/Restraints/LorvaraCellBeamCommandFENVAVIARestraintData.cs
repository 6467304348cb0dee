/*
 * Sets the top, bottom and axial restraint types together from one flag: Fork when true and None
 * when false. It then clears the restraint count of every type left at None.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Restraints
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandFENVAVIARestraintData
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "FENVAVIARestraintData";
        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            bool isUniformRestraints = (bool)parameter;

            LorvaraBeamRestraints restraints = model.CellBeam.Restraints;

            // All three types follow the same flag, so either all three counts are zeroed or none
            // is.
            restraints.TopType = isUniformRestraints ? LorvaraBeamRestraintType.Fork : LorvaraBeamRestraintType.None;
            restraints.BottomType = isUniformRestraints ? LorvaraBeamRestraintType.Fork : LorvaraBeamRestraintType.None;
            restraints.AxialType = isUniformRestraints ? LorvaraBeamRestraintType.Fork : LorvaraBeamRestraintType.None;

            // With false, all three setters run with 0: SetTopRestraintsNumber,
            // SetBottomRestraintsNumber and SetAxialRestraintsNumber. With true, the existing
            // counts are kept unchanged.
            if (restraints.TopType == LorvaraBeamRestraintType.None)
                restraints.SetTopRestraintsNumber(0);

            if (restraints.BottomType == LorvaraBeamRestraintType.None)
                restraints.SetBottomRestraintsNumber(0);

            if (restraints.AxialType == LorvaraBeamRestraintType.None)
                restraints.SetAxialRestraintsNumber(0);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.RestraintsData,
                LorvaraCellBeamModelDataGroups.LoadCombinationsData);
        }
    }
}
