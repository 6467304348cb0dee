/*
 * A beam element that holds design flags, span, child objects, additional loads and the end forces
 * and moments for eight load categories. Property setters go through Set, which skips equal
 * values, reconnects child change events when a child object is replaced, and raises the change
 * event. Additional loads are added and removed through dedicated methods that raise their own
 * events. OnChanged tags each event coming from one of those loads with the load's position among
 * loads of its kind. The 24 end actions live in one array whose order is shared by the
 * constructor, the named properties and the get and set methods, and CopyData clones every child
 * into a fresh instance.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Bay
{
    /// <summary>
    /// The beam of a single beam model: design flags, span, restraints, geometry profile, additional
    /// loads, stud arrangement and the end forces and moments per load category. Written from what
    /// the model, the factories, the commands, the CBX handlers and the element surrogate use.
    /// </summary>
    [LorvaraObjectVersion("1.0", "")]
    public class LorvaraBeamElement : LorvaraObjectBase
    {
        /// <summary>
        /// Each name is taken from the property through reflection and passed as the property name
        /// of that setter's change event.
        /// </summary>
        public static readonly string __AutomateOptions = LorvaraReflectProUtil.GetProName<LorvaraBeamElement>(s => s.AutomateOptions);
        public static readonly string __CompositeDesign = LorvaraReflectProUtil.GetProName<LorvaraBeamElement>(s => s.CompositeDesign);
        public static readonly string __FENVAVIAPlugComposite = LorvaraReflectProUtil.GetProName<LorvaraBeamElement>(s => s.FENVAVIAPlugComposite);
        public static readonly string __EdgeElement = LorvaraReflectProUtil.GetProName<LorvaraBeamElement>(s => s.EdgeElement);
        public static readonly string __Cantilever = LorvaraReflectProUtil.GetProName<LorvaraBeamElement>(s => s.Cantilever);
        public static readonly string __Propped = LorvaraReflectProUtil.GetProName<LorvaraBeamElement>(s => s.Propped);
        public static readonly string __Span = LorvaraReflectProUtil.GetProName<LorvaraBeamElement>(s => s.Span);
        public static readonly string __Restraints = LorvaraReflectProUtil.GetProName<LorvaraBeamElement>(s => s.Restraints);
        public static readonly string __GeometryProfile = LorvaraReflectProUtil.GetProName<LorvaraBeamElement>(s => s.GeometryProfile);
        public static readonly string __Loads = LorvaraReflectProUtil.GetProName<LorvaraBeamElement>(s => s.Loads);
        public static readonly string __StudArrangement = LorvaraReflectProUtil.GetProName<LorvaraBeamElement>(s => s.StudArrangement);

        /// <summary>
        /// Names of changes that have no single property: the 24 end actions set together, and an
        /// additional load added or removed.
        /// </summary>
        public static readonly string __EndForcesAndMoments = "EndForcesAndMoments";
        /// <summary>
        /// AddAdditionalLoad raises this with no old value and the added load as the new value.
        /// </summary>
        public static readonly string __NewAddLoad = "NewAddLoad";
        public static readonly string __RemoveAddLoad = "RemoveAddLoad";

        /// <summary>
        /// The options may be the plain type or the FENVAVIA subtype, and FENVAVIAAutomateOptions
        /// and Studded test which one is held.
        /// </summary>
        private LorvaraCellBeamProfileAutomateOptionsBase m_AutomateOptions;
        private bool m_CompositeDesign;
        private bool m_FENVAVIAPlugComposite;
        private bool m_EdgeElement;
        private bool m_Cantilever;
        private bool m_Propped;
        private double m_Span;
        private LorvaraBeamRestraints m_Restraints;
        /// <summary>
        /// SupportOffset and ProfileGeometryType only read from this when it is the single-segment
        /// controller.
        /// </summary>
        private ILorvaraCellBeamProfileController m_GeometryProfile;
        private LorvaraObjCollectionBase<LorvaraLoadBase> m_Loads;
        /// <summary>
        /// The constructor does not create this, so it can be null, and GetStudDistanceToZoneEnd
        /// and GetRelatedChilderen both allow for that.
        /// </summary>
        private LorvaraStudArrangement m_StudArrangement;

        /// <summary>
        /// End actions in the order of GetSupportForcesAndMoments: for dead, live, superdead,
        /// normal snow, exceptional snow, construction, wind up and wind down, the horizontal force,
        /// the left end moment and the right end moment.
        /// </summary>
        private readonly LorvaraPointLoad[] m_EndLoads = new LorvaraPointLoad[24];

        /// <summary>
        /// Starts with plain automation options, empty restraints, no loads, no profile or stud
        /// arrangement, and 24 zero-valued end actions.
        /// </summary>
        public LorvaraBeamElement()
        {
            // Because this is not the FENVAVIA subtype, FENVAVIAAutomateOptions is null and
            // Studded is false until the options are replaced.
            m_AutomateOptions = new LorvaraCellBeamProfileAutomateOptions();
            m_Restraints = new LorvaraBeamRestraints();
            m_Loads = new LorvaraObjCollectionBase<LorvaraLoadBase>();
            // Holds one axial source and one end-moment source for each of the eight categories,
            // giving 16 entries in the same category order as m_EndLoads.
            LorvaraLoadSource[] sources =
            {
                LorvaraLoadSource.AxialDead, LorvaraLoadSource.EndMomentDead,
                LorvaraLoadSource.AxialLive, LorvaraLoadSource.EndMomentLive,
                LorvaraLoadSource.AxialSuperImposedDead, LorvaraLoadSource.EndMomentSuperImposedDead,
                LorvaraLoadSource.AxialNoramlSnow, LorvaraLoadSource.EndMomentNormalSnow,
                LorvaraLoadSource.AxialExceptionalSnow, LorvaraLoadSource.EndMomentExceptionalSnow,
                LorvaraLoadSource.AxialConstruction, LorvaraLoadSource.EndMomentConstruction,
                LorvaraLoadSource.AxialWindUp, LorvaraLoadSource.EndMomentWindUp,
                LorvaraLoadSource.AxialWindDown, LorvaraLoadSource.EndMomentWindDown,
            };
            for (int i = 0; i < m_EndLoads.Length; i++)
            {
                // Each triple in the array is a force followed by two moments, so i / 3 picks the
                // category and the moment flag picks the second source of the pair. For example, i
                // = 0 gives AxialDead, and i = 4 gives 1 * 2 + 1 = 3, which is EndMomentLive. i =
                // 23 gives 7 * 2 + 1 = 15, EndMomentWindDown, and the left and right moments share
                // that source.
                bool force = i % 3 == 0;
                m_EndLoads[i] = new LorvaraPointLoad
                {
                    LoadSource = sources[i / 3 * 2 + (force ? 0 : 1)],
                    LoadType = force ? LorvaraLoadType.Force : LorvaraLoadType.Moment
                };
            }
            // This runs after the child objects exist, so that their changes are relayed through
            // this element.
            ConnectToChildChangeEvents();
        }

        #region Properties

        public LorvaraCellBeamProfileAutomateOptionsBase AutomateOptions
        {
            get { return m_AutomateOptions; }
            // The true flag reconnects child events, so changes inside the new options object
            // reach this element's listeners.
            set { Set(ref m_AutomateOptions, value, __AutomateOptions, true); }
        }

        /// <summary>
        /// The automation options as both beam types share them (depth, diameter, pitch, status).
        /// </summary>
        public LorvaraCellBeamProfileAutomateOptionsBase CellBeamAutomateOptions
        {
            get { return m_AutomateOptions; }
        }

        /// <summary>
        /// The FENVAVIA options (clearance, studded, interface), or null for other beam types.
        /// </summary>
        public LorvaraCellBeamFENVAVIAProfileAutomateOptions FENVAVIAAutomateOptions
        {
            // The as cast yields null for any other options type, including null.
            get { return m_AutomateOptions as LorvaraCellBeamFENVAVIAProfileAutomateOptions; }
        }

        public bool Studded
        {
            // This is false when the options are not the FENVAVIA type, whatever else they hold.
            get { return FENVAVIAAutomateOptions != null && FENVAVIAAutomateOptions.Studded; }
        }

        public bool CompositeDesign
        {
            get { return m_CompositeDesign; }
            // Assigning the current value raises no event, because Set returns early on equal
            // values.
            set { Set(ref m_CompositeDesign, value, __CompositeDesign); }
        }

        public bool FENVAVIAPlugComposite
        {
            get { return m_FENVAVIAPlugComposite; }
            set { Set(ref m_FENVAVIAPlugComposite, value, __FENVAVIAPlugComposite); }
        }

        public bool EdgeElement
        {
            get { return m_EdgeElement; }
            set { Set(ref m_EdgeElement, value, __EdgeElement); }
        }

        public bool Cantilever
        {
            get { return m_Cantilever; }
            set { Set(ref m_Cantilever, value, __Cantilever); }
        }

        public bool Propped
        {
            get { return m_Propped; }
            set { Set(ref m_Propped, value, __Propped); }
        }

        public double Span
        {
            get { return m_Span; }
            set { Set(ref m_Span, value, __Span); }
        }

        /// <summary>
        /// The offset is held by the profile; 0 while the profile is not a single-segment one.
        /// </summary>
        public double SupportOffset
        {
            get
            {
                var profile = m_GeometryProfile as LorvaraCellBeamSingleSegmentGeometryProfileController;
                return profile == null ? 0.0 : profile.SupportOffset;
            }
        }

        public LorvaraBeamRestraints Restraints
        {
            get { return m_Restraints; }
            set { Set(ref m_Restraints, value, __Restraints, true); }
        }

        public ILorvaraCellBeamProfileController GeometryProfile
        {
            get { return m_GeometryProfile; }
            set { Set(ref m_GeometryProfile, value, __GeometryProfile, true); }
        }

        public LorvaraCellBeamProfileGeometryType ProfileGeometryType
        {
            get
            {
                var profile = m_GeometryProfile as LorvaraCellBeamSingleSegmentGeometryProfileController;
                // This returns UnKown when the profile is null or is another controller type.
                return profile == null ? LorvaraCellBeamProfileGeometryType.UnKown : profile.ProfileGeometryType;
            }
        }

        public LorvaraObjCollectionBase<LorvaraLoadBase> Loads
        {
            get { return m_Loads; }
            // Replacing the whole collection raises a Loads event, not NewAddLoad or
            // RemoveAddLoad.
            set { Set(ref m_Loads, value, __Loads, true); }
        }

        public LorvaraStudArrangement StudArrangement
        {
            get { return m_StudArrangement; }
            set { Set(ref m_StudArrangement, value, __StudArrangement, true); }
        }

        /// <summary>
        /// These setters replace the array entry directly and raise no change event. The load
        /// source and type set by the constructor are kept only if the new object carries them.
        /// </summary>
        public LorvaraPointLoad HorizForce_dead { get { return m_EndLoads[0]; } set { m_EndLoads[0] = value; } }
        public LorvaraPointLoad LeftEndMoment_dead { get { return m_EndLoads[1]; } set { m_EndLoads[1] = value; } }
        public LorvaraPointLoad RightEndMoment_dead { get { return m_EndLoads[2]; } set { m_EndLoads[2] = value; } }
        public LorvaraPointLoad HorizForce_live { get { return m_EndLoads[3]; } set { m_EndLoads[3] = value; } }
        public LorvaraPointLoad LeftEndMoment_live { get { return m_EndLoads[4]; } set { m_EndLoads[4] = value; } }
        public LorvaraPointLoad RightEndMoment_live { get { return m_EndLoads[5]; } set { m_EndLoads[5] = value; } }
        public LorvaraPointLoad HorizForce_superdead { get { return m_EndLoads[6]; } set { m_EndLoads[6] = value; } }
        public LorvaraPointLoad LeftEndMoment_superdead { get { return m_EndLoads[7]; } set { m_EndLoads[7] = value; } }
        public LorvaraPointLoad RightEndMoment_superdead { get { return m_EndLoads[8]; } set { m_EndLoads[8] = value; } }
        public LorvaraPointLoad HorizForce_NoramlSnow { get { return m_EndLoads[9]; } set { m_EndLoads[9] = value; } }
        public LorvaraPointLoad LeftEndMoment_NoramlSnow { get { return m_EndLoads[10]; } set { m_EndLoads[10] = value; } }
        public LorvaraPointLoad RightEndMoment_NormalSnow { get { return m_EndLoads[11]; } set { m_EndLoads[11] = value; } }
        public LorvaraPointLoad HorizForce_ExSnow { get { return m_EndLoads[12]; } set { m_EndLoads[12] = value; } }
        public LorvaraPointLoad LeftEndMoment_ExSnow { get { return m_EndLoads[13]; } set { m_EndLoads[13] = value; } }
        public LorvaraPointLoad RightEndMoment_ExSnow { get { return m_EndLoads[14]; } set { m_EndLoads[14] = value; } }
        public LorvaraPointLoad HorizForce_construction { get { return m_EndLoads[15]; } set { m_EndLoads[15] = value; } }
        public LorvaraPointLoad LeftEndMoment_construction { get { return m_EndLoads[16]; } set { m_EndLoads[16] = value; } }
        public LorvaraPointLoad RightEndMoment_construction { get { return m_EndLoads[17]; } set { m_EndLoads[17] = value; } }
        public LorvaraPointLoad HorizForce_windup { get { return m_EndLoads[18]; } set { m_EndLoads[18] = value; } }
        public LorvaraPointLoad LeftEndMoment_windup { get { return m_EndLoads[19]; } set { m_EndLoads[19] = value; } }
        public LorvaraPointLoad RightEndMoment_windup { get { return m_EndLoads[20]; } set { m_EndLoads[20] = value; } }
        public LorvaraPointLoad HorizForce_winddown { get { return m_EndLoads[21]; } set { m_EndLoads[21] = value; } }
        public LorvaraPointLoad LeftEndMoment_winddown { get { return m_EndLoads[22]; } set { m_EndLoads[22] = value; } }
        public LorvaraPointLoad RightEndMoment_winddown { get { return m_EndLoads[23]; } set { m_EndLoads[23] = value; } }

        #endregion

        #region Loads

        /// <summary>
        /// The additional loads of the kinds asked for, in the order they were added; zero loads
        /// are included.
        /// </summary>
        public LorvaraLoadBase[] GetAppliedLoads(bool pointLoads, bool distributedLoads)
        {
            // Where keeps the collection order. Passing false for both kinds returns an empty
            // array, and loads of any other type are never returned.
            return m_Loads.Where(l => (pointLoads && l is LorvaraPointLoad) || (distributedLoads && l is LorvaraDistributedLoad)).ToArray();
        }

        public LorvaraPointLoad[] GetAppliedPointLoads()
        {
            return m_Loads.OfType<LorvaraPointLoad>().ToArray();
        }

        public LorvaraDistributedLoad[] GetAppliedDistributedLoads()
        {
            return m_Loads.OfType<LorvaraDistributedLoad>().ToArray();
        }

        public void AddAdditionalLoad(LorvaraLoadBase load)
        {
            // The load is stored before the event is raised, so listeners already see it in Loads.
            m_Loads.Add(load);
            OnChanged(this, new LorvaraChangeEventArgs(GetType(), __NewAddLoad, null, load));
        }

        /// <summary>
        /// The event's old value is [index among the loads of the same kind, removed load].
        /// </summary>
        public void RemoveAdditionalLoad(LorvaraLoadBase load)
        {
            // The index is taken before removal, because the load is no longer found afterwards.
            // For example, with loads [P1, D1, P2], removing P2 searches the point loads [P1, P2]
            // and gives 1.
            int index = Array.IndexOf(GetAppliedLoads(load is LorvaraPointLoad, load is LorvaraDistributedLoad), load);
            // A load not found in the list of its kind, or one the collection fails to remove,
            // returns without raising an event.
            if (index < 0 || !m_Loads.Remove(load))
                return;
            OnChanged(this, new LorvaraChangeEventArgs(GetType(), __RemoveAddLoad, new object[] { index, load }, null));
        }

        /// <summary>
        /// Cumulative distance from the left end to the end of each stud zone.
        /// </summary>
        public double[] GetStudDistanceToZoneEnd()
        {
            // A null arrangement or null zone lengths give an empty result. Zone lengths [1000,
            // 2000, 1500] give [1000, 3000, 4500].
            double[] zones = m_StudArrangement == null || m_StudArrangement.ZoneLengths == null ? new double[0] : m_StudArrangement.ZoneLengths;
            double[] ends = new double[zones.Length];
            double sum = 0;
            for (int i = 0; i < zones.Length; i++)
            {
                sum += zones[i];
                ends[i] = sum;
            }
            return ends;
        }

        public void GetSupportForcesAndMoments(
            out double deadAxial, out double deadMomentLeft, out double deadMomentRight,
            out double liveAxial, out double liveMomentLeft, out double liveMomentRight,
            out double superDeadAxial, out double superDeadMomentLeft, out double superDeadMomentRight,
            out double snowAxial, out double snowMomentLeft, out double snowMomentRight,
            out double exSnowAxial, out double exSnowMomentLeft, out double exSnowMomentRight,
            out double constructionAxial, out double constructionMomentLeft, out double constructionMomentRight,
            out double windUpAxial, out double windUpMomentLeft, out double windUpMomentRight,
            out double windDownAxial, out double windDownMomentLeft, out double windDownMomentRight)
        {
            // The outputs follow the array order directly: dead, live, superdead, snow,
            // exceptional snow, construction, wind up, wind down.
            double[] v = GetEndValues();
            deadAxial = v[0]; deadMomentLeft = v[1]; deadMomentRight = v[2];
            liveAxial = v[3]; liveMomentLeft = v[4]; liveMomentRight = v[5];
            superDeadAxial = v[6]; superDeadMomentLeft = v[7]; superDeadMomentRight = v[8];
            snowAxial = v[9]; snowMomentLeft = v[10]; snowMomentRight = v[11];
            exSnowAxial = v[12]; exSnowMomentLeft = v[13]; exSnowMomentRight = v[14];
            constructionAxial = v[15]; constructionMomentLeft = v[16]; constructionMomentRight = v[17];
            windUpAxial = v[18]; windUpMomentLeft = v[19]; windUpMomentRight = v[20];
            windDownAxial = v[21]; windDownMomentLeft = v[22]; windDownMomentRight = v[23];
        }

        /// <summary>
        /// Sets all 24 end actions and raises one change event, and none when nothing differs. Its
        /// callers pass construction before the snow triples, unlike the getter.
        /// </summary>
        public void SetSupportForcesAndMoments(
            double deadAxial, double deadMomentLeft, double deadMomentRight,
            double liveAxial, double liveMomentLeft, double liveMomentRight,
            double superDeadAxial, double superDeadMomentLeft, double superDeadMomentRight,
            double constructionAxial, double constructionMomentLeft, double constructionMomentRight,
            double snowAxial, double snowMomentLeft, double snowMomentRight,
            double exSnowAxial, double exSnowMomentLeft, double exSnowMomentRight,
            double windUpAxial, double windUpMomentLeft, double windUpMomentRight,
            double windDownAxial, double windDownMomentLeft, double windDownMomentRight)
        {
            // The parameters are put back into storage order here, with snow at 9 to 11,
            // exceptional snow at 12 to 14 and construction at 15 to 17. The getter therefore
            // returns each value in its own slot.
            double[] values =
            {
                deadAxial, deadMomentLeft, deadMomentRight, liveAxial, liveMomentLeft, liveMomentRight,
                superDeadAxial, superDeadMomentLeft, superDeadMomentRight, snowAxial, snowMomentLeft, snowMomentRight,
                exSnowAxial, exSnowMomentLeft, exSnowMomentRight, constructionAxial, constructionMomentLeft, constructionMomentRight,
                windUpAxial, windUpMomentLeft, windUpMomentRight, windDownAxial, windDownMomentLeft, windDownMomentRight
            };
            double[] old = GetEndValues();
            // The check compares element by element with exact double equality, so any single
            // difference causes all 24 values to be written.
            if (old.SequenceEqual(values))
                return;
            for (int i = 0; i < values.Length; i++)
                m_EndLoads[i].Value = values[i];
            // The old and new values travel as comma-separated strings of the 24 numbers in
            // storage order.
            OnChanged(this, new LorvaraChangeEventArgs(GetType(), __EndForcesAndMoments, string.Join(", ", old), string.Join(", ", values)));
        }

        private double[] GetEndValues()
        {
            // The values come back in m_EndLoads order, which is the order
            // SetSupportForcesAndMoments compares against.
            return m_EndLoads.Select(l => l.Value).ToArray();
        }

        #endregion

        /// <summary>
        /// A change to one of the additional loads carries the load's number among the loads of its
        /// kind as Tag, which the change log names the load by.
        /// </summary>
        protected override void OnChanged(object sender, LorvaraChangeEventArgs e)
        {
            // Only events from loads currently in the collection are wrapped. The type test keeps
            // an event that is already wrapped from being wrapped again.
            var load = sender as LorvaraLoadBase;
            if (load != null && !(e is LorvaraCellBeamChangeEventArgs) && m_Loads.Contains(load))
            {
                e = new LorvaraCellBeamChangeEventArgs(e)
                {
                    Tag = Array.IndexOf(GetAppliedLoads(load is LorvaraPointLoad, load is LorvaraDistributedLoad), load)
                };
            }
            base.OnChanged(sender, e);
        }

        protected override List<ILorvaraObjectBase> GetRelatedChilderen()
        {
            // Null entries are dropped, such as the stud arrangement or profile on a newly
            // constructed element.
            return new List<ILorvaraObjectBase> { m_AutomateOptions, m_Restraints, m_GeometryProfile, m_Loads, m_StudArrangement }
                .Where(c => c != null).ToList();
        }

        protected override ILorvaraObjectBase CreateInstance()
        {
            return new LorvaraBeamElement();
        }

        /// <summary>
        /// Plain fields are copied directly and raise no events. Each child is cloned by passing
        /// mapDict to its Clone.
        /// </summary>
        protected override ILorvaraObjectBase CopyData(ILorvaraObjectBase newObj, IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> mapDict)
        {
            base.CopyData(newObj, mapDict);
            // The cast relies on newObj coming from CreateInstance.
            var target = (LorvaraBeamElement)newObj;
            target.m_CompositeDesign = m_CompositeDesign;
            target.m_FENVAVIAPlugComposite = m_FENVAVIAPlugComposite;
            target.m_EdgeElement = m_EdgeElement;
            target.m_Cantilever = m_Cantilever;
            target.m_Propped = m_Propped;
            target.m_Span = m_Span;
            target.m_AutomateOptions = CloneOf(m_AutomateOptions, mapDict);
            target.m_Restraints = CloneOf(m_Restraints, mapDict);
            target.m_GeometryProfile = CloneOf(m_GeometryProfile, mapDict);
            target.m_Loads = CloneOf(m_Loads, mapDict);
            target.m_StudArrangement = CloneOf(m_StudArrangement, mapDict);
            for (int i = 0; i < m_EndLoads.Length; i++)
                target.m_EndLoads[i] = CloneOf(m_EndLoads[i], mapDict);
            // The clones replace the children the target's constructor created and subscribed to,
            // so the target must connect to the new ones.
            target.ConnectToChildChangeEvents();
            return target;
        }

        private static T CloneOf<T>(T obj, IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> mapDict) where T : class
        {
            // A null child stays null instead of being cloned.
            return obj == null ? null : (T)((ILorvaraObjectBase)obj).Clone(mapDict);
        }

        /// <summary>
        /// Stores a changed value and raises the change event; a new child object is connected to
        /// this element's change events first.
        /// </summary>
        private void Set<T>(ref T field, T value, string name, bool child = false)
        {
            // For doubles this compares exactly, and for objects it uses their Equals. An equal
            // value therefore leaves the field unchanged and raises nothing.
            if (EqualityComparer<T>.Default.Equals(field, value))
                return;
            // The event arguments are built before assignment so that they record the previous
            // value as the old value.
            var e = new LorvaraChangeEventArgs(GetType(), name, field, value);
            field = value;
            if (child)
                ConnectToChildChangeEvents();
            OnChanged(this, e);
        }
    }
}
