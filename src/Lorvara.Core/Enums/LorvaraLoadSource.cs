/*
 * Models load sources as shared instances that form a parent–child graph, each backed by one value
 * of the nested LoadType enum. Every constructor call registers the new instance in a static list
 * and links it both ways to the parents passed in. The static fields below are initialized in
 * textual order, so they build the whole graph the first time the class is touched. Equality,
 * hashing, Key and Id all come from the LoadType value, while ToString returns the separate name.
 * Lookups scan the list by key or id, and the subtype checks walk the child links downward from
 * the candidate parent.
 */
using System;
using System.Collections.Generic;


namespace Lorvara.Core.Enums
{
    /// <summary>
    /// FormalLoadSourceKeyIds define the source of a FormalLoadCase
    /// eg. the Lorvara.Core.Enums.LorvaraLoadSource.Snow must have 2 additional child FormalLoadcases: 
    /// Lorvara.Core.Enums.LorvaraLoadSource.NormalSnow and     
    /// Lorvara.Core.Enums.LorvaraLoadSource.ExceptionalSnow
    /// </summary>

    public class LorvaraLoadSource
    {
        /// <summary>
        /// The numeric position of each value is the public Id, the hash code and what
        /// GetSourceById matches, so inserting or reordering values shifts those numbers. For
        /// example Snow is 7, and PcuWeight, appended last, is 59. Values added at the end leave
        /// every earlier number unchanged.
        /// </summary>
        protected enum LoadType
        { 
            //0 Original LoadType
            Any,
            Variable,
            Permanent,
            Dead,
            SuperImposedDead,
            Live,
            Construction,
            Snow,
            Wind,
            WindDown,
            WindUp, //cannot be downward
            AreaLoad,
            BeamLoad,
            AdditionalLoad,
            EndForce,
            AdditionalDeadLoad,
            AdditionalLiveLoad,
            AdditionalConstructionLoad,
            AdditionalSuperImposedDeadLoad,
            AdditionalNormalSnowLoad,
            AdditionalWindUpLoad,
            AdditionalWindDownLoad,
            AreaDead,
            AreaImposed,
            AreaSuperImposedDead,
            AreaConstruction,
            AreaNormalSnow,
            AreaWind,
            AreaWindDown,
            AreaWindUp,
            DeckWeight,
            ConcreteWeightAsConstruction,
            ConcreteWeightAsDead,
            AreaMinDeadLoad,
            NonStructuralScreed,
            CeilingServiecesFinishes,
            TransverseBeamSelfWeight,
            BeamSelfWeight,
            EndMoment,
            EndMomentDead,
            EndMomentLive,
            EndMomentConstruction,
            EndMomentSuperImposedDead,
            EndMomentNormalSnow,
            EndMomentWindUp,
            EndMomentWindDown,
            Axial,
            AxialDead,
            AxialLiveOrVariable,
            AxialConstruction,
            AxialSuperImposedDead,
            AxialNormalSnow,
            AxialWindUp,
            AxialWindDown, 

            //2 new LoadType
            NormalSnow,
            ExceptionalSnow,
            AdditionalExceptionalSnowLoad,
            AxialExceptionalSnow,
            EndMomentExceptionalSnow,

            //3.7 new LoadType
            PcuWeight,
        };

        /// <summary>
        /// Sole identity of an instance: Equals, GetHashCode, Key and Id are all derived from this
        /// value, so two instances built with the same LoadType compare equal.
        /// </summary>
        readonly LoadType m_Type;
        /// <summary>
        /// Display text returned by ToString; it is set by the constructor and is independent of
        /// Key.
        /// </summary>
        readonly string m_Name = "";

        /// <summary>
        /// Direct children and direct parents, kept as mirror images by AddSubType and
        /// AddSuperType; each instance owns its own pair of lists.
        /// </summary>
        protected List<LorvaraLoadSource> m_SubSources = new List<LorvaraLoadSource>();
        protected List<LorvaraLoadSource> m_SuperSources = new List<LorvaraLoadSource>();

