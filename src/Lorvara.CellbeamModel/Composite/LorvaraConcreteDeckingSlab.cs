/*
 * Models a concrete slab cast on a steel deck, which it holds as a child object, and raises a
 * change event when its own settings change. The slab's in-situ concrete weight has two parts:
 * concrete filling the deck troughs, sized by VOLN, and a solid layer above the deck. Both parts
 * scale with the wet density converted to N/mm³. Country and the two deck ids live on the deck, so
 * they follow whatever object Deck currently refers to.
 */
using System.Collections.Generic;
using Lorvara.Core;
using Lorvara.Core.Enums;
using Lorvara.Core.Base;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Composite
{
    [LorvaraObjectVersion("1.0", "")]
    public class LorvaraConcreteDeckingSlab : LorvaraConcreteSlabBase
    {
        private bool m_ProppedDeck;
        private bool m_StandardDeck;
        private LorvaraSteelDeck m_Deck;

        private bool m_DeckVoidsFilled;

        public LorvaraConcreteDeckingSlab()
        {
            // Deck is created before the child-event hookup call, so the Deck that
            // GetRelatedChilderen lists is already non-null at that point.
            Deck = new LorvaraSteelDeck();
            ConnectToChildChangeEvents();
        }

        public override LorvaraSlabType SlabType
        {
            get { return LorvaraSlabType.ConcreteSlabOnDeckingShearConnection; }
        }

     
        public static readonly string __Deck = LorvaraReflectProUtil.GetProName<LorvaraConcreteDeckingSlab>(s => s.Deck);
        public LorvaraSteelDeck Deck
        {
            get { return m_Deck; }
            // This setter has no equality check, unlike the others, so assigning even the same
            // deck raises a change event carrying the old and new instances.
            protected set
            {
                var arg = new LorvaraChangeEventArgs(GetType(), __Deck, m_Deck, value);
                m_Deck = value;
                OnChanged(this, arg);
            }
        }

        public static readonly string __DeckVoidsFilled = LorvaraReflectProUtil.GetProName<LorvaraConcreteDeckingSlab>(s => s.DeckVoidsFilled);
        public bool DeckVoidsFilled
        {
            get { return m_DeckVoidsFilled; }
            set
            {
                if (m_DeckVoidsFilled != value)
                {
                    var arg = new LorvaraChangeEventArgs(GetType(), __DeckVoidsFilled, m_DeckVoidsFilled, value);
                    m_DeckVoidsFilled = value;
                    OnChanged(this, arg);
                }
            }
        }

        public double VOLN
        {
            get
            {
                // Deck depth times (TroughSpacing − CrestWidth + TroughWidth) / 2, divided by
                // TroughSpacing. For depth 60, spacing 300, crest 120 and trough 180, that is 60 ×
                // 360 / 2 / 300 = 36. A zero TroughSpacing gives an infinite or NaN double rather
                // than an exception.
                return Deck.OverallDepthExcludingCrestStiffener * (Deck.TroughSpacing - Deck.CrestWidth + Deck.TroughWidth) / 2.0 / Deck.TroughSpacing;
            }
        }

        public override double GetInsituConcreteWeight()
        {
            double W1, W2;
            GetConcreteWeight(out W1, out W2);
            return W1 + W2;
        }

        /// <summary>
        /// W1 is the trough concrete and W2 the layer from the deck top up to Depth, each depth
        /// multiplied by the converted density. With Depth 130 and deck depth 60, W2 uses 70. A
        /// Depth below the deck depth makes W2 negative.
        /// </summary>
        public void GetConcreteWeight(out double W1, out double W2)
        {
            var d = LorvaraUnitConverter.kgOverM3ToNOverMM3(ConcreteWetDensity);
            W1 = VOLN * d;
            W2 = (Depth - Deck.OverallDepthExcludingCrestStiffener) * d;
        }

        public static readonly string __StandardDeck = LorvaraReflectProUtil.GetProName<LorvaraConcreteDeckingSlab>(s => s.StandardDeck);
        public bool StandardDeck
        {
            get { return m_StandardDeck; }
            set
            {
                if (m_StandardDeck != value)
                {
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __StandardDeck, m_StandardDeck, value, true);

                    m_StandardDeck = value;
                    OnChanged(this, arg);
                }
            }
        }

        public static readonly string __ProppedDeck = LorvaraReflectProUtil.GetProName<LorvaraConcreteDeckingSlab>(s => s.ProppedDeck);
        public bool ProppedDeck
        {
            get { return m_ProppedDeck; }
            set
            {
                if (m_ProppedDeck != value)
                {
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __ProppedDeck, m_ProppedDeck, value, true);

                    m_ProppedDeck = value;
                    OnChanged(this, arg);
                }
            }
        }

        /// <summary>
        /// These three properties hold no state of their own: they read and write the current Deck,
        /// and this class raises no change event for them.
        /// </summary>
        public LorvaraCountry Country
        {
            get { return Deck.Country; }
            set { Deck.Country = value; }
        }
        public int DeckPublicId
        {
            get { return Deck.PublicId; }
            set { Deck.PublicId = value; }
        }
        public int DeckCountryId
        {
            get { return Deck.CountryId; }
            set { Deck.CountryId = value; }
        }

        protected override List<ILorvaraObjectBase> GetRelatedChilderen()
        {
            return new List<ILorvaraObjectBase>() { SlabOpenings, Deck };
        }
    }
}
