/*
 * Describes one steel deck profile: its name, country and ids, its geometry, sheet thickness,
 * weight, yield strength, and flags for continuity, reinforcement, availability, propping and
 * depth. The default constructor sets PublicId and DeckId to -1 and Country to Undefined instead
 * of leaving their zero defaults. Copy goes through a private constructor that assigns each of the
 * twenty-three properties. Because every property is a value type, an enum or a string, the clone
 * shares no mutable state with its source.
 */
using Lorvara.Core.Enums;
using System.Linq;

namespace Lorvara.BeamDataTemplates
{
    public sealed class LorvaraCellBeamSteelDeckResourceData  // we are not part of the structure coz our 'ids' are not unique
    {
        public LorvaraCellBeamSteelDeckResourceData() 
        {
            // CountryId is not set here, so a new instance has CountryId 0 next to Country
            // Undefined.
            PublicId = -1;
            DeckId = -1;
            Country = LorvaraCountry.Undefined;
        }

        /// <summary>
        /// Private so that cloning goes through Copy. Only the properties assigned here reach the
        /// clone. Every property is assigned here, so the clone matches the source.
        /// </summary>
        LorvaraCellBeamSteelDeckResourceData(LorvaraCellBeamSteelDeckResourceData from)
        {
            Country = from.Country;
            PublicId = from.PublicId;
            CrestWidth = from.CrestWidth;
            Name = from.Name;
            OverallDepthExcludingCrestStiffener = from.OverallDepthExcludingCrestStiffener;
            OverallDepthIncludingCrestStiffener = from.OverallDepthIncludingCrestStiffener;
            SheetThickness = from.SheetThickness;
            TroughSpacing = from.TroughSpacing;
            TroughWidth = from.TroughWidth;
            Weight = from.Weight;
            YieldingStrength = from.YieldingStrength;
            Continuous = from.Continuous;
            IncludeAsReinf = from.IncludeAsReinf;
            DeckId = from.DeckId;
            CountryId = from.CountryId;
            TroughStiffenerCentersDistance = from.TroughStiffenerCentersDistance;
            AvailableForCellbeam = from.AvailableForCellbeam;
            AvailableForFENVAVIA = from.AvailableForFENVAVIA;
            AvailableForBS = from.AvailableForBS;
            AvailableForEC = from.AvailableForEC;
            Standard = from.Standard;
            Propped = from.Propped;
            Deep = from.Deep;
        }

        public string Name { get; set; }

        public LorvaraCountry Country
        {
            get;
            set; 
        }

        public int PublicId
        {
            get;
            set;
        }

        public int DeckId
        {
            get;
            set;
        }

        /// <summary>
        /// This int is stored separately from the Country enum. Nothing in this class keeps the two
        /// consistent, and the copy constructor copies each one independently.
        /// </summary>
        public int CountryId
        {
            get;
            set;
        }

        public bool Continuous
        {
            get;
            set;
        }

        public bool IncludeAsReinf
        {
            get;
            set;
        }

        public double CrestWidth
        {
            get;
            set;
        }

        /// <summary>
        /// The two overall depths are independent stored values; neither is computed from the other
        /// or from SheetThickness, so each must be set on its own.
        /// </summary>
        public double OverallDepthExcludingCrestStiffener
        {
            get;
            set;
        }

        public double OverallDepthIncludingCrestStiffener
        {
            get;
            set;
        }

        public double SheetThickness
        {
            get;
            set;
        }

        public double TroughSpacing
        {
            get;
            set;
        }

        public double TroughStiffenerCentersDistance
        {
            get;
            set;
        }

        public double TroughWidth
        {
            get;
            set;
        }

        public double Weight
        {
            get;
            set;
        }

        public double YieldingStrength
        {
            get;
            set;
        }

        /// <summary>
        /// The four availability flags default to false, so a newly constructed deck is marked
        /// available for none of them until a caller sets each flag.
        /// </summary>
        public bool AvailableForCellbeam
        {
            get;
            set;
        }

        public bool AvailableForFENVAVIA
        {
            get;
            set;
        }
        public bool AvailableForBS
        {
            get;
            set;
        }
        public bool AvailableForEC
        {
            get;
            set;
        }

        public bool Standard
        {
            get;
            set;
        }

        public bool Propped
        {
            get;
            set;
        }

        public bool Deep
        {
            get;
            set;
        }

        /// <summary>
        /// Returns a new object, so changing the clone never changes this instance, and the reverse
        /// also holds.
        /// </summary>
        public LorvaraCellBeamSteelDeckResourceData Copy()
        {
            return new LorvaraCellBeamSteelDeckResourceData(this);
        }
    }
}
