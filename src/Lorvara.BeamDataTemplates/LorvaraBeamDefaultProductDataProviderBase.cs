/*
 * Base provider with two virtual lookups, for a default steel deck and a default precast unit,
 * that subclasses must override.
 */
using System;
using Lorvara.Core.Enums;

namespace Lorvara.BeamDataTemplates
{
    public class LorvaraBeamDefaultProductDataProviderBase
    {
        /// <summary>
        /// Both base implementations throw NotSupportedException rather than return a default or
        /// null.
        /// </summary>
        public virtual LorvaraCellBeamSteelDeckResourceData GetDefaultStandardDeck(LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraECAnnexType annex) { throw new NotSupportedException(); }
        public virtual LorvaraCellBeamPCUnitResourceData GetDefaultStandardPCUnit(LorvaraSlabType type) { throw new NotSupportedException(); }
    }
}
