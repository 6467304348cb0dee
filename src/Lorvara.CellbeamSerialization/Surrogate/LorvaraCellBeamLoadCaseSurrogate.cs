/*
 * Serializes a load case as its combination settings plus one reporting flag. Every combination
 * value is reached through GetComb(), which is called again for each field on both sides. ReadData
 * reads a version first and then restores the fields in exactly the order WriteData writes them.
 * That order is the number, the name, two enums, seven partial safety factors, the
 * minimum-dead-load switch and, last, IncludeInReporting.
 */
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.Core.Enums;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
	internal class LorvaraCellBeamLoadCaseSurrogate : LorvaraCellBeamObjectSurrogate
	{
		public LorvaraCellBeamLoadCaseSurrogate()
			: base(typeof(LorvaraLoadCaseBase))
		{
		}

		public override object Instantiate(ILorvaraReader reader)
		{
			return new LorvaraLoadCaseBase();
		}

		public override object ReadData(ILorvaraReader r, object graph)
		{
			LorvaraLoadCaseBase lorvaraLoadCaseBase = (LorvaraLoadCaseBase)graph;
			ReadVersion(r);
			// Values are assigned to the object GetComb() returns, not to the load case itself.
			lorvaraLoadCaseBase.GetComb().No = r.ReadInt32("No");
			lorvaraLoadCaseBase.GetComb().Name = r.ReadString("Name");
			// The enum type is passed to ReadEnum, and the result is cast back to the matching
			// enum.
			lorvaraLoadCaseBase.GetComb().DesignSituation = (LorvaraDesignSituation)r.ReadEnum(typeof(LorvaraDesignSituation), "DesignSituation");
			lorvaraLoadCaseBase.GetComb().LimitState = (LorvaraLimitState)r.ReadEnum(typeof(LorvaraLimitState), "LimitState");
			// The seven partial factors are plain doubles, and their order here must match the
			// seven writes below.
			lorvaraLoadCaseBase.GetComb().SafetyPartialDeadFactor = r.ReadDouble("SafetyPartialDeadFactor");
			lorvaraLoadCaseBase.GetComb().SafetyPartialLiveFactor = r.ReadDouble("SafetyPartialLiveFactor");
			lorvaraLoadCaseBase.GetComb().SafetyPartialNormalSnowFactor = r.ReadDouble("SafetyPartialNormalSnowFactor");
			lorvaraLoadCaseBase.GetComb().SafetyPartialExceptionalSnowFactor = r.ReadDouble("SafetyPartialExceptionalSnowFactor");
			lorvaraLoadCaseBase.GetComb().SafetyPartialSuperDeadFactor = r.ReadDouble("SafetyPartialSuperDeadFactor");
			lorvaraLoadCaseBase.GetComb().SafetyPartialWindUpFactor = r.ReadDouble("SafetyPartialWindUpFactor");
			lorvaraLoadCaseBase.GetComb().SafetyPartialWindDownFactor = r.ReadDouble("SafetyPartialWindDownFactor");
			lorvaraLoadCaseBase.GetComb().UseMinDeadLoad = r.ReadBoolean("UseMinDeadLoad");
			// This flag is the only field stored on the load case directly rather than on its
			// combination.
			lorvaraLoadCaseBase.IncludeInReporting = r.ReadBoolean("IncludeInReporting");
			return lorvaraLoadCaseBase;
		}

		public override void WriteData(ILorvaraWriter w, object graph)
		{
			LorvaraLoadCaseBase lorvaraLoadCaseBase = (LorvaraLoadCaseBase)graph;
			// Unlike ReadData, no version is written here. The field order below must mirror the
			// reads one for one.
			w.Write(lorvaraLoadCaseBase.GetComb().No, "No");
			w.Write(lorvaraLoadCaseBase.GetComb().Name, "Name");
			w.Write(lorvaraLoadCaseBase.GetComb().DesignSituation, "DesignSituation");
			w.Write(lorvaraLoadCaseBase.GetComb().LimitState, "LimitState");
			w.Write(lorvaraLoadCaseBase.GetComb().SafetyPartialDeadFactor, "SafetyPartialDeadFactor");
			w.Write(lorvaraLoadCaseBase.GetComb().SafetyPartialLiveFactor, "SafetyPartialLiveFactor");
			w.Write(lorvaraLoadCaseBase.GetComb().SafetyPartialNormalSnowFactor, "SafetyPartialNormalSnowFactor");
			w.Write(lorvaraLoadCaseBase.GetComb().SafetyPartialExceptionalSnowFactor, "SafetyPartialExceptionalSnowFactor");
			w.Write(lorvaraLoadCaseBase.GetComb().SafetyPartialSuperDeadFactor, "SafetyPartialSuperDeadFactor");
			w.Write(lorvaraLoadCaseBase.GetComb().SafetyPartialWindUpFactor, "SafetyPartialWindUpFactor");
			w.Write(lorvaraLoadCaseBase.GetComb().SafetyPartialWindDownFactor, "SafetyPartialWindDownFactor");
			w.Write(lorvaraLoadCaseBase.GetComb().UseMinDeadLoad, "UseMinDeadLoad");
			w.Write(lorvaraLoadCaseBase.IncludeInReporting, "IncludeInReporting");
		}
	}
}
