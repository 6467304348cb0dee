using Lorvara.BeamDataTemplates;
using Lorvara.Core.Enums;
using Lorvara.ProductDataResources;

namespace Lorvara.BeamConfigurations
{
    /// <summary>
    /// The default product data provider.
    /// </summary>
    public class LorvaraBeamDefaultProductDataProvider : LorvaraBeamDefaultProductDataProviderBase
    {
        /// <summary>
        /// A helper function to get the default standard deck.
        /// </summary>
        /// <param name="beamModelType">The beam model type.</param>
        /// <param name="annex">The EC annex type.</param>
        /// <returns>The default standard deck.</returns>
        public override LorvaraCellBeamSteelDeckResourceData GetDefaultStandardDeck(LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraECAnnexType annex)
        {
            // Only British Steel and FENVAVIA beam types have a default deck; any other type throws
            // NotSupportedException. For British Steel, the Netherlands annex gets a different
            // deck from every other annex.
            if (beamModelType == LorvaraCellBeamSingleBeamModelType.BritishSteel && annex != LorvaraECAnnexType.Netherlands)
                return LorvaraCellBeamStandardDeckResourceManager.GetPublicDeck(LorvaraCellBeamStandardDeckResourceManager.LorvaraCellBeamPublicDeckType.CB210).Copy();
            else if (beamModelType == LorvaraCellBeamSingleBeamModelType.BritishSteel && annex == LorvaraECAnnexType.Netherlands)
                return LorvaraCellBeamStandardDeckResourceManager.GetPublicDeck(LorvaraCellBeamStandardDeckResourceManager.LorvaraCellBeamPublicDeckType.CB805max).Copy();
            else if (beamModelType == LorvaraCellBeamSingleBeamModelType.FENVAVIA)
                return LorvaraCellBeamStandardDeckResourceManager.GetPublicDeck(LorvaraCellBeamStandardDeckResourceManager.LorvaraCellBeamPublicDeckType.FENVAVIA_2in22).Copy();
            else
                throw new System.NotSupportedException();
        }

        /// <summary>
        /// A helper function to get the default standard PC unit.
        /// </summary>
        /// <param name="type">The slab type.</param>
        /// <returns>The default standard PC unit.</returns>
        public override LorvaraCellBeamPCUnitResourceData GetDefaultStandardPCUnit(LorvaraSlabType type)
        {
            // Only hollowcore and precast solid slabs have a default unit; others throw. The
            // first unit in each list is the default, so reordering the resource list changes the
            // default.
            if (type == LorvaraSlabType.Hollowcore)
                return CellbeamResources.ResourceManagers.LorvaraCellBeamStandardHollowPCResourceManager.GetHollowCorePCUnits()[0].Copy();
            else if (type == LorvaraSlabType.PCSolidUnit)
                return LorvaraCellBeamStandardSolidPCResourceManager.GetSolidPCUnits()[0].Copy();
            else
                throw new System.NotSupportedException();
        }
    }
}
