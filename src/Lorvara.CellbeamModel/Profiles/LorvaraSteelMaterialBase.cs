/*
 * Stores a steel material's grade name and py value and copies them into a new instance when
 * cloned; unlike the cross-section setters, these setters raise no change events.
 */
using System.Collections;
using System.Collections.Generic;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Profiles
{
	public class LorvaraSteelMaterialBase : LorvaraObjectBase, ILorvaraSteelMaterial
	{
        protected string m_GradeName = string.Empty;
        public string GradeName
        {
            get
            {
                return this.m_GradeName;
            }
            set
            {
                this.m_GradeName = value;
            }
        }
		protected double m_py;
        public double py {
			get {
				return this.m_py;
			}
            set {
                this.m_py = value;
			}
		}

        protected override ILorvaraObjectBase CreateInstance()
        {
            return new LorvaraSteelMaterialBase();
        }

        /// <summary>
        /// Casts newObj to LorvaraSteelMaterialBase, so it expects an instance like the one
        /// CreateInstance returns; base data is copied first, then grade name and py are written
        /// straight to the fields.
        /// </summary>
        protected override ILorvaraObjectBase CopyData(ILorvaraObjectBase newObj, IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> mapDict)
        {
            base.CopyData(newObj, mapDict);
            var newMat = (LorvaraSteelMaterialBase)newObj;
            newMat.m_GradeName = this.m_GradeName;
            newMat.m_py = this.m_py;
            return newObj;
        }

    }
}
