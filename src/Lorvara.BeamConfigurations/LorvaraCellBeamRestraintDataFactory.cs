/*
 * Builds and refills a LorvaraBeamRestraints from restraint resource data. CreateNew starts from a
 * new restraints object and applies either the caller's data or the default provider's data for
 * the template, beam type, design code and annex. Reset returns without change on null data.
 * Otherwise it copies the default spacings and restraint types and rebuilds the top, bottom and
 * axial point arrays.
 */
using Lorvara.BeamDataTemplates;
using Lorvara.Core.Enums;
using Lorvara.CellbeamModel.ModelData.Bay;

namespace Lorvara.BeamConfigurations
{
    public class LorvaraCellBeamRestraintDataFactory
    {
        public static LorvaraBeamRestraints CreateNew(LorvaraCellBeamSingleBeamModelTemplate modelTemplate, LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraDesignCodeType designCode, LorvaraECAnnexType ecAnnexType, LorvaraCellBeamRestraintsResourceData templateData)
        {
            LorvaraBeamRestraints restraints = new LorvaraBeamRestraints();

            // If the caller passes no data and the provider also returns null, Reset does nothing
            // and the new object keeps its constructor state.
            if (templateData != null)
            {
                Reset(restraints, templateData);
            }
            else
            {
                var data = LorvaraDefaultModelDataProvider.GetRestraintsData(modelTemplate, beamModelType, designCode, ecAnnexType);
                Reset(restraints, data);
            }

            return restraints;
        }

        public static void Reset(LorvaraBeamRestraints restraints, LorvaraCellBeamRestraintsResourceData templateData)
        {
            if (templateData == null)
            { 
                return;
            }

            ResetRestraintsData(restraints, templateData);
        }

        /// <summary>
        /// Each target array is replaced by one from CreateArray at the source length and filled
        /// element by element with x and k. Top, Bottom and Axial must be non-null in the data,
        /// because their lengths are read directly.
        /// </summary>
        private static void ResetRestraintsData(LorvaraBeamRestraints restraints, LorvaraCellBeamRestraintsResourceData resData)
        {
            restraints.DefaultAxialSpacing = resData.DefaultAxialSpacing;
            restraints.DefaultBottomSpacing = resData.DefaultBottomSpacing;
            restraints.DefaultTopSpacing = resData.DefaultTopSpacing;
            restraints.AxialType = resData.AxialType;
            restraints.TopType = resData.TopType;
            restraints.BottomType = resData.BottomType;

            restraints.Top = Core.Model.LorvaraRestraintData.CreateArray(resData.Top.Length);
            for (int i = 0; i < resData.Top.Length; ++i)
            {
                restraints.Top[i].x = resData.Top[i].x;
                restraints.Top[i].k = resData.Top[i].k;
            }
            restraints.Bottom = Core.Model.LorvaraRestraintData.CreateArray(resData.Bottom.Length);
            for (int i = 0; i < resData.Bottom.Length; ++i)
            {
                restraints.Bottom[i].x = resData.Bottom[i].x;
                restraints.Bottom[i].k = resData.Bottom[i].k;
            }
            restraints.Axial = Core.Model.LorvaraRestraintData.CreateArray(resData.Axial.Length);
            for (int i = 0; i < resData.Axial.Length; ++i)
            {
                restraints.Axial[i].x = resData.Axial[i].x;
                restraints.Axial[i].k = resData.Axial[i].k;
            }
        }
    }
}
