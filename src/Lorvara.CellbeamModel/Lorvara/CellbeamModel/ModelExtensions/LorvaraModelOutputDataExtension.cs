using System;
using System.Collections.Generic;
using System.Linq;
using Lorvara;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.CommonData;
using Lorvara.CommonData.Enum;
using Lorvara.CommonData.Output;
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelExtensions
{
    /// <summary>
    /// Defines the <see cref="LorvaraModelOutputDataExtension" />
    /// </summary>
    public static class LorvaraModelOutputDataExtension
    {
        #region MaxUF

        /// <summary>
        /// MaxUF_VerticalShear_ULS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_VerticalShear_ULS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            // Each MaxUF_* helper fixes one design situation, one limit state and one failure
            // type, then passes them to GetMaxFactor. The returned factor is the worst one for
            // that combination. The set below follows the same pattern, so a new check type needs
            // one helper for each stage.
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Vertical_Shear);
        }

        /// <summary>
        /// MaxUF_VerticalShear_ULS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_VerticalShear_ULS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Vertical_Shear);
        }

        /// <summary>
        /// MaxUF_VerticalShear_ULS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_VerticalShear_ULS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Vertical_Shear);
        }
        /// <summary>
        /// MaxUF_HorizontalShear_ULS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_HorizontalShear_ULS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Horizontal_Shear);
        }

        /// <summary>
        /// MaxUF_HorizontalShear_ULS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_HorizontalShear_ULS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Horizontal_Shear);
        }

        /// <summary>
        /// MaxUF_HorizontalShear_ULS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_HorizontalShear_ULS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Horizontal_Shear);
        }
        /// <summary>
        /// MaxUF_MomentShearInteraction_ULS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_MomentShearInteraction_ULS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.MVInteraction);
        }

        /// <summary>
        /// MaxUF_MomentShearInteraction_ULS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_MomentShearInteraction_ULS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.MVInteraction);
        }

        /// <summary>
        /// MaxUF_MomentShearInteraction_ULS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_MomentShearInteraction_ULS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.MVInteraction);
        }
        /// <summary>
        /// MaxUF_WebPostBuckling_ULS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_WebPostBuckling_ULS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Web_Post_Buckling);
        }

        /// <summary>
        /// MaxUF_WebPostBuckling_ULS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_WebPostBuckling_ULS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Web_Post_Buckling);
        }

        /// <summary>
        /// MaxUF_WebPostBuckling_ULS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_WebPostBuckling_ULS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Web_Post_Buckling);
        }
        /// <summary>
        /// MaxUF_VierendeelBending_ULS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_VierendeelBending_ULS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Vierendeel_Bending);
        }

        /// <summary>
        /// MaxUF_VierendeelBending_ULS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_VierendeelBending_ULS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Vierendeel_Bending);
        }

        /// <summary>
        /// MaxUF_VierendeelBending_ULS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_VierendeelBending_ULS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Vierendeel_Bending);
        }
        /// <summary>
        /// MaxUF_LateralTorsionalBuckling_ULS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_LateralTorsionalBuckling_ULS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Lateral_Torsional_Buckling);
        }

        /// <summary>
        /// MaxUF_LateralTorsionalBuckling_ULS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_LateralTorsionalBuckling_ULS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Lateral_Torsional_Buckling);
        }
        /// <summary>
        /// MaxUF_LateralTorsionalBuckling_ULS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_LateralTorsionalBuckling_ULS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Lateral_Torsional_Buckling);
        }

        /// <summary>
        /// MaxUF_ConcreteShear_ULS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_ConcreteShear_ULS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Concrete_Shear);
        }

        /// <summary>
        /// MaxUF_ConcreteShear_ULS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_ConcreteShear_ULS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Concrete_Shear);
        }
        /// <summary>
        /// MaxUF_ConcreteShear_ULS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_ConcreteShear_ULS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Concrete_Shear);
        }

        /// <summary>
        /// MaxUF_Vibration_SLS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_Vibration_SLS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Vibration);
        }

        /// <summary>
        /// MaxUF_Vibration_SLS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_Vibration_SLS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Vibration);
        }

        /// <summary>
        /// MaxUF_Vibration_SLS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_Vibration_SLS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Vibration);
        }

        /// <summary>
        /// MaxUF_ImposedDeflection_SLS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_ImposedDeflection_SLS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Imposed_Deflection);
        }

        /// <summary>
        /// MaxUF_ImposedDeflection_SLS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_ImposedDeflection_SLS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Imposed_Deflection);
        }

        /// <summary>
        /// MaxUF_ImposedDeflection_SLS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_ImposedDeflection_SLS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Imposed_Deflection);
        }

        /// <summary>
        /// MaxUF_Stress_SLS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_Stress_SLS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Stress);
        }

        /// <summary>
        /// MaxUF_ConcreteStress_SLS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_ConcreteStress_SLS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Concrete_Stress_Deck);
        }

        /// <summary>
        /// MaxUF_ConcreteStress_SLS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_ConcreteStress_SLS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Concrete_Stress_Deck);
        }
        /// <summary>
        /// MaxUF_ConcreteStress_SLS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_ConcreteStress_SLS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Concrete_Stress_Deck);
        }

        /// <summary>
        /// MaxUF_BottomStress_SLS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_BottomStress_SLS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Bottom_Flange_Stress);
        }

        /// <summary>
        /// MaxUF_BottomStress_SLS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_BottomStress_SLS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Bottom_Flange_Stress);
        }
        /// <summary>
        /// MaxUF_BottomStress_SLS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_BottomStress_SLS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Bottom_Flange_Stress);
        }

        /// <summary>
        /// MaxUF_TopStress_SLS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_TopStress_SLS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Top_Flange_Stress);
        }

        /// <summary>
        /// MaxUF_TopStress_SLS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_TopStress_SLS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Top_Flange_Stress);
        }

        /// <summary>
        /// MaxUF_TopStress_SLS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_TopStress_SLS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Top_Flange_Stress);
        }
        /// <summary>
        /// MaxUF_LTBTorsion_ULS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_LTBTorsion_ULS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.LTB_Torsion);
        }

        /// <summary>
        /// MaxUF_LTBTorsion_ULS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_LTBTorsion_ULS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.LTB_Torsion);
        }
        /// <summary>
        /// MaxUF_LTBTorsion_ULS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_LTBTorsion_ULS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.LTB_Torsion);
        }
        /// <summary>
        /// MaxUF_MVTorsion_ULS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_MVTorsion_ULS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.MV_Torsion);
        }

        /// <summary>
        /// MaxUF_MVTorsion_ULS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_MVTorsion_ULS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.MV_Torsion);
        }
        /// <summary>
        /// MaxUF_MVTorsion_ULS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_MVTorsion_ULS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.MV_Torsion);
        }

        /// <summary>
        /// MaxUF_LongitudinalSlabShear_ULS_Normal.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_LongitudinalSlabShear_ULS_Normal(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Normal, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Longitudial_Shear);
        }

        /// <summary>
        /// MaxUF_LongitudinalSlabShear_ULS_Construction.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_LongitudinalSlabShear_ULS_Construction(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Construction, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Longitudial_Shear);
        }

        /// <summary>
        /// MaxUF_LongitudinalSlabShear_ULS_Fire.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor MaxUF_LongitudinalSlabShear_ULS_Fire(this LorvaraCellBeamModelAnalysisResults results)
        {
            return results.GetMaxFactor(LorvaraDesignSituation.Fire, LorvaraLimitState.ULS, LorvaraCellBeamFailureType.Longitudial_Shear);
        }

        /// <summary>
        /// GetMax_FreqVibration_SLS.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="situation">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor GetMax_FreqVibration_SLS(this LorvaraCellBeamModelAnalysisResults results, LorvaraDesignSituation situation)
        {
            // Finds the load combination and section that govern vibration. The unity factor is
            // then swapped for the frequency read from that combination's SLS collection.
            LorvaraCellEngineCheckUnityFactor fac = results.GetMaxFactor(situation, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Vibration);
            // When the check is not applicable or not available, the factor is returned unchanged.
            // There is then no SLS collection to read a frequency from.
            if (fac.NotApplicable || fac.NotAvailable)
            {
                return fac;
            }
            // The lookup uses the governing factor's own combination index and design situation.
            // This makes the frequency come from the same case that gave the worst factor.
            LorvaraCheckCollectionOutputBag chk = results.FindSLSCheckCollectionOutput(fac.LoadCombinationIndex, fac.DesignSituation);
            LorvaraCellEngineCheckUnityFactor newfac = new LorvaraCellEngineCheckUnityFactor();
            // Every field except the value is copied from the governing factor. Only the number
            // shown changes, so the status and location still describe the vibration check.
            newfac.SetData(chk.freq, fac.LoadCombinationIndex, fac.SecIndex, fac.OtherSecIndex, fac.UnitIndex, fac.Status, fac.DesignSituation, fac.LimitState, fac.FailureMode);
            return newfac;
        }
        /// <summary>
        /// GetMax_ImposedDeflection_SLS.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="situation">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor GetMax_ImposedDeflection_SLS(this LorvaraCellBeamModelAnalysisResults results, LorvaraDesignSituation situation)
        {
            // Works like the vibration helper, but the value is replaced by the total deflection
            // check figure from the governing SLS combination.
            LorvaraCellEngineCheckUnityFactor fac = results.GetMaxFactor(situation, LorvaraLimitState.SLS, LorvaraCellBeamFailureType.Imposed_Deflection);
            if (fac.NotApplicable || fac.NotAvailable)
            {
                return fac;
            }
            // The governing factor's combination and situation select the collection, so the
            // deflection matches the case that gave the worst factor.
            LorvaraCheckCollectionOutputBag chk = results.FindSLSCheckCollectionOutput(fac.LoadCombinationIndex, fac.DesignSituation);
            LorvaraCellEngineCheckUnityFactor newfac = new LorvaraCellEngineCheckUnityFactor();
            // The status, indices, limit state and failure mode are kept from the governing
            // factor. Only the numeric value becomes the deflection figure.
            newfac.SetData(chk.Def.def_chk_total, fac.LoadCombinationIndex, fac.SecIndex, fac.OtherSecIndex, fac.UnitIndex, fac.Status, fac.DesignSituation, fac.LimitState, fac.FailureMode);
            return newfac;
        }

        #endregion

        /// <summary>
        /// The WebTemp.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double WebTemp(this LorvaraCellBeamModelAnalysisResults results)
        {
            // When there is no fire summary the result is 0. Callers cannot tell this apart from a
            // real temperature of 0.
            if (results.FireSummary.Count == 0)
            {
                return 0;
            }
            // Only the first fire summary entry is read.
            return results.FireSummary[0].WPFTemp;
        }

        /// <summary>
        /// The FlangeTemp.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double FlangeTemp(this LorvaraCellBeamModelAnalysisResults results)
        {
            // Returns 0 when there are no fire summary entries, in the same way as WebTemp.
            if (results.FireSummary.Count == 0)
            {
                return 0;
            }
            // The flange temperature is read from the first fire summary entry only.
            return results.FireSummary[0].FIRE_theta;
        }

        /// <summary>
        /// The GetMax.
        /// </summary>
        /// <param name="results">The results.</param>
        /// <param name="designSituation">The designSituation.</param>
        /// <param name="state">The state.</param>
        /// <param name="failureMode">The failureMode.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor GetMaxFactor(this LorvaraCellBeamModelAnalysisResults results, LorvaraDesignSituation designSituation, LorvaraLimitState state, LorvaraCellBeamFailureType failureMode)
        {
            // This overload takes arguments in the order situation, state, failure type. It passes
            // them on in the order failure type, situation, state. Keep that order if either
            // signature changes.
            return results.GetMaxFactor(failureMode , designSituation, state);
        }

        /// <summary>
        /// MaxUF against any type.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor GetMaxFactor(this LorvaraCellBeamModelAnalysisResults results)
        {
            // Returns the single worst factor over every check type, stage and limit state.
            return results.UnityFactors.MaxUnityFactor;
        }

        /// <summary>
        /// The GetFailedFactors.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCellEngineCheckUnityFactor[]"/>.</returns>
        public static LorvaraCellEngineCheckUnityFactor[] GetFailedFactors(this LorvaraCellBeamModelAnalysisResults results)
        {
            // Collects the governing factor for each status whose own factor does not pass. Only
            // Normal and Construction stages are considered here, so fire results never appear in
            // this list.
            var factors = new List<LorvaraCellEngineCheckUnityFactor>();
            foreach (var status in results.Statuses)
            {
                if (status.Status == LorvaraCellBeamOutputValueStatus.Passed)
                {
                    continue;
                }
                // Fire-stage statuses are skipped.
                if (status.DesignSituation != LorvaraDesignSituation.Normal && status.DesignSituation != LorvaraDesignSituation.Construction)
                {
                    continue;
                }
                var fac = results.GetMaxFactor(status.FailureType, status.DesignSituation, status.LimitState);
                // A factor is added only when its Passed flag is false, so the array may be empty.
                if (!fac.Passed)
                {
                    factors.Add(fac);
                }
            }
            return factors.ToArray();
        }

        /// <summary>
        /// This gets the service structural analysis results at intervals.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="loadCombinationIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <param name="Xi">The <see cref="double[]"/>.</param>
        /// <param name="Di_Imposed">The <see cref="double[]"/>.</param>
        /// <param name="Di_Dead">The <see cref="double[]"/>.</param>
        /// <param name="Di_SuperDead">The <see cref="double[]"/>.</param>
        /// <param name="Di_Snow">The <see cref="double[]"/>.</param>
        /// <param name="Di_Wind">The <see cref="double[]"/>.</param>
        /// <param name="Di_Total">The <see cref="double[]"/>.</param>
        /// <returns>The <see cref="bool"/>.</returns>
        public static bool GetSLSStructuralAnalysisResults(this LorvaraCellBeamModelAnalysisResults results, int loadCombinationIndex, LorvaraDesignSituation designStage, out double[] Xi, out double[] Di_Imposed, out double[] Di_Dead, out double[] Di_SuperDead, out double[] Di_Snow, out double[] Di_Wind, out double[] Di_Total)
        {
            // All out arrays are set to null before the lookup. This means a false return always
            // leaves them null.
            LorvaraCheckCollectionOutputBag chkCol = results.FindSLSCheckCollectionOutput(loadCombinationIndex, designStage);
            Xi = null;
            Di_Imposed = null;
            Di_Dead = null;
            Di_SuperDead = null;
            Di_Snow = null;
            Di_Wind = null;
            Di_Total = null;
            if (chkCol == null)
            {
                return false;
            }
            // The arrays are references taken from the analysis output, not copies. Changing them
            // changes the stored results.
            Xi = chkCol.GAnalysisOutput.Xi_AtIntervals;
            Di_Imposed = chkCol.GAnalysisOutput.Di_Imposed_AtIntervals;
            // The dead-load deflection is taken from the construction-stage array. Di_SuperDead is
            // never filled and always stays null.
            Di_Dead = chkCol.GAnalysisOutput.Di_Construction_AtIntervals;
            Di_Snow = chkCol.GAnalysisOutput.Di_Snow_AtIntervals;
            Di_Wind = chkCol.GAnalysisOutput.Di_Wind_AtIntervals;
            Di_Total = chkCol.GAnalysisOutput.Di_Total_AtIntervals;
            // A snow curve that is zero at every interval is reported as null. Callers can then
            // leave it out, and they must check for null before use. An empty array also counts as
            // all zero.
            if (Di_Snow.All(x => x == 0))
            {
                Di_Snow = null;
            }
            // The wind curve follows the same rule as snow: if it is all zero it becomes null.
            if (Di_Wind.All(x => x == 0))
            {
                Di_Wind = null;
            }
            return true;
        }

        /// <summary>
        /// This gets the ulimate structural analysis results at intervals.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="loadCombinationIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <param name="Xi">The <see cref="double[]"/>.</param>
        /// <param name="Mi">The <see cref="double[]"/>.</param>
        /// <param name="Vi">The <see cref="double[]"/>.</param>
        /// <param name="Pi">The <see cref="double[]"/>.</param>
        /// <returns>The <see cref="bool"/>.</returns>
        public static bool GetULSStructuralAnalysisResults(this LorvaraCellBeamModelAnalysisResults results, int loadCombinationIndex, LorvaraDesignSituation designStage, out double[] Xi, out double[] Mi, out double[] Vi, out double[] Pi)
        {
            // ULS results come from the Factored loading situation. If there is no matching
            // collection, every out value is null and the result is false.
            LorvaraCheckCollectionOutputBag chkCol = results.FindULSCheckCollectionOutput(loadCombinationIndex, designStage);
            Xi = null;
            Mi = null;
            Vi = null;
            Pi = null;
            if (chkCol == null)
            {
                return false;
            }
            // The moment, shear and axial arrays are interval arrays that share the Xi positions,
            // index by index.
            Xi = chkCol.GAnalysisOutput.Xi_AtIntervals;
            Mi = chkCol.GAnalysisOutput.Mi_O_ULS_Intervals;
            Vi = chkCol.GAnalysisOutput.Vi_O_ULS_G_Intervals;
            Pi = chkCol.GAnalysisOutput.Pi_O_ULS_G_Intervals;
            return true;
        }

        /// <summary>
        /// This gets the moments in opening sections and the location of the maximum moment.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="loadCombinationIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <param name="maxMomentLocation">The <see cref="double"/>.</param>
        /// <param name="Mi">The <see cref="double[]"/>.</param>
        /// <returns>The <see cref="bool"/>.</returns>
        public static bool GetStructuralMomentAtSections(this LorvaraCellBeamModelAnalysisResults results, int loadCombinationIndex, LorvaraDesignSituation designStage, out double maxMomentLocation, out double[] Mi)
        {
            // Returns false with a null Mi and a location of 0 when no ULS collection exists for
            // the combination and stage.
            var chkCol = results.FindULSCheckCollectionOutput(loadCombinationIndex, designStage);
            maxMomentLocation = 0;
            Mi = null;
            if (chkCol == null)
            {
                return false;
            }
            // The moments are given one per opening or end section, in order of section index.
            // They are not given at the regular intervals.
            Mi = OpeningSections(chkCol).Select(x => x.AnaForces.Mi_O_ULS_Sec).ToArray();
            maxMomentLocation = chkCol.MaxMomentLocation;
            return true;
        }
        /// <summary>
        /// This gets the service structural deflection.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="loadCombinationIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <param name="deltaI">The <see cref="double"/>.</param>
        /// <param name="deltaW">The <see cref="double"/>.</param>
        /// <param name="deltaWD">The <see cref="double"/>.</param>
        /// <param name="deltaS">The <see cref="double"/>.</param>
        /// <param name="delta">The <see cref="double"/>.</param>
        /// <returns>The <see cref="bool"/>.</returns>
        public static bool GetStructuralDeflection(this LorvaraCellBeamModelAnalysisResults results, int loadCombinationIndex, LorvaraDesignSituation designStage, out double deltaI, out double deltaW, out double deltaWD, out double deltaS, out double delta)
        {
            // SLS deflections for one combination and stage. When the collection is missing, every
            // value is 0 and the result is false.
            LorvaraCheckCollectionOutputBag chkCol = results.FindSLSCheckCollectionOutput(loadCombinationIndex, designStage);
            if (chkCol == null)
            {
                deltaI = 0;
                deltaW = 0;
                deltaWD = 0;
                deltaS = 0;
                delta = 0;
                return false;
            }
            deltaI = chkCol.Def.deltaI;
            deltaW = chkCol.Def.deltaW;
            deltaWD = chkCol.Def.deltaWD;
            deltaS = chkCol.Def.deltaS;
            delta = chkCol.Def.delta;
            return true;
        }

        /// <summary>
        /// This gets the degree of shear connection.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="loadCombinationIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <param name="limitState">The <see cref="LorvaraLimitState"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double GetShearConnectionDegree(this LorvaraCellBeamModelAnalysisResults results, int loadCombinationIndex, LorvaraDesignSituation designStage, LorvaraLimitState limitState)
        {
            // Returns 0 when no collection matches, so a missing result and a zero degree look the
            // same.
            LorvaraCheckCollectionOutputBag chkCol = results.FindCheckCollectionOutput(loadCombinationIndex, designStage, limitState);
            if (chkCol != null)
            {
                return chkCol.ShearConnectionDegree;
            }
            return 0;
        }

        /// <summary>
        /// This gets the minimum number of shear connectors.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="loadCombinationIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <param name="limitState">The <see cref="LorvaraLimitState"/>.</param>
        /// <returns>The <see cref="int"/>.</returns>
        public static int GetMinShearConnection(this LorvaraCellBeamModelAnalysisResults results, int loadCombinationIndex, LorvaraDesignSituation designStage, LorvaraLimitState limitState)
        {
            // Returns 0 when there is no matching collection.
            LorvaraCheckCollectionOutputBag chkCol = results.FindCheckCollectionOutput(loadCombinationIndex, designStage, limitState);
            if (chkCol != null)
            {
                return chkCol.MinShearConnector;
            }
            return 0;
        }

        /// <summary>
        /// This gets the number of shear connectors up to the maximum moment position.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="loadCombinationIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <param name="limitState">The <see cref="LorvaraLimitState"/>.</param>
        /// <returns>The <see cref="int"/>.</returns>
        public static int GetShearConnectorToMaxPos(this LorvaraCellBeamModelAnalysisResults results, int loadCombinationIndex, LorvaraDesignSituation designStage, LorvaraLimitState limitState)
        {
            // Nac is returned. It is 0 when the collection is not found.
            LorvaraCheckCollectionOutputBag chkCol = results.FindCheckCollectionOutput(loadCombinationIndex, designStage, limitState);
            if (chkCol != null)
            {
                return chkCol.Nac;
            }
            return 0;
        }
        /// <summary>
        /// This gets the number of shear connectors for full shear connection.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="loadCombinationIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <param name="limitState">The <see cref="LorvaraLimitState"/>.</param>
        /// <returns>The <see cref="int"/>.</returns>
        public static int GetShearConnectorForFullConnection(this LorvaraCellBeamModelAnalysisResults results, int loadCombinationIndex, LorvaraDesignSituation designStage, LorvaraLimitState limitState)
        {
            // nP is returned. It is 0 when the collection is not found.
            LorvaraCheckCollectionOutputBag chkCol = results.FindCheckCollectionOutput(loadCombinationIndex, designStage, limitState);
            if (chkCol != null)
            {
                return chkCol.nP;
            }
            return 0;
        }

        /// <summary>
        /// GetMaxMomentLocation.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="loadCombinationIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <param name="limitState">The <see cref="LorvaraLimitState"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double GetMaxMomentLocation(this LorvaraCellBeamModelAnalysisResults results, int loadCombinationIndex, LorvaraDesignSituation designStage, LorvaraLimitState limitState)
        {
            // The location is 0 when no collection matches, and 0 is also a real position at the
            // left end.
            LorvaraCheckCollectionOutputBag chkCol = results.FindCheckCollectionOutput(loadCombinationIndex, designStage, limitState);
            if (chkCol != null)
            {
                return chkCol.MaxMomentLocation;
            }
            return 0;
        }

        /// <summary>
        /// FindSLSCheckCollectionOutput.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="loadCombinationIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <returns>The <see cref="LorvaraCheckCollectionOutputBag"/>.</returns>
        public static LorvaraCheckCollectionOutputBag FindSLSCheckCollectionOutput(this LorvaraCellBeamModelAnalysisResults results, int loadCombinationIndex, LorvaraDesignSituation designStage)
        {
            // SLS lookups always use the Serviceability loading situation. This comes from the
            // overload that picks it from the limit state.
            return results.FindCheckCollectionOutput(loadCombinationIndex, designStage, LorvaraLimitState.SLS);
        }

        /// <summary>
        /// FindULSCheckCollectionOutput.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="loadCombinationIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <returns>The <see cref="LorvaraCheckCollectionOutputBag"/>.</returns>
        public static LorvaraCheckCollectionOutputBag FindULSCheckCollectionOutput(this LorvaraCellBeamModelAnalysisResults results, int loadCombinationIndex, LorvaraDesignSituation designStage)
        {
            // ULS lookups always use the Factored loading situation.
            return results.FindCheckCollectionOutput(loadCombinationIndex, designStage, LorvaraLimitState.ULS);
        }

        /// <summary>
        /// FindCheckCollectionOutput.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="loadCombinationIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <param name="limitState">The <see cref="LorvaraLimitState"/>.</param>
        /// <returns>The <see cref="LorvaraCheckCollectionOutputBag"/>.</returns>
        public static LorvaraCheckCollectionOutputBag FindCheckCollectionOutput(this LorvaraCellBeamModelAnalysisResults results, int loadCombinationIndex, LorvaraDesignSituation designStage, LorvaraLimitState limitState)
        {
            // The loading situation is implied by the limit state: ULS uses Factored and any other
            // limit state uses Serviceability. Collections stored under a different pairing can
            // only be reached through the five-argument overload.
            return results.FindCheckCollectionOutput(loadCombinationIndex, designStage, limitState, limitState == LorvaraLimitState.ULS ? LorvaraCellBeamLoadingSituation.Factored : LorvaraCellBeamLoadingSituation.Serviceability);
        }

        /// <summary>
        /// FindCheckCollectionOutput.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="loadCombinationIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <param name="limitState">The <see cref="LorvaraLimitState"/>.</param>
        /// <param name="loadingSituation">The <see cref="LorvaraCellBeamLoadingSituation"/>.</param>
        /// <returns>The <see cref="LorvaraCheckCollectionOutputBag"/>.</returns>
        public static LorvaraCheckCollectionOutputBag FindCheckCollectionOutput(this LorvaraCellBeamModelAnalysisResults results, int loadCombinationIndex, LorvaraDesignSituation designStage, LorvaraLimitState limitState, LorvaraCellBeamLoadingSituation loadingSituation)
        {
            // A linear search that returns the first collection matching all four keys. If keys
            // are duplicated, later entries are never returned. The result is null when nothing
            // matches.
            List<LorvaraCheckCollectionOutputBag> collection = results.CheckCollectionOutputList;
            for (int i = 0; i < collection.Count; i++)
            {
                if (collection[i].LoadCombinationIndex != loadCombinationIndex)
                {
                    continue;
                }
                if (collection[i].DesignStage != designStage)
                {
                    continue;
                }
                if (collection[i].LimitState != limitState)
                {
                    continue;
                }
                if (collection[i].LoadingSituation != loadingSituation)
                {
                    continue;
                }
                return collection[i];


            }
            return null;
        }

        /// <summary>
        /// GetVenc.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <param name="opType">The <see cref="LorvaraWebOpeningType"/>.</param>
        /// <param name="Venct">The <see cref="double"/>.</param>
        /// <param name="Vencb">The <see cref="double"/>.</param>
        public static void GetVenc(this LorvaraSingleBeamModel model, LorvaraWebOpeningType opType, out double Venct, out double Vencb)
        {
            // Both values start at 0 and stay 0 when no Normal-stage ULS opening section has the
            // requested opening type.
            Venct = 0;
            Vencb = 0;
            foreach (LorvaraCheckCollectionOutputBag chkCol in model.Output.CheckCollectionOutputList)
            {
                if (chkCol.LimitState != LorvaraLimitState.ULS)
                {
                    continue;
                }
                if (chkCol.DesignStage != LorvaraDesignSituation.Normal)
                {
                    continue;
                }
                // End sections are left out, so i counts openings only. It must line up with the
                // opening index that GetOpeningType expects.
                var opOuts = OutputSecs(chkCol, LorvaraSecMode.Opening, false);
                for (int i = 0; i < opOuts.Length; i++)
                {
                    // Openings of other types are skipped. The first opening of the requested type
                    // decides the result.
                    if (opType != model.GetOpeningType(i))
                    {
                        continue;
                    }
                    var top = opOuts[i].VShear.FENVAVIA_Venc.Top.Original;
                    var bot = opOuts[i].VShear.FENVAVIA_Venc.Bot.Original;
                    if (Venct == 0 && Vencb == 0)
                    {
                        Venct = top;
                        Vencb = bot;
                    }
                    // The method returns after the first matching opening of the first qualifying
                    // collection. Later collections are never read.
                    return;
                }
            }
        }

        /// <summary>
        /// GetChkCollWithMinShearDegree.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCheckCollectionOutputBag"/>.</returns>
        public static LorvaraCheckCollectionOutputBag GetChkCollWithMinShearDegree(this LorvaraCellBeamModelAnalysisResults results)
        {
            // Starts at double.MaxValue, so the first Normal-stage ULS collection always wins the
            // first comparison.
            double deg = double.MaxValue;
            LorvaraCheckCollectionOutputBag chkCol = null;
            foreach (LorvaraCheckCollectionOutputBag col in results.CheckCollectionOutputList)
            {
                if (col.LimitState != LorvaraLimitState.ULS)
                {
                    continue;
                }
                if (col.DesignStage != LorvaraDesignSituation.Normal)
                {
                    continue;
                }
                // The strict less-than means that on equal degrees the earlier collection is kept.
                // The result is null when no Normal-stage ULS collection exists.
                if (col.ShearConnectionDegree < deg)
                {
                    deg = Math.Min(col.ShearConnectionDegree, deg);
                    chkCol = col;
                }
            }
            return chkCol;
        }

        /// <summary>
        /// GetServiceabilityCollection.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <returns>The <see cref="LorvaraCheckCollectionOutputBag[]"/>.</returns>
        public static LorvaraCheckCollectionOutputBag[] GetServiceabilityCollection(this LorvaraSingleBeamModel model)
        {
            List<LorvaraCheckCollectionOutputBag> list = new List<LorvaraCheckCollectionOutputBag>();
            // Only load cases whose combination has the SLS limit state are used. The cast assumes
            // every LoadCombination is a LorvaraLoadCombination.
            for (int i = 0; i < model.LoadCases.Count; i++)
            {
                // The load case position i is used as the combination index in the lookups below.
                if (((LorvaraLoadCombination)model.LoadCases[i].LoadCombination).LimitState != LorvaraLimitState.SLS)
                {
                    continue;
                }
                // For each SLS combination, up to two collections are added: first Normal, then
                // Construction. Fire stages are never included.
                LorvaraCheckCollectionOutputBag col = model.Output.GetSLSChkColOutput(i, LorvaraDesignSituation.Normal);
                if (col != null)
                {
                    list.Add(col);
                }
                col = model.Output.GetSLSChkColOutput(i, LorvaraDesignSituation.Construction);
                if (col != null)
                {
                    list.Add(col);
                }
            }
            return list.ToArray();
        }


        /// <summary>
        /// GetULSChkColOutput.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="combIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <param name="loadingSituation">The <see cref="LorvaraCellBeamLoadingSituation"/>.</param>
        /// <returns>The <see cref="LorvaraCheckCollectionOutputBag"/>.</returns>
        public static LorvaraCheckCollectionOutputBag GetULSChkColOutput(this LorvaraCellBeamModelAnalysisResults results, int combIndex, LorvaraDesignSituation designStage, LorvaraCellBeamLoadingSituation loadingSituation)
        {
            return results.GetChkColOutput(combIndex, designStage, LorvaraLimitState.ULS, loadingSituation);
        }

        /// <summary>
        /// GetULSChkColOutput.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="combIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <returns>The <see cref="LorvaraCheckCollectionOutputBag"/>.</returns>
        public static LorvaraCheckCollectionOutputBag GetULSChkColOutput(this LorvaraCellBeamModelAnalysisResults results, int combIndex, LorvaraDesignSituation designStage)
        {
            // With no loading situation given, ULS means Factored.
            return results.GetChkColOutput(combIndex, designStage, LorvaraLimitState.ULS, LorvaraCellBeamLoadingSituation.Factored);
        }

        /// <summary>
        /// GetSLSChkColOutput.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="combIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <returns>The <see cref="LorvaraCheckCollectionOutputBag"/>.</returns>
        public static LorvaraCheckCollectionOutputBag GetSLSChkColOutput(this LorvaraCellBeamModelAnalysisResults results, int combIndex, LorvaraDesignSituation designStage)
        {
            // SLS lookups here always use the Serviceability loading situation.
            return results.GetChkColOutput(combIndex, designStage, LorvaraLimitState.SLS, LorvaraCellBeamLoadingSituation.Serviceability);
        }
        /// <summary>
        /// GetChkColOutput.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="combIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <param name="limitState">The <see cref="LorvaraLimitState"/>.</param>
        /// <returns>The <see cref="LorvaraCheckCollectionOutputBag"/>.</returns>
        public static LorvaraCheckCollectionOutputBag GetChkColOutput(this LorvaraCellBeamModelAnalysisResults results, int combIndex, LorvaraDesignSituation designStage, LorvaraLimitState limitState)
        {
            // This overload always uses Factored, even when limitState is SLS. For serviceability
            // collections, use GetSLSChkColOutput instead.
            return results.GetChkColOutput(combIndex, designStage, limitState, LorvaraCellBeamLoadingSituation.Factored);
        }

        /// <summary>
        /// GetChkColOutput.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <param name="combIndex">The <see cref="int"/>.</param>
        /// <param name="designStage">The <see cref="LorvaraDesignSituation"/>.</param>
        /// <param name="limitState">The <see cref="LorvaraLimitState"/>.</param>
        /// <param name="loadingSituation">The <see cref="LorvaraCellBeamLoadingSituation"/>.</param>
        /// <returns>The <see cref="LorvaraCheckCollectionOutputBag"/>.</returns>
        public static LorvaraCheckCollectionOutputBag GetChkColOutput(this LorvaraCellBeamModelAnalysisResults results, int combIndex, LorvaraDesignSituation designStage, LorvaraLimitState limitState, LorvaraCellBeamLoadingSituation loadingSituation)
        {
            return results.FindCheckCollectionOutput(combIndex, designStage, limitState, loadingSituation);
        }

        /// <summary>
        /// GetMaxNormalStageCollection.
        /// </summary>
        /// <param name="results">The <see cref="LorvaraCellBeamModelAnalysisResults"/>.</param>
        /// <returns>The <see cref="LorvaraCheckCollectionOutputBag"/>.</returns>
        public static LorvaraCheckCollectionOutputBag GetMaxNormalStageCollection(this LorvaraCellBeamModelAnalysisResults results)
        {
            // Picks the collection of the combination that holds the worst Normal-stage ULS
            // factor. Many per-section helpers read from it.
            int combinationIndex = results.MaxUF_ULS_Normal.LoadCombinationIndex;
            return results.GetChkColOutput(combinationIndex, LorvaraDesignSituation.Normal, LorvaraLimitState.ULS);
        }

        /// <summary>
        /// GetAddToTableDetails.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <param name="bt">The <see cref="double"/>.</param>
        /// <param name="bb">The <see cref="double"/>.</param>
        /// <param name="tft">The <see cref="double"/>.</param>
        /// <param name="tfb">The <see cref="double"/>.</param>
        /// <param name="isNonStandard">The <see cref="bool"/>.</param>
        /// <param name="cuttingType">The <see cref="string"/>.</param>
        /// <param name="botLeftDepth">The <see cref="double"/>.</param>
        /// <param name="topLeftDepth">The <see cref="double"/>.</param>
        /// <param name="botGradeType">The <see cref="string"/>.</param>
        /// <param name="topGradeType">The <see cref="string"/>.</param>
        /// <param name="topSecShape">The <see cref="string"/>.</param>
        /// <param name="botSecShape">The <see cref="string"/>.</param>
        /// <param name="topSecName">The <see cref="string"/>.</param>
        /// <param name="botSecName">The <see cref="string"/>.</param>
        /// <param name="length">The <see cref="double"/>.</param>
        /// <param name="mass">The <see cref="double"/>.</param>
        /// <param name="cellDia">The <see cref="double"/>.</param>
        /// <param name="cellSp">The <see cref="double"/>.</param>
        /// <param name="voidsOptAvailable">The <see cref="bool"/>.</param>
        /// <param name="deckVoidsFilled">The <see cref="bool"/>.</param>
        /// <param name="hasSpecials">The <see cref="bool"/>.</param>
        /// <param name="btype2">The <see cref="string"/>.</param>
        /// <param name="studT">The <see cref="double"/>.</param>
        /// <param name="flangeTmp">The <see cref="double"/>.</param>
        /// <param name="fireWebSecFac">The <see cref="double"/>.</param>
        /// <param name="fireFlangeSecFac">The <see cref="double"/>.</param>
        /// <param name="webTmp">The <see cref="double"/>.</param>
        /// <param name="def">The <see cref="double"/>.</param>
        /// <param name="leftMaxRec">The <see cref="double"/>.</param>
        /// <param name="rightMaxRec">The <see cref="double"/>.</param>
        /// <param name="addreinf">The <see cref="string"/>.</param>
        /// <param name="inputMesh">The <see cref="string"/>.</param>
        /// <param name="inputBar">The <see cref="string"/>.</param>
        public static void GetAddToTableDetails(
            this LorvaraSingleBeamModel model,
            out double bt, out double bb,
            out double tft, out double tfb,
            out bool isNonStandard, out string cuttingType,
            out double botLeftDepth, out double topLeftDepth,
            out string botGradeType, out string topGradeType,
            out string topSecShape, out string botSecShape,
            out string topSecName, out string botSecName,
            out double length, out double mass,
            out double cellDia, out double cellSp,
            out bool voidsOptAvailable, out bool deckVoidsFilled,
            out bool hasSpecials,
            out string btype2, out double studT,
            out double flangeTmp, out double fireWebSecFac, out double fireFlangeSecFac, out double webTmp,
            out double def, out double leftMaxRec, out double rightMaxRec, out string addreinf, out string inputMesh, out string inputBar)
        {

            // Fills every value for one row of the beam results table. Unit conversion and text
            // formatting are done here, so the table code only places the values.
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            bt = model.GetTopSecWidth();
            bb = model.GetBotSecWidth();
            tft = model.GetTopSecFlangeThk();
            tfb = model.GetBotSecFlangeThk();
            // Standard cuts give an empty string. Only the non-standard and ribbon cut types get a
            // label.
            cuttingType = "";
            if (profile.CuttingType == LorvaraCellBeamProfileCuttingType.NonStandard)
            {
                cuttingType = "Non-Standard";
            }
            if (profile.CuttingType == LorvaraCellBeamProfileCuttingType.RibbonCut)
            {
                cuttingType = "Ribbon Cut";
            }
            isNonStandard = profile.CuttingType == LorvaraCellBeamProfileCuttingType.NonStandard;
            topGradeType = model.GetTopGrade().ToString();
            botGradeType = model.GetBotGrade().ToString();
            topLeftDepth = model.GetTopLeftSecDepth();
            botLeftDepth = model.GetBotLeftSecDepth();
            topSecShape = profile.GetTopSecType().GetStringValue();
            botSecShape = profile.GetBotSecType().GetStringValue();
            botSecName = profile.GetBotSecName();
            topSecName = profile.GetTopSecName();
            // Non-standard profiles use the computed beam mass. All other profiles use the
            // standard mass.
            mass = isNonStandard ? model.GetBeamMass() : model.GetStandardMass();
            length = model.GetLength();
            cellDia = model.GetWebOpeningDia();
            cellSp = model.GetCellSpacing();
            voidsOptAvailable = model.IsDeckVoidsFilledAvailable();
            deckVoidsFilled = model.DeckVoidsFilled();
            // NaT is read from the governing Normal ULS collection. This fails if that collection
            // does not exist.
            studT = model.NaT();
            hasSpecials = false;
            int webOpeningCount = model.GetWebOpeningCount();
            // The loop stops at the first opening with a horizontal, ring or infill stiffener.
            // Zero openings leave hasSpecials false.
            for (int i = 0; i < webOpeningCount; i++)
            {
                if (model.HasHorizStiff(i) || model.HasRingStiff(i) || model.HasInfillStiff(i))
                {
                    hasSpecials = true;
                    break;
                }
            }
            string sctCode = "", steelRef = "", deckProf = "", reinfRef = "", secType = "";
            btype2 = "";
            // Only btype2 is used from this call. The other ref strings are filled but not
            // returned.
            model.GetBeamType2(ref sctCode, ref btype2, ref steelRef, ref deckProf, ref reinfRef, ref secType);

            // The fire figures become 0 when the fire summary is empty.
            flangeTmp = model.Output.FlangeTemp();
            webTmp = model.Output.WebTemp();
            fireWebSecFac = model.GetWebSecFac();
            fireFlangeSecFac = model.GetBotFlangeSecFac();
            def = 0;
            var serviceColOutput = model.GetServiceabilityCollection();
            // def is the largest deltaW over the Normal-stage SLS collections. It stays 0 when
            // there are none. Negative values never lower it below 0.
            foreach (LorvaraCheckCollectionOutputBag chkCol in serviceColOutput)
            {
                if (chkCol.DesignStage == LorvaraDesignSituation.Construction)
                {
                    continue;
                }
                double deltaW = chkCol.Def.deltaW;
                def = Math.Max(deltaW, def);
            }
            leftMaxRec = 0;
            rightMaxRec = 0;
            LorvaraCellBeamModelAnalysisResults results = model.Output;
            foreach (LorvaraCheckCollectionOutputBag chkCol in results.CheckCollectionOutputList)
            {
                // The end reactions use only Normal-stage ULS collections.
                if (chkCol.DesignStage != LorvaraDesignSituation.Normal)
                {
                    continue;
                }
                if (chkCol.LimitState != LorvaraLimitState.ULS)
                {
                    continue;
                }
                // The first and last opening sections (end sections included) stand for the left
                // and right supports. The largest absolute shear over all combinations is kept for
                // each end.
                var outsecs = chkCol.OutputSecs(LorvaraSecMode.Opening);
                leftMaxRec = Math.Max(leftMaxRec, Math.Abs(outsecs.First().AnaForces.Vi_M_ULS_L_Sec));
                rightMaxRec = Math.Max(rightMaxRec, Math.Abs(outsecs.Last().AnaForces.Vi_M_ULS_L_Sec));
            }
            // The shears are converted from N to kN, using 2 as the second argument. For example,
            // 125430 N gives 125.43 kN.
            leftMaxRec = LorvaraUnitConverter.NTokN(leftMaxRec, 2);
            rightMaxRec = LorvaraUnitConverter.NTokN(rightMaxRec, 2);
            // The reinforcement fields use the combination that governs Normal ULS concrete shear.
            int maxUFCombinationIndex = results.MaxUF_ConcreteShear_ULS_Normal().LoadCombinationIndex;
            LorvaraCheckCollectionOutputBag ultChkCol = results.GetULSChkColOutput(maxUFCombinationIndex, LorvaraDesignSituation.Normal);
            // The fields stay "N/A" unless that collection exists and the beam acts compositely.
            addreinf = "N/A";
            inputMesh = "N/A";
            inputBar = "N/A";
            if (ultChkCol != null)
            {
                if (ultChkCol.IsBeamBehaveComposite)
                {
                    // The additional mesh value is multiplied by 1000 and written with no
                    // decimals. For example, 0.193 gives "193".
                    addreinf = string.Format("{0:0}", 1000 * model.GetAddMesh());
                    // A precast slab shows a bar area and no mesh. In every other case the mesh
                    // area is shown and the bar is "N/A".
                    bool isPrecast = model.IsPrecastSlab() && model.IsCellOrPlate();
                    inputMesh = isPrecast ? "N/A" : model.GetConcreteSlab().MeshArea.ToString();
                    inputBar = isPrecast ? string.Format("{0:0}", model.GetConcreteSlab().PCUMeshArea) : "N/A";
                }
            }
        }

        /// <summary>
        /// GetBotFlangeSecFac.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double GetBotFlangeSecFac(this LorvaraSingleBeamModel model)
        {
            var fireSum = model.Output;
            // Returns 0 when there is no fire summary. Otherwise the first entry's bottom flange
            // factor is returned.
            if (fireSum.FireSummary.Count == 0)
            {
                return 0;
            }
            return fireSum.FireSummary[0].BtmFlangeSecFac;
        }

        /// <summary>
        /// GetWebSecFac.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double GetWebSecFac(this LorvaraSingleBeamModel model)
        {
            var fireSum = model.Output;
            // Returns 0 when there is no fire summary. Otherwise the first entry's web factor is
            // returned.
            if (fireSum.FireSummary.Count == 0)
            {
                return 0;
            }
            return fireSum.FireSummary[0].WebSecFac;
        }

        /// <summary>
        /// GetFireFailureLocation.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <returns>The <see cref="string"/>.</returns>
        public static string GetFireFailureLocation(this LorvaraSingleBeamModel model)
        {
            // Needs at least one fire summary entry and a Fire ULS collection for its combination.
            // The first summary entry is read without a count check.
            LorvaraCellBeamModelAnalysisResults results = model.Output;
            double[] Xi_O_Sec = model.GetProfile().GetCrossSectionLocations();
            bool wp = results.FireSummary[0].WPFailure;
            int secIndex = results.FireSummary[0].SecIndex;
            int unitIndex = results.FireSummary[0].UnitIndex;
            int combIndex = results.FireSummary[0].LoadCombinationIndex;
            LorvaraCrossSecOutput sec = results.GetChkColOutput(combIndex, LorvaraDesignSituation.Fire, LorvaraLimitState.ULS).OutputSec(secIndex);
            string failureLocation;
            // Web post failures name the two units on each side and the position of the unit. For
            // example, unit 3 gives "Web post 3/4".
            if (wp)
            {
                // The cross-section location is converted from mm to m and shown with at least two
                // integer digits.
                failureLocation = string.Format("Web post {0}/{1} ({2:00} m from left hand support)", unitIndex, unitIndex + 1, LorvaraUnitConverter.MMToM(Xi_O_Sec[unitIndex], -1));
            }
            else if (secIndex >= 0)
            {
                failureLocation = string.Format("Bottom flange at {0:00} m from left hand support", LorvaraUnitConverter.MMToM(sec.Xi_P, -1));
            }
            else
            {
                failureLocation = "Bottom flange";
            }
            return failureLocation;
        }

        /// <summary>
        /// GetFlangeClassification.
        /// </summary>
        /// <param name="topFlange">The <see cref="bool"/>.</param>
        /// <param name="composite">The <see cref="bool"/>.</param>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <returns>The <see cref="LorvaraSectionClassification"/>.</returns>
        public static LorvaraSectionClassification GetFlangeClassification(bool topFlange, bool composite, LorvaraSingleBeamModel model, LorvaraCheckCollectionOutputBag chkCol)
        {
            // Throws NotSupportedException when the model has not been analysed.
            if (model.IsAnalysed())
            {
                LorvaraSectionClassification[] classification;
                if (topFlange)
                {
                    // The top flange has separate composite and steel-only class arrays. The
                    // bottom flange has one array.
                    classification = composite ? chkCol.FTc_c : chkCol.FTc_s;
                }
                else
                {
                    classification = chkCol.FBc;
                }
                // The result is the highest class found, compared through the enum order. If the
                // array is empty, the result is Class1.
                LorvaraSectionClassification section = LorvaraSectionClassification.Class1;
                for (int i = 0; i < classification.Length; i++)
                {
                    if (classification[i] > section)
                    {
                        section = classification[i];
                    }
                }
                return section;
            }
            throw new NotSupportedException();
        }

        /// <summary>
        /// GetWebClassification.
        /// </summary>
        /// <param name="composite">The <see cref="bool"/>.</param>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <returns>The <see cref="LorvaraSectionClassification"/>.</returns>
        public static LorvaraSectionClassification GetWebClassification(bool composite, LorvaraSingleBeamModel model, LorvaraCheckCollectionOutputBag chkCol)
        {
            if (model.IsAnalysed())
            {
                // Throws when the model is not analysed. If the array is empty, the result is
                // Class1.
                LorvaraSectionClassification[] classification = composite ? chkCol.WC_c : chkCol.WC_s;
                LorvaraSectionClassification section = LorvaraSectionClassification.Class1;
                for (int i = 0; i < classification.Length; i++)
                {
                    if (composite)
                    {
                        // In composite mode, the first and last entries are left out of the worst
                        // class. Steel-only mode uses every entry.
                        if (i == 0 || i == classification.Length - 1)
                        {
                            continue;
                        }
                    }
                    if (classification[i] > section)
                    {
                        section = classification[i];
                    }
                }
                return section;
            }
            throw new NotSupportedException();
        }

        /// <summary>
        /// IsBeamBehaveComposite.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <returns>The <see cref="bool"/>.</returns>
        public static bool IsBeamBehaveComposite(this LorvaraSingleBeamModel model)
        {
            // Reads the flag from the governing Normal ULS collection. Throws when the model is
            // not analysed.
            if (model.IsAnalysed())
            {
                int maxUFCombinationIndex = model.Output.MaxUF_ULS_Normal.LoadCombinationIndex;
                LorvaraCheckCollectionOutputBag chkCol = model.Output.GetChkColOutput(maxUFCombinationIndex, LorvaraDesignSituation.Normal, LorvaraLimitState.ULS);
                return chkCol.ShearDegEnoguhForCompositeDesign;
            }
            throw new NotSupportedException();
        }

        /// <summary>
        /// The Ix_beam.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double Ix_beam(this LorvaraCheckCollectionOutputBag chkCol)
        {
            // Gives the steel second moment of area at the section where the moment is largest.
            return chkCol.Ix_s[chkCol.MaxMomentSecIndex];
        }

        /// <summary>
        /// The Ix_s.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double Ix_s(LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            return chkCol.Ix_s[secIndex];
        }

        /// <summary>
        /// The Iy_s.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double Iy_s(LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            return chkCol.Iy_s[secIndex];
        }

        /// <summary>
        /// The Zt_s.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double Zt_s(LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            return chkCol.Zt_s[secIndex];
        }

        /// <summary>
        /// The Zb_s.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double Zb_s(LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            return chkCol.Zb_s[secIndex];
        }

        /// <summary>
        /// The rx_s.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double rx_s(this LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            return chkCol.rx_s[secIndex];
        }

        /// <summary>
        /// The ry_s.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double ry_s(this LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            return chkCol.ry_s[secIndex];
        }

        /// <summary>
        /// The u_buckling_parameter.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double u_buckling_parameter(this LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            return chkCol.u_buckling_parameter[secIndex];
        }

        /// <summary>
        /// The x_torsional_index.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double x_torsional_index(this LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            return chkCol.x_torsional_index[secIndex];
        }

        /// <summary>
        /// The sx.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double sx(this LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            return chkCol.sx[secIndex];
        }

        /// <summary>
        /// The a.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double a(this LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            return chkCol.Atot[secIndex];
        }

        /// <summary>
        /// The Zy_s.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double Zy_s(this LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            return chkCol.Zy_s[secIndex];
        }

        /// <summary>
        /// The ye_s.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double ye_s(this LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            return chkCol.ye_s[secIndex];
        }

        /// <summary>
        /// The yp.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double yp(this LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            return chkCol.yp[secIndex];
        }

        /// <summary>
        /// The location Xi of an opening section.
        /// </summary>
        /// <param name="chkCol">The check collection result.</param>
        /// <param name="secIndex">Section index.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double Xi(this LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            // The index refers to the order of opening and end sections sorted by section index.
            // It is not the section's own Index value.
            return chkCol.Xi(true)[secIndex];
        }

        /// <summary>
        /// The ELNU.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="string"/>.</returns>
        public static string ELNU(this LorvaraSingleBeamModel model, int secIndex)
        {
            // Uses the governing Normal ULS collection. To use any other collection, call the
            // overload.
            LorvaraCheckCollectionOutputBag chkCol = model.Output.GetMaxNormalStageCollection();
            return model.ELNU(chkCol, secIndex);
        }

        /// <summary>
        /// The ELNU.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="string"/>.</returns>
        public static string ELNU(this LorvaraSingleBeamModel model, LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            // ye_s is measured from the top of the section. For example, with a 15 top flange, a
            // depth of 600 and a 20 bottom flange: below 15 gives TOP FLANGE, below 580 gives WEB,
            // and anything else gives BTM FLANGE.
            double ye_s = chkCol.ye_s(secIndex);
            if (ye_s < model.GetTopSecFlangeThk())
            {
                return "TOP FLANGE";
            }
            else if (ye_s < chkCol.hi[secIndex] - model.GetBotSecFlangeThk())
            {
                return "WEB";
            }
            else
            {
                return "BTM FLANGE";
            }
        }
        /// <summary>
        /// The PLNU.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="string"/>.</returns>
        public static string PLNU(LorvaraSingleBeamModel model, LorvaraCheckCollectionOutputBag chkCol, int secIndex)
        {
            // Uses the same depth bands as ELNU, applied to the plastic axis yp.
            double yp = chkCol.yp(secIndex);
            if (yp < model.GetTopSecFlangeThk())
            {
                return "TOP FLANGE";
            }
            else if (yp < chkCol.hi[secIndex] - model.GetBotSecFlangeThk())
            {
                return "WEB";
            }
            else
            {
                return "BTM FLANGE";
            }
        }

        /// <summary>
        /// The Lmtmm.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double Lmtmm(this LorvaraSingleBeamModel model)
        {
            // Span divided by the imposed deflection limit. For example, 9000 / 360 = 25, in the
            // units of the span.
            return model.GetSpan() / model.ImposedDeflectionLimit;
        }

        /// <summary>
        /// The deltaConsTotal.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double deltaConsTotal(this LorvaraSingleBeamModel model, LorvaraCheckCollectionOutputBag chkCol)
        {
            // The construction total is deltaW plus deltaCom minus the precamber. For example, 10
            // + 15 − 20 = 5.
            double camber = model.Precamber;
            double deltaW = chkCol.Def.deltaW;
            double deltaCom = chkCol.Def.deltaCom;
            return deltaW + deltaCom - camber;
        }

        /// <summary>
        /// The deltaTotal.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double deltaTotal(this LorvaraSingleBeamModel model, LorvaraCheckCollectionOutputBag chkCol)
        {
            // The total deflection is reduced by the precamber. If the camber is larger than
            // delta, the result is negative.
            double camber = model.Precamber;
            return chkCol.Def.delta - camber;
        }

        /// <summary>
        /// The CamberCauseNegativeDef.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <returns>The <see cref="bool"/>.</returns>
        public static bool CamberCauseNegativeDef(this LorvaraSingleBeamModel model)
        {
            // Without a precamber, no deflection can turn negative because of camber.
            if (model.Precamber == 0)
            {
                return false;
            }
            foreach (LorvaraCheckCollectionOutputBag chkCol in model.Output.CheckCollectionOutputList)
            {
                // True as soon as any collection meets the rule in the overload. Non-SLS
                // collections never count.
                if (model.CamberCauseNegativeDef(chkCol))
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// The CamberCauseNegativeDef.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <param name="chkcol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <returns>The <see cref="bool"/>.</returns>
        public static bool CamberCauseNegativeDef(this LorvaraSingleBeamModel model, LorvaraCheckCollectionOutputBag chkcol)
        {
            if (model.Precamber == 0)
            {
                return false;
            }
            // Only SLS collections are tested. A null collection gives false.
            if (chkcol != null && chkcol.LimitState == LorvaraLimitState.SLS)
            {
                if (model.deltaTotal(chkcol) < 0)
                {
                    return true;
                }
                // A negative construction total counts only when the model has construction stage
                // checks.
                if (model.deltaConsTotal(chkcol) < 0)
                {
                    if (model.HasConstructionStageChecks())
                    {
                        return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// The NaT.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double NaT(this LorvaraSingleBeamModel model)
        {
            return model.Output.GetMaxNormalStageCollection().NaT;
        }

        /// <summary>
        /// The hcon.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double hcon(this LorvaraSingleBeamModel model)
        {
            return model.Output.GetMaxNormalStageCollection().hcon;
        }

        /// <summary>
        /// The Qp.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <param name="fire">The <see cref="bool"/>.</param>
        /// <returns>The <see cref="double[]"/>.</returns>
        public static double[] Qp(this LorvaraSingleBeamModel model, bool fire)
        {
            // When fire is false, the governing Normal ULS collection is used.
            LorvaraCheckCollectionOutputBag chkCol = null;
            if (!fire)
            {
                chkCol = model.Output.GetMaxNormalStageCollection();
            }
            else
            {
                // Every Fire ULS combination overwrites chkCol, so the last one in LoadCases order
                // is used.
                for (int i = 0; i < model.LoadCases.Count; i++)
                {
                    LorvaraLoadCombination comb = (LorvaraLoadCombination)model.LoadCases[i].LoadCombination;
                    if (comb.DesignSituation != LorvaraDesignSituation.Fire)
                    {
                        continue;
                    }
                    if (comb.LimitState != LorvaraLimitState.ULS)
                    {
                        continue;
                    }
                    chkCol = model.Output.GetChkColOutput(i, LorvaraDesignSituation.Fire, LorvaraLimitState.ULS);
                }
            }
            // Throws when no matching collection was found.
            if (chkCol == null)
            {
                throw new NotSupportedException();
            }
            return chkCol.Qp;
        }

        /// <summary>
        /// The GetMeshOrBarAba.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double GetMeshOrBarAba(LorvaraSingleBeamModel model, LorvaraCheckCollectionOutputBag chkCol)
        {
            double maxMeshOrBarAbb = 0;
            // Returns 0 unless additional transverse reinforcement is flagged for this collection.
            if (chkCol.LongitudialShearOutput.TranReinf_AddReinf)
            {
                maxMeshOrBarAbb = Math.Max(maxMeshOrBarAbb, chkCol.LongitudialShearOutput.MeshOrBar_Aba);
            }
            return maxMeshOrBarAbb;
        }

        /// <summary>
        /// The Cal add mesh.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double GetCalcAddMesh(LorvaraSingleBeamModel model)
        {
            // The calculated additional mesh applies only to design codes other than BS5950.
            if (model.DesignCode == LorvaraDesignCodeType.BS5950)
            {
                throw new NotSupportedException();
            }
            LorvaraCellBeamModelAnalysisResults results = model.Output;
            double calcAddMesh = 0;
            // The largest calculated value is taken over all collections that need additional
            // reinforcement. Null entries are skipped, and the result is 0 when none qualify.
            foreach (LorvaraCheckCollectionOutputBag chkCol in results.CheckCollectionOutputList)
            {
                if (chkCol == null)
                {
                    continue;
                }
                if (chkCol.LongitudialShearOutput.TranReinf_AddReinf)
                {
                    calcAddMesh = Math.Max(calcAddMesh, chkCol.LongitudialShearOutput.TranReinf_EC_CalculatedAddMeshOrBar);
                }
            }
            return calcAddMesh;
        }
        /// <summary>
        /// The GetAddMesh.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double GetAddMesh(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamModelAnalysisResults results = model.Output;
            // EC4Plus takes the largest added mesh or bar over the flagged collections.
            if (model.DesignCode == LorvaraDesignCodeType.EC4Plus)
            {
                double maxAddMesh = 0;
                foreach (LorvaraCheckCollectionOutputBag chkCol in results.CheckCollectionOutputList)
                {
                    if (chkCol == null)
                    {
                        continue;
                    }
                    if (chkCol.LongitudialShearOutput.TranReinf_AddReinf)
                    {
                        maxAddMesh = Math.Max(maxAddMesh, chkCol.LongitudialShearOutput.TranReinf_EC_addMeshOrBar);
                    }
                }
                return maxAddMesh;
            }
            else if (model.DesignCode == LorvaraDesignCodeType.BS5950)
            {
                // BS5950 takes the largest of Aba and Abb over the flagged collections.
                double maxMeshOrBarAbb = 0;
                foreach (LorvaraCheckCollectionOutputBag chkCol in results.CheckCollectionOutputList)
                {
                    if (chkCol == null)
                    {
                        continue;
                    }
                    if (chkCol.LongitudialShearOutput.TranReinf_AddReinf)
                    {
                        maxMeshOrBarAbb = Math.Max(maxMeshOrBarAbb, Math.Max(chkCol.LongitudialShearOutput.MeshOrBar_Aba, chkCol.LongitudialShearOutput.MeshOrBar_Abb));
                    }
                }
                return maxMeshOrBarAbb;
            }
            else
            {
                // Any other design code throws NotSupportedException.
                throw new NotSupportedException();
            }
        }
        /// <summary>
        /// The GetMeshOrBarAbb.
        /// </summary>
        /// <param name="model">The <see cref="LorvaraSingleBeamModel"/>.</param>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public static double GetMeshOrBarAbb(LorvaraSingleBeamModel model, LorvaraCheckCollectionOutputBag chkCol)
        {
            double maxMeshOrBarAbb = 0;
            // Returns 0 unless additional transverse reinforcement is flagged.
            if (chkCol.LongitudialShearOutput.TranReinf_AddReinf)
            {
                maxMeshOrBarAbb = Math.Max(maxMeshOrBarAbb, chkCol.LongitudialShearOutput.MeshOrBar_Abb);
            }
            return maxMeshOrBarAbb;
        }

        /// <summary>
        /// The CritStressCell.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <returns>The <see cref="LorvaraCrossSecOutput"/>.</returns>
        public static LorvaraCrossSecOutput CritStressCell(this LorvaraCheckCollectionOutputBag chkCol)
        {
            int index = 0;
            // The stress factors are in opening-section order, so the index found is also valid
            // for the array built below.
            var factors = chkCol.OpeningSections().Select(x => x.SecStress.UF_Stress).ToArray();
            // FindLastMax is given index by reference. As the name says, it picks the last of
            // several equal maxima. The index starts at 0.
            Lorvara.Core.Math.LorvaraMath.FindLastMax(factors, ref index);
            var outsecs = chkCol.OpeningSections();
            return outsecs[index];
        }

        /// <summary>
        /// The GetSecs.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secMode">The <see cref="LorvaraSecMode"/>.</param>
        /// <returns>The <see cref="LorvaraCrossSecOutput[]"/>.</returns>
        public static LorvaraCrossSecOutput[] GetSecs(this LorvaraCheckCollectionOutputBag chkCol, LorvaraSecMode secMode)
        {
            // Any mode other than Opening or Additional returns every cross section, in the stored
            // order.
            LorvaraCrossSecOutput[] secs = chkCol.CrossSecData.ToArray();
            if (secMode == LorvaraSecMode.Opening)
            {
                secs = chkCol.OpeningSections();
            }
            else if (secMode == LorvaraSecMode.Additional)
            {
                secs = chkCol.AdditionalSections();
            }
            return secs;
        }

        /// <summary>
        /// The OutputSec.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="index">The <see cref="int"/>.</param>
        /// <returns>The <see cref="LorvaraCrossSecOutput"/>.</returns>
        public static LorvaraCrossSecOutput OutputSec(this LorvaraCheckCollectionOutputBag chkCol, int index)
        {
            var outputs = chkCol.GetSecs(LorvaraSecMode.Output);
            // Searches all sections by their own Index value. Returns null when none matches.
            return outputs.FirstOrDefault(x => x.Index == index);
        }

        /// <summary>
        /// OutputOSec.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="index">The <see cref="int"/>.</param>
        /// <returns>The <see cref="LorvaraCrossSecOutput"/>.</returns>
        public static LorvaraCrossSecOutput OutputOSec(this LorvaraCheckCollectionOutputBag chkCol, int index)
        {
            var outputs = chkCol.GetSecs(LorvaraSecMode.Opening);
            // Searches only opening and end sections. Returns null when the index is not among
            // them.
            return outputs.FirstOrDefault(x => x.Index == index);
        }

        /// <summary>
        /// OutputSecs.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="secMode">The <see cref="LorvaraSecMode"/>.</param>
        /// <param name="includeEndSec">The <see cref="bool"/>.</param>
        /// <returns>The <see cref="LorvaraCrossSecOutput[]"/>.</returns>
        public static LorvaraCrossSecOutput[] OutputSecs(this LorvaraCheckCollectionOutputBag chkCol, LorvaraSecMode secMode, bool includeEndSec = true)
        {
            LorvaraCrossSecOutput[] secs = chkCol.GetSecs(secMode);
            // Sections that are not end sections are always kept. End sections are kept only when
            // includeEndSec is true.
            return secs.Where(x => !x.IsEndSection || x.IsEndSection == includeEndSec).ToArray();
        }

        /// <summary>
        /// The RightSecIndex.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <returns>The <see cref="int"/>.</returns>
        public static int RightSecIndex(this LorvaraCheckCollectionOutputBag chkCol)
        {
            // Throws when there are no opening sections.
            return chkCol.OutputSecs(LorvaraSecMode.Opening).Last().Index;
        }

        /// <summary>
        /// The OpeningSections.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <returns>The <see cref="LorvaraCrossSecOutput[]"/>.</returns>
        public static LorvaraCrossSecOutput[] OpeningSections(this LorvaraCheckCollectionOutputBag chkCol)
        {
            // Opening and end sections, sorted by their own Index value.
            return chkCol.CrossSecData.Where(x => x.IsOpening || x.IsEndSection).OrderBy(x => x.Index).ToArray();
        }

        /// <summary>
        /// The AdditionalSections.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <returns>The <see cref="LorvaraCrossSecOutput[]"/>.</returns>
        public static LorvaraCrossSecOutput[] AdditionalSections(this LorvaraCheckCollectionOutputBag chkCol)
        {
            // The complement of OpeningSections: sections that are neither openings nor end
            // sections, sorted by Index.
            return chkCol.CrossSecData.Where(x => !x.IsOpening && !x.IsEndSection).OrderBy(x => x.Index).ToArray();
        }

        /// <summary>
        /// This gets the section locations Xi.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="openings">The <see cref="bool"/>.</param>
        /// <returns>The <see cref="double[]"/>.</returns>
        public static double[] Xi(this LorvaraCheckCollectionOutputBag chkCol, bool openings)
        {
            // The positions follow the same Index order as the matching section list.
            return (openings ? chkCol.OpeningSections() : chkCol.AdditionalSections()).Select(x => x.Xi).ToArray();
        }

        /// <summary>
        /// This gets the section locations Xi_P.
        /// </summary>
        /// <param name="chkCol">The <see cref="LorvaraCheckCollectionOutputBag"/>.</param>
        /// <param name="openings">The <see cref="bool"/>.</param>
        /// <returns>The <see cref="double[]"/>.</returns>
        public static double[] Xi_P(this LorvaraCheckCollectionOutputBag chkCol, bool openings)
        {
            // Uses the same order as Xi, but gives each section's Xi_P position.
            return (openings ? chkCol.OpeningSections() : chkCol.AdditionalSections()).Select(x => x.Xi_P).ToArray();
        }
    }
}