        /// <summary>
        /// Registry of every instance in construction order. It must stay declared above the static
        /// source fields, because static initializers run in textual order and the constructor adds
        /// to this list.
        /// </summary>
        private static readonly List<LorvaraLoadSource> m_All = new List<LorvaraLoadSource>();


        /// <summary>
        /// Registers the instance first, then links it to each listed parent. Parents must already
        /// be constructed: a static field referenced before its own initializer has run is still
        /// null, and linking to it throws NullReferenceException. With no parents, params yields an
        /// empty array and the loop does nothing; the null test covers an explicit null argument.
        /// </summary>
        protected LorvaraLoadSource (string name, LoadType loadType, params LorvaraLoadSource[] superTypes)
        {
            m_Name = name;
            m_Type = loadType;
            m_All.Add(this);

            if (superTypes != null)
            {
                foreach (LorvaraLoadSource parent in superTypes)
                {
                    AddSuperType(parent);
                }
            }
        }

        /// <summary>
        /// Returns the enum value's name, not m_Name, and the two can differ: AxialNoramlSnow has
        /// the Key AxialNormalSnow.
        /// </summary>
        public string Key
        {
            get { return m_Type.ToString(); }
        }

        /// <summary>
        /// Adds the link on both sides so a parent's child list and the child's parent list never
        /// disagree; adding the same pair twice leaves duplicate entries in both lists.
        /// </summary>
        protected void AddSubType(LorvaraLoadSource sub)
        {
            m_SubSources.Add(sub);
            sub.m_SuperSources.Add(this);
        }

        /// <summary>
        /// Mirror of AddSubType, called by the constructor once for each parent passed in.
        /// </summary>
        protected void AddSuperType(LorvaraLoadSource super)
        {
            m_SuperSources.Add(super);
            super.m_SubSources.Add(this);
        }

        public override string ToString()
        {
            return m_Name;
        }

        #region ====== operator & bool method =================

        /// <summary>
        /// Two nulls are equal and a null on either side alone is unequal. Otherwise the call
        /// resolves to the typed Equals overload and compares LoadType values.
        /// </summary>
        public static bool operator ==(LorvaraLoadSource obj1, LorvaraLoadSource obj2)
        {
            if ((object)obj1 == null && (object)obj2 == null)
            {
                return true;
            }
            if ((object)obj1 == null)
            {
                return false;
            }
            return obj1.Equals(obj2);
        }

        public static bool operator !=(LorvaraLoadSource obj1, LorvaraLoadSource obj2)
        {
            return !(obj1 == obj2);
        }

        /// <summary>
        /// Compares by LoadType rather than by reference; the reference check only short-circuits
        /// the common case of the same shared instance.
        /// </summary>
        public bool Equals(LorvaraLoadSource obj)
        {
            if ((object)obj == null)
            {
                return false;
            }
            if ((object)this == (object)obj)
            {
                return true;
            }
            return (obj.m_Type == this.m_Type);
        }

        #endregion

        #region ===== system override ==============

        /// <summary>
        /// The as operator binds tighter than !=, so the test applies the typed operator to this
        /// and the cast result. Reaching the cast means the argument is a LorvaraLoadSource equal
        /// to this one, so the remaining Equals call returns true.
        /// </summary>
        public override bool Equals(object obj)
        {
            // For a non-LorvaraLoadSource argument the cast gives null, so this comparison
            // returns false.
            if (obj == null || this != obj as LorvaraLoadSource) { return false; }
            LorvaraLoadSource loadSource = (LorvaraLoadSource)obj;
            if (Equals(loadSource)) { return true; }
            return false;
        }

        #endregion

        /// <summary>
        /// Returns a new array, so changing it does not change the registry. For the fields
        /// declared here the order is declaration order, not Id order: NormalSnow (Id 54) comes
        /// right after Snow (Id 7).
        /// </summary>
        public static LorvaraLoadSource[] GetValues()
        {
            return m_All.ToArray();
        }

        /// <summary>
        /// Linear, case-sensitive match against Key, that is the enum name rather than the display
        /// name. An unknown or null key throws NotSupportedException instead of returning null. For
        /// example AxialLiveOrVariable finds the AxialLive field, while AxialLive throws.
        /// </summary>
        public static LorvaraLoadSource GetSourceByKey(string key)
        {
            foreach (LorvaraLoadSource loadSource in m_All)
            {
                if (loadSource.Key == key)
                {
                    return loadSource;
                }
            }
            throw new NotSupportedException();
        }


