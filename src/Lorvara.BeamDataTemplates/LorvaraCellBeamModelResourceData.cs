/*
 * Mutable record of one beam design job: design code and annex, project header strings, load
 * values, floor geometry, slab, stud, profile, restraint and automation sub-records, and fire
 * settings. Every member is a public field, and ProfileData is the only sub-record created with
 * the object.
 */
using System;
using Lorvara.Core.Enums;
using static Lorvara.Engineering.Eurocode.LorvaraEC;

namespace Lorvara.BeamDataTemplates
{
    public sealed class LorvaraCellBeamModelResourceData
    {

        public LorvaraCellBeamSingleBeamModelTemplate Template;
        public LorvaraDesignCodeType DesignCode;
        public LorvaraECAnnexType ECAnnexType;
        public LorvaraCellBeamSingleBeamModelType BeamModelType;
        /// <summary>
        /// These header strings start as empty strings rather than null.
        /// </summary>
        public string ClientName = "";
        public string CompanyName = "";
        public string Revision = "";
        public string JobNo = "";
        public string Engineer = "";
        public string Reference = "";
        public LorvaraCellBeamConstructionType ConstructionType = LorvaraCellBeamConstructionType.NONE;
        public bool DeckVoidsFilled = false;
        public double ImposedDeflectionLimit = 0.0;
        public double NaturalFreqLimit = 0.0;
        public double ImposedAsPermanentRatio = 0.0;
        public double MinDeadLoad = 0.0;
        /// <summary>
        /// Spelled NonStrcturalScreedLoad and, below, CeilingServiecesFinishesLoad. These load
        /// fields have no initializer and start at 0.
        /// </summary>
        public double NonStrcturalScreedLoad;
        public double CeilingServiecesFinishesLoad;
        public double SnowLoad;
        public double WindDownLoad;
        public double WindUpLoad;
        public double ConstructionLoad;
        public bool ImposedLoadReduction = false;
        public double ImposedPartitionsLoad;
        public double ImposedOccupancyLoad;
        public double PondingEffectLoad = 0.0;
        public LorvaraBuildingType BuildingType = LorvaraBuildingType.Invalid;
        /// <summary>
        /// FireDesign starts false, while FireMethod below still defaults to EXPLICIT_PIT_TEMP.
        /// </summary>
        public bool FireDesign;
        public LorvaraECCategoryOfLoadedArea Cat = LorvaraECCategoryOfLoadedArea.C1;

        public double Altitude = 0.0;
        public bool Side1Perpendicular = true;
        public bool Side2Perpendicular = true;
        public double FloorSide1Spacing = 0.0;
        public double FloorSide2Spacing = 0.0;
        public double Span = 0.0;
        public bool EdgeElement = false;
        public bool CompositeDesign = false;
        public bool FENVAVIAPlugComposite = false;
        public bool Cantilever = false;
        public bool Propped = false;

        /// <summary>
        /// The count and the three parallel arrays are independent fields. Nothing here allocates
        /// the arrays, which start null, or keeps their lengths equal to the count.
        /// </summary>
        public int TransverseBeamCount;
        public double[] TransverseBeamLocation;
        public double[] TransverseBeamMass;
        public int[] TransverseBeamSide;
        /// <summary>
        /// These two, and RestraintsData and AutomateData below, start null and must be assigned
        /// before their fields are read.
        /// </summary>
        public LorvaraCellBeamSlabResourceData SlabData;
        public LorvaraCellBeamStudResourceData StudData;
        public LorvaraCellBeamGeometryProfileResourceData ProfileData = new LorvaraCellBeamGeometryProfileResourceData();

        public LorvaraCellBeamRestraintsResourceData RestraintsData;
        public LorvaraCellBeamAutomateResourceData AutomateData;
        public LorvaraCellBeamFireMethod FireMethod = LorvaraCellBeamFireMethod.EXPLICIT_PIT_TEMP;
    }

}
