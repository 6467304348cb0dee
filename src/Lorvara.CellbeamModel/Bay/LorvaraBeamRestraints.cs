/*
 * Holds a beam's top, bottom and axial restraint layouts as three arrays of restraint data, where
 * each element carries a position x and a factor k, plus a restraint type and a default spacing
 * for each set and a top-flange flag. Every setter compares the old and new values, builds change
 * event args that capture the old value, assigns the new one and then calls OnChanged, so
 * listeners see each edit with both values. An array of length n+1 describes n restraints: the
 * counts are Length - 1, the position getters stop one element short of the end, and the k getters
 * reach the last element. The count setters rebuild an array and reset every k to 1.0, discarding
 * earlier positions and factors.
 */
using System;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Bay
{
    public class LorvaraBeamRestraints : LorvaraObjectBase, ILorvaraBeamRestraintDetailsBase
    {
        #region Constructor
            
        /// <summary>
        /// Each set starts with a single element, meaning zero restraints, and a k of 1.0. The
        /// arrays are assigned through the properties, so each assignment passes the setter's check
        /// and raises a change event with a null old array.
        /// </summary>
        public LorvaraBeamRestraints()
        {
            Top = LorvaraRestraintData.CreateArray(1);
            // k is written after creation so a fresh object starts at 1.0, the same value the
            // count setters give every element.
            Top[0].k = 1.0;
            Bottom = LorvaraRestraintData.CreateArray(1);
            Bottom[0].k = 1.0;
            Axial = LorvaraRestraintData.CreateArray(1);
            Axial[0].k = 1.0;
        }
        #endregion

        #region "Properties"
        /// <summary>
        /// These names, read from the property expressions, label the change events raised by the
        /// matching setters.
        /// </summary>
        public static readonly string __AxialType = LorvaraReflectProUtil.GetProName<LorvaraBeamRestraints>(s => s.AxialType); 
        public static readonly string __TopType = LorvaraReflectProUtil.GetProName<LorvaraBeamRestraints>(s => s.TopType);
        public static readonly string __BottomType = LorvaraReflectProUtil.GetProName<LorvaraBeamRestraints>(s => s.BottomType);
        public static readonly string __Axial = LorvaraReflectProUtil.GetProName<LorvaraBeamRestraints>(s => s.Axial);
        public static readonly string __Top = LorvaraReflectProUtil.GetProName<LorvaraBeamRestraints>(s => s.Top);
        public static readonly string __Bottom = LorvaraReflectProUtil.GetProName<LorvaraBeamRestraints>(s => s.Bottom);
        public static readonly string __DefaultTopSpacing = LorvaraReflectProUtil.GetProName<LorvaraBeamRestraints>(s => s.DefaultTopSpacing);
        public static readonly string __DefaultBottomSpacing = LorvaraReflectProUtil.GetProName<LorvaraBeamRestraints>(s => s.DefaultBottomSpacing);
        public static readonly string __DefaultAxialSpacing = LorvaraReflectProUtil.GetProName<LorvaraBeamRestraints>(s => s.DefaultAxialSpacing);
        public static readonly string __TopFlangeAutoProvision = LorvaraReflectProUtil.GetProName<LorvaraBeamRestraints>(s => s.TopFlangeAutoProvision);
        /// <summary>
        /// These are fixed labels for element-level edits: the dis names go with SetDistance, the k
        /// names with SetK, and the No names with the count setters.
        /// </summary>
        public static readonly string __Distop = "resttop";
        public static readonly string __Disbot = "restbot";
        public static readonly string __Disaxial = "restaxial";
        public static readonly string __Ktop = "efflentop";
        public static readonly string __Kbot = "efflenbot";
        public static readonly string __Kaxial = "efflenaxial";
        public static readonly string __TopNo = "TopNo";
        public static readonly string __BotNo = "BotNo";
        public static readonly string __AxialNo = "AxialNo";
        /// <summary>
        /// After the constructor or a count setter, each array holds the restraint count plus one
        /// elements.
        /// </summary>
        private LorvaraRestraintData[] m_Axial;
        private LorvaraBeamRestraintType m_AxialType;
        private LorvaraRestraintData[] m_Bottom;
        private LorvaraBeamRestraintType m_BottomType;
        private LorvaraRestraintData[] m_Top;
        private LorvaraBeamRestraintType m_TopType;
        private double m_DefaultAxialSpacing;
        private double m_DefaultBottomSpacing;
        private double m_DefaultTopSpacing;
        private bool m_TopFlangeAutoProvision;
        #endregion

        #region "Public Methods"
        public LorvaraBeamRestraintType AxialType
        {
            get
            {
                return m_AxialType;
            }

            set
            {
                // Assigning the current type is a no-op and raises no event.
                if (m_AxialType == value) return;

                // The args are built before the assignment so they carry the old type alongside
                // the new one.
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(this.GetType(), __AxialType, m_AxialType, value);
                m_AxialType = value;
                OnChanged(this, args);
            }
        }

        public LorvaraBeamRestraintType BottomType
        {
            get
            {
                return m_BottomType;
            }

            set
            {
                if (m_BottomType == value) return;

                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(this.GetType(), __BottomType, m_BottomType, value);
                m_BottomType = value;
                OnChanged(this, args);
            }
        }

        public LorvaraBeamRestraintType TopType
        {
            get
            {
                return m_TopType;
            }

            set
            {
                if (m_TopType == value) return;

                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(this.GetType(), __TopType, m_TopType, value);
                m_TopType = value;
                OnChanged(this, args);
            }
        }

        ///<summary>
        ///stat restraints axial
        ///</summary>

        public LorvaraRestraintData[] Axial
        {
            get
            {
                return m_Axial;
            }

            set
            {
                // This is a reference comparison. Assigning the same array instance returns early
                // even if its elements were edited, while a different array with equal contents
                // still raises an event.
                if (m_Axial == value) return;

                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(this.GetType(), __Axial, m_Axial, value);
                m_Axial = value;
                OnChanged(this, args);
            }
        }

        /// <summary>
        /// stat restraints bottom positions LHS
        /// </summary>

        public LorvaraRestraintData[] Bottom
        {
            get
            {
                return m_Bottom;
            }

            set
            {
                if (m_Bottom == value) return;

                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(this.GetType(), __Bottom, m_Bottom, value);
                m_Bottom = value;
                OnChanged(this, args);
            }
        }




        /// <summary>
        /// stat restraints top
        /// </summary>

        public LorvaraRestraintData[] Top
        {
            get
            {
                return m_Top;
            }

            set
            {
                if (m_Top == value) return;   

                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(this.GetType(), __Top, m_Top, value);
                m_Top = value;
                OnChanged(this, args);
            }
        }

        /// <summary>
        /// For example, a Top of length 3 gives 2 restraints, and an empty array gives 0 rather
        /// than -1.
        /// </summary>
        public int GetTopRestraintsNo()
        {
            // we have 1 span when we have no restraints at all
            if (Top.Length == 0)
                return 0;
            return Top.Length - 1;
        }

        public int GetBotRestraintsNo()
        {
            if (Bottom.Length == 0)
                return 0;
            return Bottom.Length - 1;
        }

        public int GetAxialRestraintsNo()
        {
            if (Axial.Length == 0)
                return 0;
            else
                return Axial.Length - 1;
        }

        /// <summary>
        /// Valid indexes run from 0 to Length - 2, one per restraint, so with the constructor's
        /// single element no index passes. A negative index passes this guard but then fails on the
        /// array access with the same exception type.
        /// </summary>
        public double GetTopResraintLHSDistance(int index)
        {
          // There will always exist atleast one element initialized  and by default in constructor the value of K will be set to 1.0.
            if (index > Top.Length - 2)
                throw new IndexOutOfRangeException();

            return Top[index].x;
        }

        public double GetBottomResraintLHSDistance(int index)
        {
            if (index > Bottom.Length - 2)
                throw new IndexOutOfRangeException();
            return Bottom[index].x;
        }

        public double GetAxialResraintLHSDistance(int index)
        {
            if (index > Axial.Length - 2)
                throw new IndexOutOfRangeException();
            return Axial[index].x;
        }

        /// <summary>
        /// k is readable up to Length - 1, so there is one more k than there are restraint
        /// positions. For example, 2 restraints give k indexes 0 to 2.
        /// </summary>
        public double GetTopRestraintK(int index)
        {
            if (index > Top.Length - 1)
                throw new IndexOutOfRangeException();
            return Top[index].k;
        }

        public double GetBottomRestraintK(int index)
        {
            if (index > Bottom.Length - 1)
                throw new IndexOutOfRangeException();
            return Bottom[index].k;
        }

        public double GetAxialResrtaintK(int index)
        {
            if (index > Axial.Length - 1)
                throw new IndexOutOfRangeException();

            return Axial[index].k;
        }

        public bool TopFlangeAutoProvision
        {
            get { return m_TopFlangeAutoProvision; }
            set
            {
                if (m_TopFlangeAutoProvision == value) return;

                // These settings raise LorvaraCellBeamChangeEventArgs with a trailing true flag,
                // while the type and array setters use the base LorvaraChangeEventArgs.
                LorvaraChangeEventArgs args = new LorvaraCellBeamChangeEventArgs(this.GetType(), __TopFlangeAutoProvision, m_TopFlangeAutoProvision, value, true);
                m_TopFlangeAutoProvision = value;
                OnChanged(this, args);
            }
        }

        public double DefaultTopSpacing
        {
            get { return m_DefaultTopSpacing; }
            set {
                // This is an exact double comparison: only an identical value is ignored, and any
                // difference, however small, raises an event.
                if (m_DefaultTopSpacing == value) return;

                LorvaraChangeEventArgs args = new LorvaraCellBeamChangeEventArgs(this.GetType(), __DefaultTopSpacing, m_DefaultTopSpacing, value, true);
                m_DefaultTopSpacing = value;
                OnChanged(this, args);
            }
        }

        public double DefaultBottomSpacing
        {
            get { return m_DefaultBottomSpacing; }
            set {
                if (m_DefaultBottomSpacing == value) return;

                LorvaraChangeEventArgs args = new LorvaraCellBeamChangeEventArgs(this.GetType(), __DefaultBottomSpacing, m_DefaultBottomSpacing, value, true);
                m_DefaultBottomSpacing = value;
                OnChanged(this, args); 
            }
        }
        
        public double DefaultAxialSpacing
        {
            get { return m_DefaultAxialSpacing; }
            set {
                if (m_DefaultAxialSpacing == value) return;

                LorvaraChangeEventArgs args = new LorvaraCellBeamChangeEventArgs(this.GetType(), __DefaultAxialSpacing, m_DefaultAxialSpacing, value, true);
                m_DefaultAxialSpacing = value;
                OnChanged(this, args);
            }
        }

        /// <summary>
        /// The set is identified by comparing the array reference with Top and then Bottom. Any
        /// other array is labelled as axial.
        /// </summary>
        public void SetDistance(LorvaraRestraintData[] array, int index, double distance)
        {
            // Only the upper bound is checked here. A negative index reaches the array access and
            // throws the runtime's index exception instead.
            if (index > array.Length - 1) throw new LorvaraCellBeamAppException("Index is out of range");

            if (array[index].x == distance) return;

            // The old and new values are sent as two-element object arrays of index and distance,
            // so listeners know which restraint moved.
            LorvaraChangeEventArgs args =
                new LorvaraCellBeamChangeEventArgs(this.GetType(), array == Top ? __Distop : (array == Bottom ? __Disbot : __Disaxial), new object[] {index, array[index].x},
                                          new object[] {index, distance}, true);
           
            // The element is edited in place without replacing the array, so the Top, Bottom and
            // Axial setters raise nothing and only this method's event reports the change.
            array[index].x = distance;

            OnChanged(this, args);
        }

        /// <summary>
        /// This works like SetDistance but changes k, picking its label by the same reference
        /// comparison and skipping the event when k is unchanged.
        /// </summary>
        public void SetK(LorvaraRestraintData[] array, int index, double k)
        {
            if (index > array.Length - 1) throw new LorvaraCellBeamAppException("Index is out of range");

            if (array[index].k == k) return;

            LorvaraChangeEventArgs args = new LorvaraCellBeamChangeEventArgs(this.GetType(), array == Top ? __Ktop : 
                                                               (array == Bottom ? __Kbot : __Kaxial), new object[] { index, array[index].k }, new object[] { index, k }, true);
            array[index].k = k;

            OnChanged(this, args);                                                       
        }
        #endregion

        #region "Public Restraints methods"
        /// <summary>
        /// For example, a value of 2 replaces Bottom with a 3-element array whose k values are all
        /// 1.0. Asking for the current count returns before any event is raised.
        /// </summary>
        public void SetBottomRestraintsNumber(int value)
        {
            if (value < 0 || value.GetType() != typeof(int)) throw new LorvaraCellBeamAppException("Only positive and integer value is allowed for BottomRestraintsNo");

            if (Bottom != null && Bottom.Length == value + 1)
                return;

            // The args record the old count as Length - 1 before the array is replaced.
            LorvaraChangeEventArgs args =
                new LorvaraCellBeamChangeEventArgs(GetType(), __BotNo,
                Bottom.Length - 1, value, true);
            // Assigning through the property raises the array-replacement event first. The count
            // event follows once the k values are reset, so listeners get two notifications in
            // that order.
            Bottom = LorvaraRestraintData.CreateArray(value + 1);
            for (int i = 0; i < value + 1; i++)
                Bottom[i].k = 1.0; 
           OnChanged(this,  args);
        }

        /// <summary>
        /// This follows the same sequence as SetBottomRestraintsNumber, but for the top set.
        /// </summary>
        public void SetTopRestraintsNumber(int value)
        {
            if (value < 0 || value.GetType() != typeof(int)) throw new LorvaraCellBeamAppException("Only positive and integer value is allowed for TopRestraintsNo");

            if (Top != null && Top.Length == value + 1) return;

            LorvaraChangeEventArgs args =
                new LorvaraCellBeamChangeEventArgs(GetType(), __TopNo,
                Top.Length - 1, value, true);
            Top = LorvaraRestraintData.CreateArray(value + 1);
            // Previous positions and factors are not carried over. Every element keeps
            // CreateArray's values except k, which is reset to 1.0.
            for (int i = 0; i < value + 1; i++)
                Top[i].k = 1.0;
        
            OnChanged(this,  args);
        }

        /// <summary>
        /// This follows the same sequence as SetBottomRestraintsNumber, but for the axial set: an
        /// array-replacement event, then the count event labelled with the axial name.
        /// </summary>
        public void SetAxialRestraintsNumber(int value)
        {
            if (value < 0 || value.GetType() != typeof(int)) throw new LorvaraCellBeamAppException("Only positive and integer value is allowed for AxialRestraintsNo");
            
            if (Axial != null && Axial.Length == value + 1) return;

            LorvaraChangeEventArgs args =
                new LorvaraCellBeamChangeEventArgs(GetType(), __AxialNo,
                Axial.Length - 1, value, true);
            Axial = LorvaraRestraintData.CreateArray(value + 1);
            for (int i = 0; i < value + 1; i++)
                Axial[i].k = 1.0; 
        
            OnChanged(this,  args);
        }
        #endregion
    }
}