        /// <summary>
        /// Matches the enum position returned by Id, so 7 yields Snow; an id with no registered
        /// instance throws NotSupportedException.
        /// </summary>
        public static LorvaraLoadSource GetSourceById(int id)
        {
            foreach (LorvaraLoadSource loadSource in m_All)
            {
                if ((int)loadSource.m_Type == id) { return loadSource; }
            }
            throw new NotSupportedException();
        }

        /// <summary>
        /// Reflexive form of IsSubTypeOf: true when this equals obj by LoadType, when this is a
        /// direct child of obj, or when it lies further down any child chain. Tracing AreaWindUp
        /// against Variable: it is not a direct child, so the search enters Wind, then WindUp,
        /// whose child list contains AreaWindUp. A null obj throws NullReferenceException at the
        /// child list access.
        /// </summary>
        public bool IsEqualOrSubTypeOf(LorvaraLoadSource obj)
        {
            if (this == obj)
            {
                return true;
            }

            if (obj.m_SubSources.Contains(this))
            {
                return true;
            }

            foreach (LorvaraLoadSource sub in obj.m_SubSources)
            {
                if (this.IsSubTypeOf(sub))
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Strict form: a source is not its own subtype, so Variable.IsSubTypeOf(Variable) is
        /// false. The depth-first search relies on the links having no cycle, and the constructor
        /// only links to sources that already exist. A source reachable by two paths may be visited
        /// more than once.
        /// </summary>
        public bool IsSubTypeOf(LorvaraLoadSource obj)
        {
            if (obj.m_SubSources.Contains(this))
            {
                return true;
            }

            foreach (LorvaraLoadSource sub in obj.m_SubSources)
            {
                if (this.IsSubTypeOf(sub))
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Argument order is swapped: X.IsSuperTypeOf(Y) asks whether Y lies below X.
        /// </summary>
        public bool IsSuperTypeOf(LorvaraLoadSource obj)
        {
            return obj.IsSubTypeOf(this);
        }

        /// <summary>
        /// Uses the enum position, which matches Equals because both compare the same LoadType
        /// value.
        /// </summary>
        public override int GetHashCode()
        {
            return Id;
        }

        /// <summary>
        /// standard variable source types are Live, Construction, Wind, Snow 
        /// </summary>
        public bool IsVariable
        {
            // True for Variable itself and for anything below it, including sources with a second
            // parent such as AreaImposed, which also sits under AreaLoad; Any and Permanent return
            // false.
            get { return IsEqualOrSubTypeOf(Variable); }
        }

        /// <summary>
        /// standard permanent source types are Dead, SuperImposedDead
        /// </summary>
        public bool IsPermanent
        {
            // Same search from Permanent, so Dead, SuperImposedDead and everything beneath them,
            // such as DeckWeight or AxialDead, count as permanent.
            get { return IsEqualOrSubTypeOf(Permanent); }
        }

        /// <summary>
        /// Sequential enum Id 
        /// </summary>
        public int Id
        {
            get
            {
                return (int)this.m_Type;
            }
        }

        // LorvaraLoadSource class must have LoadType fields and all static fields mapped
        #region ### original legacy  ###

        public static readonly LorvaraLoadSource Any = new LorvaraLoadSource("Any", LoadType.Any) { };
        /// <summary>
        /// Variable and Permanent both hang under Any, so every source that reaches either of them
        /// is also below Any.
        /// </summary>
        public static readonly LorvaraLoadSource Variable = new LorvaraLoadSource("Variable", LoadType.Variable, Any) { };
        public static readonly LorvaraLoadSource Permanent = new LorvaraLoadSource("Permanent", LoadType.Permanent, Any) { };

        public static readonly LorvaraLoadSource Dead = new LorvaraLoadSource("Dead", LoadType.Dead, Permanent) { };
        public static readonly LorvaraLoadSource SuperImposedDead = new LorvaraLoadSource("SuperImposedDead", LoadType.SuperImposedDead, Permanent) { };

        public static readonly LorvaraLoadSource Live = new LorvaraLoadSource("Live", LoadType.Live, Variable) { };

        public static readonly LorvaraLoadSource Construction = new LorvaraLoadSource("Construction", LoadType.Construction, Variable) { };

        public static readonly LorvaraLoadSource Snow = new LorvaraLoadSource("Snow", LoadType.Snow, Variable) { };
        /// <summary>
        /// NormalSnow and ExceptionalSnow are declared here beside Snow even though their enum
        /// values are near the end. Declaration order sets the GetValues order, while the enum
        /// order sets Id.
        /// </summary>
        public static readonly LorvaraLoadSource NormalSnow = new LorvaraLoadSource("NormalSnow", LoadType.NormalSnow, Snow) { };
        public static readonly LorvaraLoadSource ExceptionalSnow = new LorvaraLoadSource("ExceptionalSnow", LoadType.ExceptionalSnow, Snow) { };

        public static readonly LorvaraLoadSource Wind = new LorvaraLoadSource("Wind", LoadType.Wind, Variable) { };
        public static readonly LorvaraLoadSource WindDown = new LorvaraLoadSource("WindDown", LoadType.WindDown, Wind) { };
        public static readonly LorvaraLoadSource WindUp = new LorvaraLoadSource("WindUp", LoadType.WindUp, Wind) { }; //upward is always +z

        public static readonly LorvaraLoadSource AreaLoad = new LorvaraLoadSource("AreaLoad", LoadType.AreaLoad, Any) { };
        public static readonly LorvaraLoadSource BeamLoad = new LorvaraLoadSource("BeamLoad", LoadType.BeamLoad, Any) { };
        public static readonly LorvaraLoadSource AdditionalLoad = new LorvaraLoadSource("AdditionalLoad", LoadType.AdditionalLoad, BeamLoad) { };
        public static readonly LorvaraLoadSource EndForce = new LorvaraLoadSource("EndForce", LoadType.EndForce, Any) { };

        /// <summary>
        /// Each Additional source has two parents. It sits under BeamLoad through AdditionalLoad
        /// and under the matching dead, live, construction, snow or wind source, and IsPermanent or
        /// IsVariable follows from that second parent.
        /// </summary>
        public static readonly LorvaraLoadSource AdditionalDeadLoad = new LorvaraLoadSource("AdditionalDeadLoad", LoadType.AdditionalDeadLoad, AdditionalLoad, Dead) { };
        public static readonly LorvaraLoadSource AdditionalLiveLoad = new LorvaraLoadSource("AdditionalLiveLoad", LoadType.AdditionalLiveLoad, AdditionalLoad, Live) { };
        public static readonly LorvaraLoadSource AdditionalConstructionLoad = new LorvaraLoadSource("AdditionalConstructionLoad", LoadType.AdditionalConstructionLoad, AdditionalLoad, Construction) { };
        public static readonly LorvaraLoadSource AdditionalSuperImposedDeadLoad = new LorvaraLoadSource("AdditionalSuperImposedDeadLoad", LoadType.AdditionalSuperImposedDeadLoad, AdditionalLoad, SuperImposedDead) { };
        public static readonly LorvaraLoadSource AdditionalNormalSnowLoad = new LorvaraLoadSource("AdditionalNormalSnowLoad", LoadType.AdditionalNormalSnowLoad, AdditionalLoad, NormalSnow) { };
        public static readonly LorvaraLoadSource AdditionalExceptionalSnowLoad = new LorvaraLoadSource("AdditionalExceptionalSnowLoad", LoadType.AdditionalExceptionalSnowLoad, AdditionalLoad, ExceptionalSnow) { };
        public static readonly LorvaraLoadSource AdditionalWindUpLoad = new LorvaraLoadSource("AdditionalWindUpLoad", LoadType.AdditionalWindUpLoad, AdditionalLoad, WindUp) { };
        public static readonly LorvaraLoadSource AdditionalWindDownLoad = new LorvaraLoadSource("AdditionalWindDownLoad", LoadType.AdditionalWindDownLoad, AdditionalLoad, WindDown) { };

        /// <summary>
        /// Area sources list the load category first and AreaLoad second; this order only sets the
        /// order of entries in m_SuperSources.
        /// </summary>
        public static readonly LorvaraLoadSource AreaDead = new LorvaraLoadSource("AreaDead", LoadType.AreaDead, Dead, AreaLoad) { };
        public static readonly LorvaraLoadSource AreaImposed = new LorvaraLoadSource("AreaImposed", LoadType.AreaImposed, Live, AreaLoad) { };
        public static readonly LorvaraLoadSource AreaSuperImposedDead = new LorvaraLoadSource("AreaSuperImposedDead", LoadType.AreaSuperImposedDead, SuperImposedDead, AreaLoad) { };
        public static readonly LorvaraLoadSource AreaConstruction = new LorvaraLoadSource("AreaConstruction", LoadType.AreaConstruction, Construction, AreaLoad) { };
        public static readonly LorvaraLoadSource AreaNormalSnow = new LorvaraLoadSource("AreaNormalSnow", LoadType.AreaNormalSnow, NormalSnow, AreaLoad) { };
        public static readonly LorvaraLoadSource AreaWind = new LorvaraLoadSource("AreaWind", LoadType.AreaWind, Wind, AreaLoad) { };
        public static readonly LorvaraLoadSource AreaWindDown = new LorvaraLoadSource("AreaWindDown", LoadType.AreaWindDown, WindDown, AreaLoad) { };
        public static readonly LorvaraLoadSource AreaWindUp = new LorvaraLoadSource("AreaWindUp", LoadType.AreaWindUp, WindUp, AreaLoad) { };


        public static readonly LorvaraLoadSource DeckWeight = new LorvaraLoadSource("DeckWeight", LoadType.DeckWeight, AreaLoad, Dead) { };
        /// <summary>
        /// PcuWeight shares the parents of DeckWeight; its enum value is last, so its Id is 59
        /// although it is declared here.
        /// </summary>
        public static readonly LorvaraLoadSource PcuWeight = new LorvaraLoadSource("PcuWeight", LoadType.PcuWeight, AreaLoad, Dead) { };
        public static readonly LorvaraLoadSource ConcreteWeightAsConstruction = new LorvaraLoadSource("ConcreteWeightAsConstruction", LoadType.ConcreteWeightAsConstruction, AreaLoad, Construction) { };
        public static readonly LorvaraLoadSource ConcreteWeightAsDead = new LorvaraLoadSource("ConcreteWeightAsDead", LoadType.ConcreteWeightAsDead, AreaLoad, Dead) { };
        /// <summary>
        /// Its single parent is AreaDead, through which it still inherits both Dead and AreaLoad,
        /// so it counts as permanent.
        /// </summary>
        public static readonly LorvaraLoadSource AreaMinDeadLoad = new LorvaraLoadSource("AreaMinDeadLoad", LoadType.AreaMinDeadLoad, AreaDead) { };
        public static readonly LorvaraLoadSource NonStructuralScreed = new LorvaraLoadSource("NonStructuralScreed", LoadType.NonStructuralScreed, AreaSuperImposedDead) { };
        public static readonly LorvaraLoadSource CeilingServiecesFinishes = new LorvaraLoadSource("CeilingServiecesFinishes", LoadType.CeilingServiecesFinishes, AreaSuperImposedDead) { };

        /// <summary>
        /// Unlike BeamSelfWeight below, its only parent is Dead, so IsSubTypeOf(BeamLoad) is false
        /// for it.
        /// </summary>
        public static readonly LorvaraLoadSource TransverseBeamSelfWeight = new LorvaraLoadSource("TransverseBeamSelfWeight", LoadType.TransverseBeamSelfWeight, Dead) { };
        public static readonly LorvaraLoadSource BeamSelfWeight = new LorvaraLoadSource("BeamSelfWeight", LoadType.BeamSelfWeight, BeamLoad, Dead) { };

        // EndForce
        public static readonly LorvaraLoadSource EndMoment = new LorvaraLoadSource("EndMoment", LoadType.EndMoment, EndForce) { };
        /// <summary>
        /// End moment sources sit under EndMoment, which is under EndForce, and under their load
        /// category. EndMomentWindUp and EndMomentWindDown reach Variable through WindUp and
        /// WindDown.
        /// </summary>
        public static readonly LorvaraLoadSource EndMomentDead = new LorvaraLoadSource("EndMomentDead", LoadType.EndMomentDead, EndMoment, Dead) { };
        public static readonly LorvaraLoadSource EndMomentLive = new LorvaraLoadSource("EndMomentLive", LoadType.EndMomentLive, EndMoment, Live) { };
        public static readonly LorvaraLoadSource EndMomentConstruction = new LorvaraLoadSource("EndMomentConstruction", LoadType.EndMomentConstruction, EndMoment, Construction) { };
        public static readonly LorvaraLoadSource EndMomentSuperImposedDead = new LorvaraLoadSource("EndMomentSuperImposedDead", LoadType.EndMomentSuperImposedDead, EndMoment, SuperImposedDead) { };
        public static readonly LorvaraLoadSource EndMomentNormalSnow = new LorvaraLoadSource("EndMomentNormalSnow", LoadType.EndMomentNormalSnow, EndMoment, NormalSnow) { };
        public static readonly LorvaraLoadSource EndMomentExceptionalSnow = new LorvaraLoadSource("EndMomentExceptionalSnow", LoadType.EndMomentExceptionalSnow, EndMoment, ExceptionalSnow) { };
        public static readonly LorvaraLoadSource EndMomentWindUp = new LorvaraLoadSource("EndMomentWindUp", LoadType.EndMomentWindUp, EndMoment, WindUp) { }; //upward is always +z
        public static readonly LorvaraLoadSource EndMomentWindDown = new LorvaraLoadSource("EndMomentWindDown", LoadType.EndMomentWindDown, EndMoment, WindDown) { }; //upward is always +z

        public static readonly LorvaraLoadSource Axial = new LorvaraLoadSource("Axial", LoadType.Axial, EndForce) { };
        public static readonly LorvaraLoadSource AxialDead = new LorvaraLoadSource("AxialDead", LoadType.AxialDead, Axial, Dead) { };
        /// <summary>
        /// Field name and Key differ here: the field is AxialLive, but both the display name and
        /// Key are AxialLiveOrVariable, which is what GetSourceByKey needs.
        /// </summary>
        public static readonly LorvaraLoadSource AxialLive = new LorvaraLoadSource("AxialLiveOrVariable", LoadType.AxialLiveOrVariable, Axial, Live) { };
        public static readonly LorvaraLoadSource AxialConstruction = new LorvaraLoadSource("AxialConstruction", LoadType.AxialConstruction, Axial, Construction) { };
        public static readonly LorvaraLoadSource AxialSuperImposedDead = new LorvaraLoadSource("AxialSuperImposedDead", LoadType.AxialSuperImposedDead, Axial, SuperImposedDead) { };
        /// <summary>
        /// The display name keeps the spelling AxialNoramlSnow, while Key comes from the enum value
        /// AxialNormalSnow; lookups by key must use the latter.
        /// </summary>
        public static readonly LorvaraLoadSource AxialNoramlSnow = new LorvaraLoadSource("AxialNoramlSnow", LoadType.AxialNormalSnow, Axial, NormalSnow) { };
        public static readonly LorvaraLoadSource AxialExceptionalSnow = new LorvaraLoadSource("AxialExceptionalSnow", LoadType.AxialExceptionalSnow, Axial, ExceptionalSnow) { };
        public static readonly LorvaraLoadSource AxialWindUp = new LorvaraLoadSource("AxialWindUp", LoadType.AxialWindUp, Axial, WindUp) { }; //upward is always +z
        /// <summary>
        /// Axial wind sources have WindDown or WindUp as parent, so both are variable and both are
        /// subtypes of Wind.
        /// </summary>
        public static readonly LorvaraLoadSource AxialWindDown = new LorvaraLoadSource("AxialWindDown", LoadType.AxialWindDown, Axial, WindDown) { }; //upward is always +z

        #endregion

    }
}
