namespace Lorvara.CellbeamModel.ModelData.Composite
{
    using System.Security.Permissions;
    using Lorvara.Core;
    using Lorvara.Core.Base;
    using Lorvara.Core.Utility;
    using Lorvara.Core.Enums;
    using System.Xml.Serialization;


    /// <summary>
    /// Class to define an opening in a generalslab class for analytical purpose
    /// </summary>
    [LorvaraObjectVersion("1.0", "")]
    public partial class LorvaraSlabOpening : LorvaraObjectBase
    {
        #region Declarations
        private double m_Length;
        private LorvaraSlabOpeningSide m_Side;
        private double m_Width;
        private double m_X;
        private double m_Y;
        #endregion //Declarations





        #region Constructor

        //only used for deserialization
        public LorvaraSlabOpening()
            : base()
        {
        }
        #endregion //Constructor


        #region members

        /// <summary>
        /// Gets or sets the X of the opening.
        /// </summary>
        /// <value>The X of the opening. 0 at start.</value>
        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public double X
        {
            get { return m_X; }
            set
            {
                // Floating-point values are compared exactly, so even a tiny difference raises a
                // notice.
                if (m_X != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __X, m_X, value);
                    m_X = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __X = LorvaraReflectProUtil.GetProName<LorvaraSlabOpening>(s => s.X);

        /// <summary>
        /// Gets or sets the Y of the opening.
        /// </summary>
        /// <value>The Y of the opening. 0 at start.</value>
        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public double Y
        {
            get { return m_Y; }
            set
            {
                if (m_Y != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __Y, m_Y, value);
                    m_Y = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __Y = LorvaraReflectProUtil.GetProName<LorvaraSlabOpening>(s => s.Y);

        /// <summary>
        /// Gets or sets the length of the opening.
        /// </summary>
        /// <value>The length of the opening.</value>
        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public double Length
        {
            get { return m_Length; }
            set
            {
                if (m_Length != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __Length, m_Length, value);
                    m_Length = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __Length = LorvaraReflectProUtil.GetProName<LorvaraSlabOpening>(s => s.Length);

        /// <summary>
        /// Gets or sets the width of the opening.
        /// </summary>
        /// <value>The width of the opening.</value>
        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public double Width
        {
            get { return m_Width; }
            set
            {
                if (m_Width != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __Width, m_Width, value);
                    m_Width = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __Width = LorvaraReflectProUtil.GetProName<LorvaraSlabOpening>(s => s.Width);

        /// <summary>
        /// Gets or sets the side of the opening.
        /// </summary>
        /// <value>The side of the opening.</value>
        public LorvaraSlabOpeningSide Side
        {
            get { return m_Side; }
            set
            {
                // Enum values are compared directly, so setting the same side again raises
                // nothing.
                if (m_Side != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __Side, m_Side, value);
                    m_Side = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __Side = LorvaraReflectProUtil.GetProName<LorvaraSlabOpening>(s => s.Side);

        #endregion //members


    }
}
