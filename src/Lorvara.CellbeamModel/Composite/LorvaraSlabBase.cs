namespace Lorvara.CellbeamModel.ModelData.Composite
{
    using System.Collections.Generic;
    using System.Security.Permissions;
    using Lorvara.Core;
    using Lorvara.Core.Base;
    using System.Linq.Expressions;
    using Lorvara.Core.Utility;
    using Lorvara.Core.Model;
    using Lorvara.Core.Enums;
    using System.Xml.Serialization;


    /// <summary>
    /// This class represents a slab with it's boundaries and any openings in it.
    /// 
    /// Remarks
    /// A slab is finite portion of a (theoretical) infinite plane flat surface whose thickness is significantly smaller 
    /// than the other two dimensions. 
    /// 
    /// It is assumed that loads on the slab are always perpendicular to the largest of its dimensions.
    /// The origin of the local coordinate system is located at the slab's start point. 
    /// </summary>
    /// <seealso cref="LorvaraAnalyticalBase"/>
    /// <seealso cref="PUSlab"/>
    /// <seealso cref="SolidSlab"/>
    public abstract class LorvaraSlabBase : LorvaraObjectBase, ILorvaraSlab
    {
        #region Declarations

        private LorvaraObjCollectionBase<LorvaraSlabOpening> m_SlabOpenings;

        #endregion //Declarations

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="LorvaraSlabBase"/> class.
        /// </summary>
        public LorvaraSlabBase()
        {
            // The collection has to exist before the event hookup so the children can be reached.
            m_SlabOpenings = new LorvaraObjCollectionBase<LorvaraSlabOpening>();

            // Subscribes to change events on the children so that an edit to an opening also
            // raises a change on the slab.
            ConnectToChildChangeEvents();
        }
        #endregion //Constructor

        #region members

        /// <summary>
        /// Gets the type of the slab.
        /// </summary>
        /// <value>The type of the slab.</value>
        public virtual LorvaraSlabType SlabType
        {
            get
            {
                // Subclasses override this; the base never names a real slab type.
                return LorvaraSlabType.None;
            }
        }

        /// <summary>
        /// Gets or sets the slab openings.
        /// </summary>
        /// <value>The slab openings.</value>
        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public LorvaraObjCollectionBase<LorvaraSlabOpening> SlabOpenings
        {
            get { return m_SlabOpenings; }
            set
            {
                // Checks reference equality, so assigning the same collection again does nothing.
                if (m_SlabOpenings != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __SlabOpenings, m_SlabOpenings, value);
                    m_SlabOpenings = value;

                    // The new collection has to be hooked up before the notice is raised, so
                    // listeners see a fully connected slab.
                    ConnectToChildChangeEvents();

                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __SlabOpenings = LorvaraReflectProUtil.GetProName<LorvaraSlabBase>(s => s.SlabOpenings);
        #endregion //members

        #region overrides

        protected override List<ILorvaraObjectBase> GetRelatedChilderen()
        {
            return new List<ILorvaraObjectBase>() { m_SlabOpenings };
        }

        #endregion //overrides
    }
}
