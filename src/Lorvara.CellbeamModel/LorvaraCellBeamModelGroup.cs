using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData
{
    /// <summary>
    /// Model group, holding nested sub model groups.
    /// </summary>
    [LorvaraObjectVersion("1.0")]
    public class LorvaraCellBeamModelGroup : LorvaraObjectBase
    {
        public LorvaraCellBeamModelGroup()
        {
            // Created here so a new group always has a non-null collection, even before any sub
            // groups are added.
            SubModelGroups = new LorvaraObjCollectionBase<LorvaraCellBeamModelGroup>();
            // Starts as an empty string rather than null; the setter in the constructor raises a
            // change notification from "" against null.
            TreeIndex = "";
        }

        /// <summary>
        /// Gets or sets the sub model groups.
        /// </summary>
        /// <value>
        /// The sub model groups.
        /// </value>
        public LorvaraObjCollectionBase<LorvaraCellBeamModelGroup> SubModelGroups { get; set; }

        string m_TreeIndex;

        /// <summary>
        /// Gets or sets the index of the tree.
        /// </summary>
        /// <value>
        /// The index of the tree.
        /// </value>
        public string TreeIndex
        {
            get { return m_TreeIndex; }
            set
            {
                if (m_TreeIndex != value)
                {
                    // Passes false as the last argument, which the Expanded setter does too, so
                    // these two properties differ from the options properties in how their change
                    // is raised.
                    LorvaraChangeEventArgs changeEvet = new LorvaraCellBeamChangeEventArgs(GetType(), LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelGroup>(s => s.TreeIndex), (object)TreeIndex, (object)value, 
                        false);
                    m_TreeIndex = value;

                    OnChanged(this, changeEvet);

                }
            }
        }

        bool m_Expanded;
        /// <summary>
        /// Gets or sets a value indicating whether this <see cref="LorvaraCellBeamModelGroup"/> is expanded.
        /// </summary>
        /// <value>
        ///   <c>true</c> if expanded; otherwise, <c>false</c>.
        /// </value>
        public bool Expanded
        {
            get { return m_Expanded; }
            set
            {
                if (m_Expanded != value)
                {
                    // Expanded is a display state of the group, yet it still raises a change
                    // notification like any other property.
                    LorvaraChangeEventArgs changeEvet = new LorvaraCellBeamChangeEventArgs(GetType(), LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelGroup>(s => s.Expanded), (object)Expanded, (object)value, 
                        false);
                    m_Expanded = value;

                    OnChanged(this, changeEvet);
                }
            }
        }


    }
}
