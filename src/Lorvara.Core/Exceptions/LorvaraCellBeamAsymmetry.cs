using Lorvara.Core.Enums;

namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// Exception to use when an asymmetric beam cross-section has a flange ratio higher than 3
  /// 
  /// </summary>
  public class LorvaraCellBeamAsymmetry : LorvaraCellBeamFailureAbortion
  {
    /// <summary>
    /// The load combination in which the flange area ratio exceeded 3.
    /// </summary>
    public int LoadCombinationId;

    /// <summary>
    /// Creates a new LorvaraCellBeamAsymmetry  
    /// </summary>
    /// <param name="loadCombId"></param>
    /// <param name="CodeType">The message is different according to the design code</param>
    public LorvaraCellBeamAsymmetry(int loadCombId, LorvaraDesignCodeType CodeType)
      : base(CodeType == LorvaraDesignCodeType.BS
               ? "Asymmetric steel sections for which the ratio of flange areas is higher than 3 are not in accordance with BS5950 amendment A1:2010."
               : "Asymmetric steel sections for which the ratio of flange areas is higher than 3 are not covered by the Eurocodes nor the NCCI documents.")
    {
      LoadCombinationId = loadCombId;
    }

    /// <summary>
    /// These constants repeat the texts passed to the base constructor, so keep both copies
    /// identical.
    /// </summary>
    public const string ECMsg = "Asymmetric steel sections for which the ratio of flange areas is higher than 3 are not covered by the Eurocodes nor the NCCI documents.";
    public const string BSMsg = "Asymmetric steel sections for which the ratio of flange areas is higher than 3 are not in accordance with BS5950 amendment A1:2010.";
  }
}
