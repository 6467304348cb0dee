/*
 * Describes one rolled steel cross-section by its type, table position and dimensions, and
 * computes its mass per unit length from those dimensions each time Mass is read. The class takes
 * part in the LorvaraObjectBase copy scheme. CreateInstance supplies a blank object of this class.
 * CopyData first lets the base copy its own state, then casts the new object and copies the nine
 * properties declared here. Only AdvanceOnly is set explicitly, to false; the other properties
 * keep their type defaults.
 */
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;
using System.Collections.Generic;

namespace Lorvara.BeamDataTemplates
{
   public class LorvaraCellBeamUCrossSecResourceData : LorvaraObjectBase
    {
        public LorvaraCellBeamUCrossSecResourceData() 
        {
            AdvanceOnly = false;
        }

        public bool AdvanceOnly
        {
            get;
            set;
        }

        public int AutID
        {
            get;
            set;
        }

        public LorvaraCrossSectionType SectionType
        {
            get;
            set;
        }


        public int TableIndex
        {
            get;
            set;
        }
        public double DepthOfSection
        {
            get;
            set;
        }
        public double WidthOfSection
        {
            get;
            set;
        }
        public double ThicknessOfWeb
        {
            get;
            set;
        }

        public double ThicknessOfFlange
        {
            get;
            set;
        }
        public double Radius
        {
            get;
            set;
        }

        /// <summary>
        /// Get the calculated mass per unit length of the section in kg/m
        /// </summary>
        public double Mass//(kg)
        {
            get
            {
                // The area adds two flanges (2·B·T), the web between them ((D − 2T)·tw) and a term
                // in Radius squared. For example, B=100, T=10, D=200, tw=6 and r=0 give 2000 +
                // 180·6 = 3080. That area is multiplied by STEELDENSITY and divided by 1,000,000.
                double Area = (2 * WidthOfSection * ThicknessOfFlange +   // only for universal beans cross section
                    (DepthOfSection - 2 * ThicknessOfFlange) * ThicknessOfWeb +
                    0.8584073464102069 * Radius * Radius);
                return LorvaraConstants.STEELDENSITY * Area / 1000000;
            }
        }

        /// <summary>
        /// Returns an object of this class, so the cast in CopyData succeeds when CopyData receives
        /// it.
        /// </summary>
        protected override ILorvaraObjectBase CreateInstance()
        {
            return new LorvaraCellBeamUCrossSecResourceData();
        }

        protected override ILorvaraObjectBase CopyData(
            ILorvaraObjectBase NewObj, IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> mapDict)
        {
            // The base state is copied first. The mapping dictionary is passed through unchanged,
            // because the properties below are plain values with no object references to map.
            base.CopyData(NewObj, mapDict);

            // This is a direct cast, so it throws InvalidCastException if NewObj is not of this
            // class.
            LorvaraCellBeamUCrossSecResourceData NewXSec = (LorvaraCellBeamUCrossSecResourceData)NewObj;
            
            NewXSec.AdvanceOnly = AdvanceOnly;
            NewXSec.AutID = AutID;
            // Mass is not copied because it has no stored value. The clone recomputes it from the
            // dimensions copied here.
            NewXSec.DepthOfSection = DepthOfSection;
            NewXSec.WidthOfSection = WidthOfSection;
            NewXSec.ThicknessOfFlange = ThicknessOfFlange;
            NewXSec.ThicknessOfWeb = ThicknessOfWeb;
            NewXSec.Radius = Radius;
            NewXSec.SectionType = SectionType;
            NewXSec.TableIndex = TableIndex;

            return NewXSec;
        }

   }
}
