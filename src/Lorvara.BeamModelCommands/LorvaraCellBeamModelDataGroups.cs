/*
 * Groups of model data that command results can list as changed, e.g. automate or profile data.
 */
namespace Lorvara.BeamModelCommands.ModelCommands
{
	public enum LorvaraCellBeamModelDataGroups
	{
		BayGeneralData,
		GeneralArrangementData,
        FloorRoofLoadingData,
		SlabData,
		StudData,
		BeamGeneralData,
		AutomateData,
		DirectLoadingData,
		ProfileData,
		LoadCombinationsData,
		MiscData,
		RestraintsData
	}
}
