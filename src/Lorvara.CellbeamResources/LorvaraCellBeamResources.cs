/*
 * Exposes the program's interface text and images as named properties, and each getter reads a
 * CellBeamRes member at the moment it is read, so nothing is copied or held between reads. The
 * members are grouped in regions named after screens, grids and menus. Callers read most members
 * as static properties on the class name. One block of virtual instance members supplies load-case
 * wording, so it is read through an object, and a derived class can replace any of those terms. A
 * few members return literals instead of resource reads, and four of those are writable static
 * fields. System.Drawing is imported only for the Bitmap and Icon types that the image getters
 * return.
 */
using System.Drawing;

namespace Lorvara.CellbeamResources
{
    /// <summary>
    /// Static facade over CellBeamRes. Every member is static, and each getter returns a
    /// CellBeamRes member each time it is read; this class keeps no fields or cached copies. The
    /// exceptions are the literal strings further down. Most properties read a key with the same
    /// name, but some do not, and those are marked at the property, because a text search for one
    /// spelling will not find the other. The class is not declared static, so it can be
    /// instantiated, but an instance carries no state and adds nothing over the static members.
    /// </summary>
    public class LorvaraCellBeamResources
    {
        #region Cell_Lorvara_Create_New_Project_Dialog implement

        /// <summary>
        /// The nine Add_New_Project labels each read the CellBeamRes key with the identical name,
        /// CODE and MORE included. P_REFERENCE and J_REFERENCE are two separate keys, so the dialog
        /// can word the two references differently, and editing one leaves the other as it was.
        /// </summary>
        public static string Add_New_Project_CLIENT
        {
            // No null check, trim, fallback or formatting sits between the key and the caller.
            // Whatever CellBeamRes returns for this key reaches the dialog unchanged, and the same
            // holds for every string getter in this class that reads a resource.
            get { return CellBeamRes.Add_New_Project_CLIENT; }
        }
        public static string Add_New_Project_CODE
        {
            get { return CellBeamRes.Add_New_Project_CODE; }
        }
        public static string Add_New_Project_COMPANY
        {
            get { return CellBeamRes.Add_New_Project_COMPANY; }
        }
        public static string Add_New_Project_ENGINEERS
        {
            get { return CellBeamRes.Add_New_Project_ENGINEERS; }
        }
        public static string Add_New_Project_P_REFERENCE
        {
            get { return CellBeamRes.Add_New_Project_P_REFERENCE; }
        }
        public static string Add_New_Project_NAME
        {
            get { return CellBeamRes.Add_New_Project_NAME; }
        }
        public static string Add_New_Project_NOTES
        {
            get { return CellBeamRes.Add_New_Project_NOTES; }
        }
        public static string Add_New_Project_J_REFERENCE
        {
            get { return CellBeamRes.Add_New_Project_J_REFERENCE; }
        }
        /// <summary>
        /// MORE is read as plain text like the other dialog labels. Nothing here ties it to a
        /// control, an event or an action, so any behaviour behind it is decided by the code that
        /// shows it.
        /// </summary>
        public static string Add_New_Project_MORE
        {
            get { return CellBeamRes.Add_New_Project_MORE; }
        }
        #endregion implement

        #region Cell_Lorvara_Create_New_Project implement
        /// <summary>
        /// Returned as stored, with no formatting applied here. Any placeholders in the text have
        /// to be filled by the caller.
        /// </summary>
        public static string CreateNewProjectMsg_Error
        {
            get { return CellBeamRes.CreateNewProjectMsg_Error; }
        }
        #endregion implement

        #region Cell_Lorvara_Open_Project.cs implement
        /// <summary>
        /// Returned as stored, with no formatting applied here. Any placeholders in the text have
        /// to be filled by the caller.
        /// </summary>
        public static string OpenProjectMsg_Error
        {
            get { return CellBeamRes.OpenProjectMsg_Error; }
        }
        #endregion implement

        #region Cell_Lorvara_export.cs implement
        /// <summary>
        /// The region is named for export, yet both keys read here are Import_ entries, so search
        /// by the Import_ spelling. Neither getter takes a parameter or formats a count or a file
        /// name, so the caller picks between the success text and the failure text.
        /// </summary>
        public static string Import_Successful_Status
        {
            get { return CellBeamRes.Import_Successful_Status; }
        }
        public static string Import_Failed_Status
        {
            get { return CellBeamRes.Import_Failed_Status; }
        }
        #endregion implement

        #region Cell_Lorvara_AnalysisSetting_Project_Info

        /// <summary>
        /// Poject is spelled the same way in the property and in the CellBeamRes key. Renaming one
        /// without the other breaks the build.
        /// </summary>
        public static string Poject_Info_Grid_Default_Value
        {
            get { return CellBeamRes.Poject_Info_Grid_Default_Value; }
        }
        #endregion

        #region Cell_Lorvara_AnalysisSetting_BeamUnit

        /// <summary>
        /// Each On/Off option has both a HelpMsg and a Tip entry. They are four independent texts,
        /// and none is built from another.
        /// </summary>
        public static string AutomateOptions_Off_HelpMsg
        {
            get { return CellBeamRes.AutomateOptions_Off_HelpMsg; }
        }
        public static string AutomateOptions_Off_Tip
        {
            get { return CellBeamRes.AutomateOptions_Off_Tip; }
        }
        public static string AutomateOptions_On_HelpMsg
        {
            get { return CellBeamRes.AutomateOptions_On_HelpMsg; }
        }
        public static string AutomateOptions_On_Tip
        {
            get { return CellBeamRes.AutomateOptions_On_Tip; }
        }

        /// <summary>
        /// The CellPitch, CellDia and Depth help texts have counterparts further down named
        /// PitchValue, DiaValue and DepthValue. The two sets are read from separate keys, so a
        /// change in wording has to be made in both places to stay consistent.
        /// </summary>
        public static string AutomateOptions_CellPitch_HelpMsg
        {
            get { return CellBeamRes.AutomateOptions_CellPitch_HelpMsg; }
        }
        public static string AutomateOptions_CellDia_HelpMsg
        {
            get { return CellBeamRes.AutomateOptions_CellDia_HelpMsg; }
        }
        public static string AutomateOptions_Depth_HelpMsg
        {
            get { return CellBeamRes.AutomateOptions_Depth_HelpMsg; }
        }
        /// <summary>
        /// Cell pitch, cell diameter and beam depth each have a plain Tip and an Edit Tip, six keys
        /// in all. The Edit variant is a distinct CellBeamRes entry, not the plain tip with a
        /// suffix added here, so the two can drift apart when only one is edited.
        /// </summary>
        public static string AutomateOptions_CellPitch_Tip
        {
            get { return CellBeamRes.AutomateOptions_CellPitch_Tip; }
        }
        public static string AutomateOptions_CellPitchEdit_Tip
        {
            get { return CellBeamRes.AutomateOptions_CellPitchEdit_Tip; }
        }
        public static string AutomateOptions_CellDia_Tip
        {
            get { return CellBeamRes.AutomateOptions_CellDia_Tip; }
        }
        public static string AutomateOptions_CellDiaEdit_Tip
        {
            get { return CellBeamRes.AutomateOptions_CellDiaEdit_Tip; }
        }

        /// <summary>
        /// The depth tips use BeamDepth in both property and key, while the matching help message
        /// above uses plain Depth. A search on one form misses the other, even though both serve
        /// the same depth option.
        /// </summary>
        public static string AutomateOptions_BeamDepth_Tip
        {
            get { return CellBeamRes.AutomateOptions_BeamDepth_Tip; }
        }

        public static string AutomateOptions_BeamDepthEdit_Tip
        {
            get { return CellBeamRes.AutomateOptions_BeamDepthEdit_Tip; }
        }
        /// <summary>
        /// The three Value help texts are listed in the order Depth, Pitch, Dia, unlike the Pitch,
        /// Dia, Depth order above. The order in this file has no effect on the values returned.
        /// </summary>
        public static string AutomateOptions_DepthValue_HelpMsg
        {
            get { return CellBeamRes.AutomateOptions_DepthValue_HelpMsg; }
        }
        public static string AutomateOptions_PitchValue_HelpMsg
        {
            get { return CellBeamRes.AutomateOptions_PitchValue_HelpMsg; }
        }
        public static string AutomateOptions_DiaValue_HelpMsg
        {
            get { return CellBeamRes.AutomateOptions_DiaValue_HelpMsg; }
        }

        #endregion
        #region Cell_Lorvara_AnalysisSetting_CellularBeam
        /// <summary>
        /// CellularBeamGroupTitle is a title entry, not a help message. The eight
        /// CellularBeamGeneralInfoGrid getters after it each read a _HelpMsg key with the same name
        /// as the property.
        /// </summary>
        public static string CellularBeamGroupTitle
        {
            get { return CellBeamRes.CellularBeamGroupTitle; }
        }
        public static string CellularBeamGeneralInfoGrid_DesignType_HelpMsg
        {
            get { return CellBeamRes.CellularBeamGeneralInfoGrid_DesignType_HelpMsg; }
        }
        public static string CellularBeamGeneralInfoGrid_Geometry_HelpMsg
        {
            get { return CellBeamRes.CellularBeamGeneralInfoGrid_Geometry_HelpMsg; }
        }
        public static string CellularBeamGeneralInfoGrid_Cantilever_HelpMsg
        {
            get { return CellBeamRes.CellularBeamGeneralInfoGrid_Cantilever_HelpMsg; }
        }
        /// <summary>
        /// The cellular-beam Propped help message is a separate key from SlabGrid_Propped_HelpMsg
        /// and from the Propped_String option text further down. Each of the three changes on its
        /// own.
        /// </summary>
        public static string CellularBeamGeneralInfoGrid_Propped_HelpMsg
        {
            get { return CellBeamRes.CellularBeamGeneralInfoGrid_Propped_HelpMsg; }
        }
        public static string CellularBeamGeneralInfoGrid_Offset_HelpMsg
        {
            get { return CellBeamRes.CellularBeamGeneralInfoGrid_Offset_HelpMsg; }
        }

        public static string CellularBeamGeneralInfoGrid_DeepEndLoc_HelpMsg
        {
            get { return CellBeamRes.CellularBeamGeneralInfoGrid_DeepEndLoc_HelpMsg; }
        }
        public static string CellularBeamGeneralInfoGrid_Radius_HelpMsg
        {
            get { return CellBeamRes.CellularBeamGeneralInfoGrid_Radius_HelpMsg; }
        }
        public static string CellularBeamGeneralInfoGrid_Rise_HelpMsg
        {
            get { return CellBeamRes.CellularBeamGeneralInfoGrid_Rise_HelpMsg; }
        }
        #endregion
        #region Cell_Lorvara_AnalysisSetting_GeneralArrangement
        /// <summary>
        /// Property and key names in this group are spelled Arrangment, without the e after g. A
        /// search for Arrangement spelled with that e finds none of these eight getters.
        /// </summary>
        public static string BeamGeneralArrangment_Location_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralArrangment_Location_HelpMsg; }
        }
        public static string BeamGeneralArrangment_Span_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralArrangment_Span_HelpMsg; }
        }
        public static string BeamGeneralArrangment_ConstructionType_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralArrangment_ConstructionType_HelpMsg; }
        }
        /// <summary>
        /// Bay 1 and Bay 2 each have a Direction key and a Spacing key, four entries in all. No
        /// shared bay text gets an index substituted here, so a third bay would need its own keys
        /// and getters.
        /// </summary>
        public static string BeamGeneralArrangment_Bay1_Direction_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralArrangment_Bay1_Direction_HelpMsg; }
        }
        public static string BeamGeneralArrangment_Bay1_Spacing_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralArrangment_Bay1_Spacing_HelpMsg; }
        }
        public static string BeamGeneralArrangment_Bay2_Direction_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralArrangment_Bay2_Direction_HelpMsg; }
        }
        public static string BeamGeneralArrangment_Bay2_Spacing_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralArrangment_Bay2_Spacing_HelpMsg; }
        }
        /// <summary>
        /// BeamGeneralArrangment_IncomingBeamNo_HelpMsg and IncomingBeamDialog_BeamNo_HelpMsg are
        /// two keys for the incoming-beam number, one under the arrangement prefix and one under
        /// the dialog prefix. Editing one leaves the other unchanged.
        /// </summary>
        public static string BeamGeneralArrangment_IncomingBeamNo_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralArrangment_IncomingBeamNo_HelpMsg; }
        }
        public static string IncomingBeamDialog_BeamNo_HelpMsg
        {
            get { return CellBeamRes.IncomingBeamDialog_BeamNo_HelpMsg; }
        }
        /// <summary>
        /// Gird is part of both the property and the key names. Keep both spellings in step when
        /// renaming.
        /// </summary>
        public static string IncomingBeamDialog_BeamsGird_No_HelpMsg
        {
            get { return CellBeamRes.IncomingBeamDialog_BeamsGird_No_HelpMsg; }
        }
        /// <summary>
        /// Location, Mass and Sides follow the same Gird spelling as the No column above. All four
        /// grid columns share the IncomingBeamDialog_BeamsGird_ prefix.
        /// </summary>
        public static string IncomingBeamDialog_BeamsGird_Location_HelpMsg
        {
            get { return CellBeamRes.IncomingBeamDialog_BeamsGird_Location_HelpMsg; }

        }
        public static string IncomingBeamDialog_BeamsGird_Mass_HelpMsg
        {
            get { return CellBeamRes.IncomingBeamDialog_BeamsGird_Mass_HelpMsg; }
        }
        public static string IncomingBeamDialog_BeamsGird_Sides_HelpMsg
        {
            get { return CellBeamRes.IncomingBeamDialog_BeamsGird_Sides_HelpMsg; }
        }
        #endregion
        #region Cell_Lorvara_AnalysisSetting_IndividualSetting
        /// <summary>
        /// Seven beam-level help keys follow. Engin and Ref are shortened in both property and key,
        /// while the project-level set further down spells out Engineer and Reference. A search on
        /// the long forms finds only the project set.
        /// </summary>
        public static string BeamGeneralInfoGrid_Name_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralInfoGrid_Name_HelpMsg; }
        }
        public static string BeamGeneralInfoGrid_Ref_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralInfoGrid_Ref_HelpMsg; }
        }
        public static string BeamGeneralInfoGrid_Client_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralInfoGrid_Client_HelpMsg; }
        }
        public static string BeamGeneralInfoGrid_Engin_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralInfoGrid_Engin_HelpMsg; }
        }
        public static string BeamGeneralInfoGrid_JobNo_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralInfoGrid_JobNo_HelpMsg; }
        }
        public static string BeamGeneralInfoGrid_Company_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralInfoGrid_Company_HelpMsg; }
        }
        public static string BeamGeneralInfoGrid_Note_HelpMsg
        {
            get { return CellBeamRes.BeamGeneralInfoGrid_Note_HelpMsg; }
        }
        #endregion
        #region Cell_Lorvara_AnalysisSetting_DirectLoading
        /// <summary>
        /// Three grid-level help keys, one each for the point-load, UDL and end-force grids. The
        /// column-level keys that follow add a column name after the grid name, such as _No,
        /// _Location or _Magnitude.
        /// </summary>
        public static string DirectLoading_PointLoadGrid_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_PointLoadGrid_HelpMsg; }
        }
        public static string DirectLoading_UDLGrid_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_UDLGrid_HelpMsg; }
        }
        public static string DirectLoading_EndForceGrid_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_EndForceGrid_HelpMsg; }
        }
        /// <summary>
        /// Only the point-load and UDL grids have a No column help key. Code that shows end-force
        /// column help has no _No entry to read here.
        /// </summary>
        public static string DirectLoading_PointLoadGrid_No_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_PointLoadGrid_No_HelpMsg; }
        }
        public static string DirectLoading_UDLGrid_No_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_UDLGrid_No_HelpMsg; }
        }
        public static string DirectLoading_PointLoadGrid_Location_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_PointLoadGrid_Location_HelpMsg; }
        }
        public static string DirectLoading_PointLoadGrid_Magnitude_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_PointLoadGrid_Magnitude_HelpMsg; }
        }
        /// <summary>
        /// A UDL row has four help keys for its ends: LoadStart and LoadEnd, and LocationStart and
        /// LocationEnd. A point load uses only one Location key and one Magnitude key.
        /// </summary>
        public static string DirectLoading_UDLGrid_LoadStart_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_UDLGrid_LoadStart_HelpMsg; }
        }
        public static string DirectLoading_UDLGrid_LoadEnd_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_UDLGrid_LoadEnd_HelpMsg; }
        }
        public static string DirectLoading_UDLGrid_LocationStart_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_UDLGrid_LocationStart_HelpMsg; }
        }
        public static string DirectLoading_UDLGrid_LocationEnd_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_UDLGrid_LocationEnd_HelpMsg; }
        }
        public static string DirectLoading_EndForceGrid_HorizForce_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_EndForceGrid_HorizForce_HelpMsg; }
        }
        /// <summary>
        /// The LHS and RHS end-moment help texts are separate keys. No single moment text with the
        /// side substituted is built here, so a change to one side's wording is not carried to the
        /// other.
        /// </summary>
        public static string DirectLoading_EndForceGrid_EndMomentLHS_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_EndForceGrid_EndMomentLHS_HelpMsg; }
        }
        public static string DirectLoading_EndForceGrid_EndMomentRHS_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_EndForceGrid_EndMomentRHS_HelpMsg; }
        }
        /// <summary>
        /// The point-load and UDL grids read Type help keys named after their own grids. The
        /// end-force Type key is reached through the Source getter below, which points to the same
        /// CellBeamRes entry as a Type getter would.
        /// </summary>
        public static string DirectLoading_PointLoadGrid_Type_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_PointLoadGrid_Type_HelpMsg; }
        }
        public static string DirectLoading_UDLGrid_Type_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_UDLGrid_Type_HelpMsg; }
        }
        public static string DirectLoading_EndForceGrid_Source_HelpMsg
        {
            // Reads the end-force grid Type help key, not a key named for the Source column.
            // Editing the stored Type text changes what this property shows. No CellBeamRes key
            // ending in _EndForceGrid_Source_HelpMsg is read anywhere in this class.
            get { return CellBeamRes.DirectLoading_EndForceGrid_Type_HelpMsg; }
        }
        /// <summary>
        /// Unlike the end-force case above, the point-load and UDL Source getters read keys that
        /// match their own names.
        /// </summary>
        public static string DirectLoading_PointLoadGrid_Source_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_PointLoadGrid_Source_HelpMsg; }
        }
        /// <summary>
        /// Point loads and UDLs each have a No tip and a No help message, four entries in all. Each
        /// one is read on its own, and none falls back to another when its text is empty.
        /// </summary>
        public static string DirectLoading_PointLoadNo_Tip
        {
            get { return CellBeamRes.DirectLoading_PointLoadNo_Tip; }
        }
        public static string DirectLoading_UDLGrid_Source_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_UDLGrid_Source_HelpMsg; }
        }
        public static string DirectLoading_UDLNo_Tip
        {
            get { return CellBeamRes.DirectLoading_UDLNo_Tip; }
        }
        public static string DirectLoading_PointLoadNo_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_PointLoadNo_HelpMsg; }
        }
        public static string DirectLoading_UDLNo_HelpMsg
        {
            get { return CellBeamRes.DirectLoading_UDLNo_HelpMsg; }
        }
        /// <summary>
        /// EndForceNote is a note entry, not a help message or a title. EndForceNote2 below is a
        /// separate key that is never joined to it here.
        /// </summary>
        public static string DirectLoading_EndForceNote
        {
            get { return CellBeamRes.DirectLoading_EndForceNote; }
        }
        /// <summary>
        /// EndForceNote2 and labelInfo1/labelInfo2 are separate entries. This class never
        /// concatenates them.
        /// </summary>
        public static string DirectLoading_EndForceNote2
        {
            get { return CellBeamRes.DirectLoading_EndForceNote2; }
        }
        public static string DirectLoading_labelInfo1
        {
            get { return CellBeamRes.DirectLoading_labelInfo1; }
        }
        public static string DirectLoading_labelInfo2
        {
            get { return CellBeamRes.DirectLoading_labelInfo2; }
        }

        /// <summary>
        /// The Long and Short forms of each point-load item are separate entries. Editing one
        /// leaves the other unchanged, so change both when the wording of a column changes.
        /// </summary>
        public static string DirectLoading_Point_Long_Value
        {
            get { return CellBeamRes.DirectLoading_Point_Long_Value; }
        }

        /// <summary>
        /// The four Long point-load entries are Value, X, Source and No. The Short entries further
        /// down use the same four suffixes from their own keys.
        /// </summary>
        public static string DirectLoading_Point_Long_X
        {
            get { return CellBeamRes.DirectLoading_Point_Long_X; }
        }

        public static string DirectLoading_Point_Long_Source
        {
            get { return CellBeamRes.DirectLoading_Point_Long_Source; }
        }

        public static string DirectLoading_Point_Long_No
        {
            get { return CellBeamRes.DirectLoading_Point_Long_No; }
        }

        public static string DirectLoading_Point_Short_Value
        {
            get { return CellBeamRes.DirectLoading_Point_Short_Value; }
        }

        public static string DirectLoading_Point_Short_X
        {
            get { return CellBeamRes.DirectLoading_Point_Short_X; }
        }

        public static string DirectLoading_Point_Short_Source
        {
            get { return CellBeamRes.DirectLoading_Point_Short_Source; }
        }

        public static string DirectLoading_Point_Short_No
        {
            get { return CellBeamRes.DirectLoading_Point_Short_No; }
        }

        /// <summary>
        /// The UDL Long and Short texts, X1/X2 and V1/V2, are eight separate entries plus No and
        /// Source. None is derived from another here.
        /// </summary>
        public static string DirectLoading_UDL_Long_X1
        {
            get { return CellBeamRes.DirectLoading_UDL_Long_X1; }
        }

        public static string DirectLoading_UDL_Long_X2
        {
            get { return CellBeamRes.DirectLoading_UDL_Long_X2; }
        }

        public static string DirectLoading_UDL_Long_V1
        {
            get { return CellBeamRes.DirectLoading_UDL_Long_V1; }
        }

        public static string DirectLoading_UDL_Long_V2
        {
            get { return CellBeamRes.DirectLoading_UDL_Long_V2; }
        }

        public static string DirectLoading_UDL_Long_No
        {
            get { return CellBeamRes.DirectLoading_UDL_Long_No; }
        }

        public static string DirectLoading_UDL_Long_Source
        {
            get { return CellBeamRes.DirectLoading_UDL_Long_Source; }
        }

        /// <summary>
        /// The Short UDL entries repeat the six Long suffixes, X1, X2, V1, V2, No and Source. Each
        /// reads its own key, so a Short text is never cut from its Long partner.
        /// </summary>
        public static string DirectLoading_UDL_Short_X1
        {
            get { return CellBeamRes.DirectLoading_UDL_Short_X1; }
        }

        public static string DirectLoading_UDL_Short_X2
        {
            get { return CellBeamRes.DirectLoading_UDL_Short_X2; }
        }

        public static string DirectLoading_UDL_Short_V1
        {
            get { return CellBeamRes.DirectLoading_UDL_Short_V1; }
        }

        public static string DirectLoading_UDL_Short_V2
        {
            get { return CellBeamRes.DirectLoading_UDL_Short_V2; }
        }

        public static string DirectLoading_UDL_Short_No
        {
            get { return CellBeamRes.DirectLoading_UDL_Short_No; }
        }

        public static string DirectLoading_UDL_Short_Source
        {
            get { return CellBeamRes.DirectLoading_UDL_Short_Source; }
        }
        /// <summary>
        /// Three grid titles, one per load type, in the order UDL, point load, end force. Each is a
        /// separate key from the grid help message that carries the same load name.
        /// </summary>
        public static string DirectLoading_UDL_Title
        {
            get { return CellBeamRes.DirectLoading_UDL_Title; }
        }
        public static string DirectLoading_PointLoad_Title
        {
            get { return CellBeamRes.DirectLoading_PointLoad_Title; }
        }
        public static string DirectLoading_EndForce_Title
        {
            get { return CellBeamRes.DirectLoading_EndForce_Title; }
        }

        /// <summary>
        /// The end-force Long and Short texts follow the same pattern: separate entries that must
        /// be edited in pairs.
        /// </summary>
        public static string DirectLoading_Force_Long_LoadSource
        {
            get { return CellBeamRes.DirectLoading_Force_Long_LoadSource; }
        }

        /// <summary>
        /// The end-force column keys use HorizF, LHSM and RHSM, while the help messages above use
        /// HorizForce and EndMomentLHS/EndMomentRHS. A search on one spelling does not find the
        /// other set.
        /// </summary>
        public static string DirectLoading_Force_Long_HorizF
        {
            get { return CellBeamRes.DirectLoading_Force_Long_HorizF; }
        }

        public static string DirectLoading_Force_Long_LHSM
        {
            get { return CellBeamRes.DirectLoading_Force_Long_LHSM; }
        }

        public static string DirectLoading_Force_Long_RHSM
        {
            get { return CellBeamRes.DirectLoading_Force_Long_RHSM; }
        }

        /// <summary>
        /// The Short end-force texts reuse the four Long suffixes: LoadSource, HorizF, LHSM and
        /// RHSM.
        /// </summary>
        public static string DirectLoading_Force_Short_LoadSource
        {
            get { return CellBeamRes.DirectLoading_Force_Short_LoadSource; }
        }

        public static string DirectLoading_Force_Short_HorizF
        {
            get { return CellBeamRes.DirectLoading_Force_Short_HorizF; }
        }

        public static string DirectLoading_Force_Short_LHSM
        {
            get { return CellBeamRes.DirectLoading_Force_Short_LHSM; }
        }

        public static string DirectLoading_Force_Short_RHSM
        {
            get { return CellBeamRes.DirectLoading_Force_Short_RHSM; }
        }

        #endregion
        #region Cell_Lorvara_Analysis_Grid_SlabGird
        /// <summary>
        /// SlabGroup_HelpMsg is the group-level text, and the SlabGrid_ getters below cover single
        /// fields. The region name spells SlabGird, while every key in it uses SlabGrid.
        /// </summary>
        public static string SlabGroup_HelpMsg
        {
            get { return CellBeamRes.SlabGroup_HelpMsg; }
        }
        public static string SlabGrid_DeckType_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_DeckType_HelpMsg; }
        }
        /// <summary>
        /// Nine NonStandardDeck keys describe a user-defined deck field by field. The five
        /// SlabGrid_Standard_ keys near the end of the region cover the standard-deck fields, and
        /// the two sets share no text. Thk and Weight, for example, exist once in each.
        /// </summary>
        public static string SlabGrid_NonStandardDeck_ProfileName_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_NonStandardDeck_ProfileName_HelpMsg; }
        }
        public static string SlabGrid_NonStandardDeck_Weight_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_NonStandardDeck_Weight_HelpMsg; }
        }
        public static string SlabGrid_NonStandardDeck_Depth_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_NonStandardDeck_Depth_HelpMsg; }
        }
        public static string SlabGrid_NonStandardDeck_Thk_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_NonStandardDeck_Thk_HelpMsg; }
        }
        public static string SlabGrid_NonStandardDeck_TroughWidth_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_NonStandardDeck_TroughWidth_HelpMsg; }
        }
        public static string SlabGrid_NonStandardDeck_TroughSpacing_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_NonStandardDeck_TroughSpacing_HelpMsg; }
        }
        public static string SlabGrid_NonStandardDeck_CrestWidth_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_NonStandardDeck_CrestWidth_HelpMsg; }
        }
        public static string SlabGrid_NonStandardDeck_YieldStrength_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_NonStandardDeck_YieldStrength_HelpMsg; }
        }
        public static string SlabGrid_NonStandardDeck_DeckCrestStiffener_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_NonStandardDeck_DeckCrestStiffener_HelpMsg; }
        }
        /// <summary>
        /// The Unit keys are UnitType, UnitDepth, UnitWeight, UnitConcreteInfillWidth,
        /// UnitBearingLength and UnitBreadth. UnitBreadth comes after the four Cell keys, so the
        /// Unit group is not contiguous in this file.
        /// </summary>
        public static string SlabGrid_SlabType_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabType_HelpMsg; }
        }
        public static string SlabGrid_UnitType_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_UnitType_HelpMsg; }
        }
        public static string SlabGrid_UnitDepth_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_UnitDepth_HelpMsg; }
        }
        public static string SlabGrid_UnitWeight_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_UnitWeight_HelpMsg; }
        }
        public static string SlabGrid_UnitConcreteInfillWidth_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_UnitConcreteInfillWidth_HelpMsg; }
        }
        public static string SlabGrid_UnitBearingLength_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_UnitBearingLength_HelpMsg; }
        }
        /// <summary>
        /// The four slab Cell keys, EdgeDistance, Pitch, Breadth and Depth, are separate from
        /// AutomateOptions_CellPitch_HelpMsg and from the Profile cell keys. Each screen reads its
        /// own entry, so rewording cell pitch in one place does not reach the others.
        /// </summary>
        public static string SlabGrid_CellEdgeDistance_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_CellEdgeDistance_HelpMsg; }
        }
        public static string SlabGrid_CellPitch_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_CellPitch_HelpMsg; }
        }
        public static string SlabGrid_CellBreadth_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_CellBreadth_HelpMsg; }
        }
        public static string SlabGrid_CellDepth_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_CellDepth_HelpMsg; }
        }
        public static string SlabGrid_UnitBreadth_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_UnitBreadth_HelpMsg; }
        }
        public static string SlabGrid_Propped_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_Propped_HelpMsg; }
        }
        public static string SlabGrid_IsDeckingIncludedAsReinf_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_IsDeckingIncludedAsReinf_HelpMsg; }
        }
        /// <summary>
        /// The SlabDetails keys run from depth and densities through concrete type, grade and
        /// cylinder strength to the modular ratios, openings, mesh and bars. Each is a separate
        /// entry, and no text is built here from another.
        /// </summary>
        public static string SlabGrid_SlabDetails_Depth_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_Depth_HelpMsg; }
        }
        /// <summary>
        /// WetDensity and DryDensity are two keys, so the two density fields can carry different
        /// help wording. A change to one leaves the other untouched.
        /// </summary>
        public static string SlabGrid_SlabDetails_WetDensity_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_WetDensity_HelpMsg; }
        }
        public static string SlabGrid_SlabDetails_DryDensity_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_DryDensity_HelpMsg; }
        }
        public static string SlabGrid_SlabDetails_ConcreteType_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_ConcreteType_HelpMsg; }
        }
        public static string SlabGrid_SlabDetails_ConcreteGrade_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_ConcreteGrade_HelpMsg; }
        }
        public static string SlabGrid_SlabDetails_CylinderStrength_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_CylinderStrength_HelpMsg; }
        }
        /// <summary>
        /// The trailing h in ModularLongRatioh is part of both the property and the key, while the
        /// Short counterpart below has no such letter.
        /// </summary>
        public static string SlabGrid_SlabDetails_ModularLongRatioh_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_ModularLongRatioh_HelpMsg; }
        }
        public static string SlabGrid_SlabDetails_ModularShortRatio_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_ModularShortRatio_HelpMsg; }
        }
        public static string SlabGrid_SlabDetails_Opening_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_Opening_HelpMsg; }
        }
        public static string SlabGrid_SlabDetails_Mesh_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_Mesh_HelpMsg; }
        }
        /// <summary>
        /// Mesh_HelpMsg2 is a separate entry from Mesh_HelpMsg above, not a continuation joined
        /// here. Any joining is left to the caller.
        /// </summary>
        public static string SlabGrid_SlabDetails_Mesh_HelpMsg2
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_Mesh_HelpMsg2; }
        }
        public static string SlabGrid_SlabDetails_MeshYield_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_MeshYield_HelpMsg; }
        }
        /// <summary>
        /// BarDia, BarCentres and BarYiled cover the bar fields. MeshYield above is a separate
        /// yield entry from BarYiled, so the mesh yield and bar yield help texts are edited
        /// independently.
        /// </summary>
        public static string SlabGrid_SlabDetails_BarDia_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_BarDia_HelpMsg; }
        }
        public static string SlabGrid_SlabDetails_BarCentres_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_BarCentres_HelpMsg; }
        }
        /// <summary>
        /// BarYiled is spelled the same way in the property and the key. Both must be renamed
        /// together.
        /// </summary>
        public static string SlabGrid_SlabDetails_BarYiled_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_SlabDetails_BarYiled_HelpMsg; }
        }
        public static string SlabGrid_Standard_Country_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_Standard_Country_HelpMsg; }
        }
        public static string SlabGrid_Standard_Name_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_Standard_Name_HelpMsg; }
        }
        public static string SlabGrid_Standard_Thk_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_Standard_Thk_HelpMsg; }
        }
        public static string SlabGrid_Standard_Weight_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_Standard_Weight_HelpMsg; }
        }
        public static string SlabGrid_Standard_YieldStrength_HelpMsg
        {
            get { return CellBeamRes.SlabGrid_Standard_YieldStrength_HelpMsg; }
        }
        #endregion
        #region Cell_Lorvara_AnalysisSetting_Gird_SlabSettingGrid
        /// <summary>
        /// The region title reads Gird_SlabSettingGrid, while the entries read SlabOpeningDialog_
        /// keys. OpeningNo is a dialog-level help key and OpeningGrid_OpeningNo is the grid
        /// column's own key, so these are two separate texts.
        /// </summary>
        public static string SlabOpeningDialog_OpeningNo_HelpMsg
        {
            get { return CellBeamRes.SlabOpeningDialog_OpeningNo_HelpMsg; }
        }
        public static string SlabOpeningDialog_OpeningGrid_HelpMsg
        {
            get { return CellBeamRes.SlabOpeningDialog_OpeningGrid_HelpMsg; }
        }
        public static string SlabOpeningDialog_OpeningGrid_OpeningNo_HelpMsg
        {
            get { return CellBeamRes.SlabOpeningDialog_OpeningGrid_OpeningNo_HelpMsg; }
        }
        /// <summary>
        /// The X, Y, W, L and SlabSide column keys use OpeningGird, while the grid-level key and
        /// the OpeningNo column key above use OpeningGrid. A search on either spelling finds only
        /// part of this dialog's keys.
        /// </summary>
        public static string SlabOpeningDialog_OpeningGird_X_HelpMsg
        {
            get { return CellBeamRes.SlabOpeningDialog_OpeningGird_X_HelpMsg; }
        }
        public static string SlabOpeningDialog_OpeningGird_Y_HelpMsg
        {
            get { return CellBeamRes.SlabOpeningDialog_OpeningGird_Y_HelpMsg; }
        }
        public static string SlabOpeningDialog_OpeningGird_W_HelpMsg
        {
            get { return CellBeamRes.SlabOpeningDialog_OpeningGird_W_HelpMsg; }
        }
        public static string SlabOpeningDialog_OpeningGird_L_HelpMsg
        {
            get { return CellBeamRes.SlabOpeningDialog_OpeningGird_L_HelpMsg; }
        }
        public static string SlabOpeningDialog_OpeningGird_SlabSide_HelpMsg
        {
            get { return CellBeamRes.SlabOpeningDialog_OpeningGird_SlabSide_HelpMsg; }
        }
        #endregion
        #region Cell_Lorvara_AnalysisSetting_Floor_Loading
        /// <summary>
        /// There are nine floor-loading help keys. Imposed and Wind each split into two keys,
        /// Occupancy/Partitions and Pressure/Suction, so each half can be worded on its own, and no
        /// combined imposed or wind text exists here.
        /// </summary>
        public static string FloorLoadingGrid_ConstructionLoad_HelpMsg
        {
            get { return CellBeamRes.FloorLoadingGrid_ConstructionLoad_HelpMsg; }
        }
        public static string FloorLoadingGrid_PondingEffect_HelpMsg
        {
            get { return CellBeamRes.FloorLoadingGrid_PondingEffect_HelpMsg; }
        }
        public static string FloorLoadingGrid_Imposed_Occupancy_HelpMsg
        {
            get { return CellBeamRes.FloorLoadingGrid_Imposed_Occupancy_HelpMsg; }
        }
        public static string FloorLoadingGrid_Imposed_Partitions_HelpMsg
        {
            get { return CellBeamRes.FloorLoadingGrid_Imposed_Partitions_HelpMsg; }
        }
        public static string FloorLoadingGrid_NonStructuralScreed_HelpMsg
        {
            get { return CellBeamRes.FloorLoadingGrid_NonStructuralScreed_HelpMsg; }
        }
        public static string FloorLoadingGrid_Services_HelpMsg
        {
            get { return CellBeamRes.FloorLoadingGrid_Services_HelpMsg; }
        }
        public static string FloorLoadingGrid_SnowLoad_HelpMsg
        {
            get { return CellBeamRes.FloorLoadingGrid_SnowLoad_HelpMsg; }
        }
        public static string FloorLoadingGrid_Wind_Pressure_HelpMsg
        {
            get { return CellBeamRes.FloorLoadingGrid_Wind_Pressure_HelpMsg; }
        }
        public static string FloorLoadingGrid_Wind_Suction_HelpMsg
        {
            get { return CellBeamRes.FloorLoadingGrid_Wind_Suction_HelpMsg; }
        }
        #endregion
        #region Cell_Lorvara_AnalysisSetting_LoadCombination
        /// <summary>
        /// The help keys use the plural LoadCombinations_ prefix, while the tooltip keys from
        /// LoadCombination_No_ToolTip onward and the dead-load error message use the singular. A
        /// search on one prefix misses the other set.
        /// </summary>
        public static string LoadCombinations_HelpMsg
        {
            get { return CellBeamRes.LoadCombinations_HelpMsg; }
        }
        public static string LoadCombinations_No_HelpMsg
        {
            get { return CellBeamRes.LoadCombinations_No_HelpMsg; }
        }
        public static string LoadCombinations_State_HelpMsg
        {
            get { return CellBeamRes.LoadCombinations_State_HelpMsg; }
        }
        public static string LoadCombinations_Stage_HelpMsg
        {
            get { return CellBeamRes.LoadCombinations_Stage_HelpMsg; }
        }
        public static string LoadCombinations_Name_HelpMsg
        {
            get { return CellBeamRes.LoadCombinations_Name_HelpMsg; }
        }
        /// <summary>
        /// WF_N and WF_P are two separate keys. The Long and Short column texts further down keep
        /// the same N and P suffixes, listed P before N.
        /// </summary>
        public static string LoadCombinations_WF_N_HelpMsg
        {
            get { return CellBeamRes.LoadCombinations_WF_N_HelpMsg; }
        }
        public static string LoadCombinations_WF_P_HelpMsg
        {
            get { return CellBeamRes.LoadCombinations_WF_P_HelpMsg; }
        }
        /// <summary>
        /// LF_HelpMsg is static, while the DF, SDF and snow help messages are virtual instance
        /// members further down. A derived class can replace those, but never this one.
        /// </summary>
        public static string LoadCombinations_LF_HelpMsg
        {
            get { return CellBeamRes.LoadCombinations_LF_HelpMsg; }
        }
        /// <summary>
        /// These four tooltips are static. SF_ToolTip in particular stays static while the DF, LF
        /// and SDF tooltips further down are virtual, so an override in a derived class changes
        /// those three tips and never the SF tip.
        /// </summary>
        public static string LoadCombination_No_ToolTip
        {
            get { return CellBeamRes.LoadCombination_No_ToolTip; }
        }
        public static string LoadCombination_SF_ToolTip
        {
            get { return CellBeamRes.LoadCombination_SF_ToolTip; }
        }
        public static string LoadCombination_WindUp_ToolTip
        {
            get { return CellBeamRes.LoadCombination_WindUp_ToolTip; }
        }
        public static string LoadCombination_WindDown_ToolTip
        {
            get { return CellBeamRes.LoadCombination_WindDown_ToolTip; }
        }
        /// <summary>
        /// Long and Short load-combination texts are separate entries, one pair per column. There
        /// is no Long or Short LF entry, unlike the LF help message above.
        /// </summary>
        public static string LoadCombinations_Long_No { get { return CellBeamRes.LoadCombinations_Long_No; } }
        public static string LoadCombinations_Long_State { get { return CellBeamRes.LoadCombinations_Long_State; } }
        public static string LoadCombinations_Long_Stage { get { return CellBeamRes.LoadCombinations_Long_Stage; } }
        public static string LoadCombinations_Long_WF_P { get { return CellBeamRes.LoadCombinations_Long_WF_P; } }
        public static string LoadCombinations_Long_WF_N { get { return CellBeamRes.LoadCombinations_Long_WF_N; } }
        public static string LoadCombinations_Short_No { get { return CellBeamRes.LoadCombinations_Short_No; } }
        public static string LoadCombinations_Short_State { get { return CellBeamRes.LoadCombinations_Short_State; } }
        public static string LoadCombinations_Short_Stage { get { return CellBeamRes.LoadCombinations_Short_Stage; } }
        public static string LoadCombinations_Short_WF_P { get { return CellBeamRes.LoadCombinations_Short_WF_P; } }
        public static string LoadCombinations_Short_WF_N { get { return CellBeamRes.LoadCombinations_Short_WF_N; } }
        /// <summary>
        /// An error message sits among the Long/Short column texts. It reads its own key and is
        /// returned as stored, so any placeholders in it are filled by the caller.
        /// </summary>
        public static string LoadCombination_DeadErrorMsg { get { return CellBeamRes.LoadCombination_DeadErrorMsg; } }
        #endregion

        #region Load-case wording, overridden by LorvaraCellBeamBSResources and LorvaraCellBeamECResources
        /// <summary>
        /// Instance members, so that a design code's resources object gives its own terms. The base
        /// gives the CellBeamRes entries as stored and the plain load names; normal and exceptional
        /// snow share the SF entries.
        /// </summary>
        public virtual string DeadLoadLabel { get { return "Dead"; } }
        /// <summary>
        /// DeadLoadLabel is an instance member, as are the rest of this block. Reading any of them
        /// needs an object of this class or of a derived class, and
        /// LorvaraCellBeamResources.DeadLoadLabel written without an object does not compile.
        /// </summary>
        public virtual string LiveLoadLabel { get { return "Live"; } }
        /// <summary>
        /// The labels return literals, not CellBeamRes entries. Editing the resource table leaves
        /// them unchanged on the base class, and only an override can change them.
        /// </summary>
        public virtual string SDeadLoadLabel { get { return "SDead"; } }
        /// <summary>
        /// SDeadLoadLabel returns "SDead" and SuperDeadLoadLabel returns "Super Dead". The texts
        /// differ, so a label stored from one getter and later compared against the other will not
        /// match.
        /// </summary>
        public virtual string SuperDeadLoadLabel { get { return "Super Dead"; } }
        public virtual string NormalSnowLoadLabel { get { return "Snow"; } }
        /// <summary>
        /// Both snow labels return the same "Snow" literal on the base class. A dictionary keyed by
        /// label text would then hold normal and exceptional snow under one key, and adding both
        /// would raise a duplicate-key error unless a derived class overrides one label.
        /// </summary>
        public virtual string ExceptionalSnowLoadLabel { get { return "Snow"; } }
        /// <summary>
        /// A derived class may override any subset of these getters. Getters it leaves alone keep
        /// reading the base CellBeamRes keys, so a partial override mixes its own wording with the
        /// base entries.
        /// </summary>
        public virtual string LoadCombinations_DF_HelpMsg { get { return CellBeamRes.LoadCombinations_DF_HelpMsg; } }
        public virtual string LoadCombinations_SDF_HelpMsg { get { return CellBeamRes.LoadCombinations_SDF_HelpMsg; } }
        /// <summary>
        /// On a base instance, LoadCombinations_NSF_HelpMsg and LoadCombinations_ESF_HelpMsg return
        /// equal text, because both read the SF key. If a derived class overrides only ESF, NSF
        /// still shows the SF text while ESF shows the override.
        /// </summary>
        public virtual string LoadCombinations_NSF_HelpMsg { get { return CellBeamRes.LoadCombinations_SF_HelpMsg; } }
        public virtual string LoadCombinations_ESF_HelpMsg { get { return CellBeamRes.LoadCombinations_SF_HelpMsg; } }
        /// <summary>
        /// The Short column texts follow the same rule as the help messages. DF, LF and SDF read
        /// keys of their own names, while NSF and ESF both read LoadCombinations_Short_SF.
        /// </summary>
        public virtual string LoadCombinations_Short_DF { get { return CellBeamRes.LoadCombinations_Short_DF; } }
        public virtual string LoadCombinations_Short_LF { get { return CellBeamRes.LoadCombinations_Short_LF; } }
        public virtual string LoadCombinations_Short_SDF { get { return CellBeamRes.LoadCombinations_Short_SDF; } }
        public virtual string LoadCombinations_Short_NSF { get { return CellBeamRes.LoadCombinations_Short_SF; } }
        public virtual string LoadCombinations_Short_ESF { get { return CellBeamRes.LoadCombinations_Short_SF; } }
        /// <summary>
        /// The Long column texts repeat that mapping. NSF and ESF both read
        /// LoadCombinations_Long_SF, so one edit to that key changes both columns on the base
        /// class.
        /// </summary>
        public virtual string LoadCombinations_Long_DF { get { return CellBeamRes.LoadCombinations_Long_DF; } }
        public virtual string LoadCombinations_Long_LF { get { return CellBeamRes.LoadCombinations_Long_LF; } }
        public virtual string LoadCombinations_Long_SDF { get { return CellBeamRes.LoadCombinations_Long_SDF; } }
        public virtual string LoadCombinations_Long_NSF { get { return CellBeamRes.LoadCombinations_Long_SF; } }
        public virtual string LoadCombinations_Long_ESF { get { return CellBeamRes.LoadCombinations_Long_SF; } }
        /// <summary>
        /// Only DF, LF and SDF have virtual tooltips. The SF tooltip is the static
        /// LoadCombination_SF_ToolTip above, and no override affects it.
        /// </summary>
        public virtual string LoadCombination_DF_ToolTip { get { return CellBeamRes.LoadCombination_DF_ToolTip; } }
        public virtual string LoadCombination_LF_ToolTip { get { return CellBeamRes.LoadCombination_LF_ToolTip; } }
        public virtual string LoadCombination_SDF_ToolTip { get { return CellBeamRes.LoadCombination_SDF_ToolTip; } }
        #endregion

        #region Cell_Lorvara_AnalysisSetting_MiscGird
        /// <summary>
        /// The property drops the word Load from its name, but it reads
        /// MiscGrid_ConsiderBSLiveLoadReduction_HelpMsg. A search on the property spelling does not
        /// find the key.
        /// </summary>
        public static string MiscGrid_ConsiderBSLiveReduction_HelpMsg
        { get { return CellBeamRes.MiscGrid_ConsiderBSLiveLoadReduction_HelpMsg; } }
        /// <summary>
        /// The EC counterpart uses the same name for property and key, unlike the BS getter above.
        /// </summary>
        public static string MiscGrid_ConsiderECImposedLoadReduction_HelpMsg
        { get { return CellBeamRes.MiscGrid_ConsiderECImposedLoadReduction_HelpMsg; } }
        /// <summary>
        /// The two ProportionAsPermanent names have no underscore after MiscGrid, unlike the other
        /// MiscGrid_ keys in this region. Search with that exact spelling.
        /// </summary>
        public static string MiscGridBSProportionAsPermanent_HelpMsg
        { get { return CellBeamRes.MiscGridBSProportionAsPermanent_HelpMsg; } }
        public static string MiscGridECProportionAsPermanent_HelpMsg
        { get { return CellBeamRes.MiscGridECProportionAsPermanent_HelpMsg; } }
        public static string MiscGrid_MinDeadLoad_HelpMsg
        { get { return CellBeamRes.MiscGrid_MinDeadLoad_HelpMsg; } }
        public static string MiscGrid_ImposedLoadDeflectionLimit_HelpMsg
        { get { return CellBeamRes.MiscGrid_ImposedLoadDeflectionLimit_HelpMsg; } }
        public static string MiscGrid_MiscPrecamberDef_HelpMsg
        { get { return CellBeamRes.MiscGrid_MiscPrecamberDef_HelpMsg; } }
        public static string MiscGrid_NaturalFrequency_HelpMsg
        { get { return CellBeamRes.MiscGrid_NaturalFrequency_HelpMsg; } }
        public static string MiscGrid_Cat_HelpMsg
        { get { return CellBeamRes.MiscGrid_Cat_HelpMsg; } }
        public static string MiscGrid_Altitude_HelpMsg
        { get { return CellBeamRes.MiscGrid_Altitude_HelpMsg; } }
        public static string MiscGrid_BuildingType_HelpMsg
        { get { return CellBeamRes.MiscGrid_BuildingType_HelpMsg; } }
        /// <summary>
        /// FireMethodHelpMsg and FireDesignHelpMsg have no underscore before HelpMsg, unlike the
        /// _HelpMsg keys around them.
        /// </summary>
        public static string MiscGrid_FireMethodHelpMsg
        { get { return CellBeamRes.MiscGrid_FireMethodHelpMsg; } }
        public static string MiscGrid_FireDesignHelpMsg
        { get { return CellBeamRes.MiscGrid_FireDesignHelpMsg; } }
        /// <summary>
        /// This entry and the Uunits entry below end without a HelpMsg suffix. They are read the
        /// same way as the help messages and reach the caller unchanged.
        /// </summary>
        public static string MiscGrid_CompositeHollowcorePlacementOfInsituConcrete
        { get { return CellBeamRes.MiscGrid_CompositeHollowcorePlacementOfInsituConcrete; } }
        /// <summary>
        /// Uunits is part of both the property and the key names, so a rename touches both sides.
        /// </summary>
        public static string MiscGrid_TransverseJointsBetweenUunitsGrouted
        { get { return CellBeamRes.MiscGrid_TransverseJointsBetweenUunitsGrouted; } }
        #endregion
        #region Cell_Lorvara_CellBeamArrangmentGrid
        /// <summary>
        /// Lenght is spelled the same way in the property and the key. Both names change together
        /// or not at all.
        /// </summary>
        public static string Stud_Lenght_HelpMsg
        { get { return CellBeamRes.Stud_Lenght_HelpMsg; } }
        /// <summary>
        /// The Stud_ help keys cover the welded fields, WeldedDia, WeldedHeight and WeldedTensile,
        /// and the HiltiType and HiltiHeight fields. The Studs_ tooltips further down cover the
        /// same field names under the plural prefix from separate keys, so a help text and its tip
        /// are edited apart.
        /// </summary>
        public static string Stud_Spacing_HelpMsg
        { get { return CellBeamRes.Stud_Spacing_HelpMsg; } }
        public static string Stud_HelpMsg
        { get { return CellBeamRes.Stud_HelpMsg; } }
        public static string Stud_No_HelpMsg
        { get { return CellBeamRes.Stud_No_HelpMsg; } }
        public static string Stud_NoInGroup_HelpMsg
        { get { return CellBeamRes.Stud_NoInGroup_HelpMsg; } }
        public static string Stud_StudsType_HelpMsg
        { get { return CellBeamRes.Stud_StudsType_HelpMsg; } }
        public static string Stud_HiltiType_HelpMsg
        { get { return CellBeamRes.Stud_HiltiType_HelpMsg; } }
        public static string Stud_WeldedDia_HelpMsg
        { get { return CellBeamRes.Stud_WeldedDia_HelpMsg; } }
        public static string Stud_WeldedHeight_HelpMsg
        { get { return CellBeamRes.Stud_WeldedHeight_HelpMsg; } }
        public static string Stud_WeldedTensile_HelpMsg
        { get { return CellBeamRes.Stud_WeldedTensile_HelpMsg; } }
        public static string Stud_HiltiHeight_HelpMsg
        { get { return CellBeamRes.Stud_HiltiHeight_HelpMsg; } }
        public static string Stud_Xi_HelpMsg
        { get { return CellBeamRes.Stud_Xi_HelpMsg; } }
        /// <summary>
        /// The ProfileCellGrid help keys put a col prefix on each column, such as colType or colXi.
        /// The profile_Cells_Grid_ header texts in the Profile region begin with a lowercase p and
        /// have no col prefix, and the two sets are read independently.
        /// </summary>
        public static string ProfileCellGrid_HelpMsg
        { get { return CellBeamRes.ProfileCellGrid_HelpMsg; } }
        public static string ProfileCellGrid_No_HelpMsg
        { get { return CellBeamRes.ProfileCellGrid_No_HelpMsg; } }
        public static string ProfileCellGrid_colType_HelpMsg
        { get { return CellBeamRes.ProfileCellGrid_colType_HelpMsg; } }
        public static string ProfileCellGrid_colXi_HelpMsg
        { get { return CellBeamRes.ProfileCellGrid_colXi_HelpMsg; } }
        public static string ProfileCellGrid_colDia_HelpMsg
        { get { return CellBeamRes.ProfileCellGrid_colDia_HelpMsg; } }
        public static string ProfileCellGrid_colInfil_HelpMsg
        { get { return CellBeamRes.ProfileCellGrid_colInfil_HelpMsg; } }
        public static string ProfileCellGrid_colHorz_HelpMsg
        { get { return CellBeamRes.ProfileCellGrid_colHorz_HelpMsg; } }
        public static string ProfileCellGrid_colTop_HelpMsg
        { get { return CellBeamRes.ProfileCellGrid_colTop_HelpMsg; } }
        public static string ProfileCellGrid_colBot_HelpMsg
        { get { return CellBeamRes.ProfileCellGrid_colBot_HelpMsg; } }
        /// <summary>
        /// TopSide/BotSide and TopStiff/BotStiff are pairs of help keys. The profile_Cells_Grid_
        /// header set has single Sides and Stiff entries with no Top or Bot split.
        /// </summary>
        public static string ProfileCellGrid_colTopSide_HelpMsg
        { get { return CellBeamRes.ProfileCellGrid_colTopSide_HelpMsg; } }
        public static string ProfileCellGrid_colBotSide_HelpMsg
        { get { return CellBeamRes.ProfileCellGrid_colBotSide_HelpMsg; } }
        public static string ProfileCellGrid_colTopStiff_HelpMsg
        { get { return CellBeamRes.ProfileCellGrid_colTopStiff_HelpMsg; } }
        public static string ProfileCellGrid_colBotStiff_HelpMsg
        { get { return CellBeamRes.ProfileCellGrid_colBotStiff_HelpMsg; } }
        #endregion
        #region Cell_Lorvara_AnalysisSetting_Profile
        /// <summary>
        /// The top and bottom tees have parallel help keys: FT, TW, W, R and D for each side.
        /// Grade, Section and SectionType use Top for the top and Btm for the bottom, while the
        /// bottom dimension keys use Bot, so no single prefix finds every bottom key.
        /// </summary>
        public static string Profile_TopFT_HelpMsg { get { return CellBeamRes.Profile_TopFT_HelpMsg; } }
        public static string Profile_TopTW_HelpMsg { get { return CellBeamRes.Profile_TopTW_HelpMsg; } }
        public static string Profile_TopW_HelpMsg { get { return CellBeamRes.Profile_TopW_HelpMsg; } }
        public static string Profile_TopR_HelpMsg { get { return CellBeamRes.Profile_TopR_HelpMsg; } }
        public static string Profile_TopD_HelpMsg { get { return CellBeamRes.Profile_TopD_HelpMsg; } }
        /// <summary>
        /// Profile_Type_Tip is a tooltip placed among help messages. It has no Top or Btm part,
        /// unlike the four Ribbon Type tips further down.
        /// </summary>
        public static string Profile_Type_Tip { get { return CellBeamRes.Profile_Type_Tip; } }
        public static string Profile_TopGrade_HelpMsg { get { return CellBeamRes.Profile_TopGrade_HelpMsg; } }
        public static string Profile_TopSection_HelpMsg { get { return CellBeamRes.Profile_TopSection_HelpMsg; } }
        public static string Profile_TopSectionType_HelpMsg { get { return CellBeamRes.Profile_TopSectionType_HelpMsg; } }
        /// <summary>
        /// The cell help keys are CellNo, CellDia, CellLHD, CellRHD, CellSP, CellRingthk and
        /// CellRingWidth. Ringthk has a lowercase t, unlike RingWidth, in both property and key, so
        /// a case-sensitive search for RingThk finds nothing.
        /// </summary>
        public static string Profile_CellNo_HelpMsg { get { return CellBeamRes.Profile_CellNo_HelpMsg; } }
        public static string Profile_CellDia_HelpMsg { get { return CellBeamRes.Profile_CellDia_HelpMsg; } }
        public static string Profile_CellLHD_HelpMsg { get { return CellBeamRes.Profile_CellLHD_HelpMsg; } }
        public static string Profile_CellRHD_HelpMsg { get { return CellBeamRes.Profile_CellRHD_HelpMsg; } }
        public static string Profile_CellSP_HelpMsg { get { return CellBeamRes.Profile_CellSP_HelpMsg; } }
        public static string Profile_CellRingthk_HelpMsg { get { return CellBeamRes.Profile_CellRingthk_HelpMsg; } }
        public static string Profile_CellRingWidth_HelpMsg { get { return CellBeamRes.Profile_CellRingWidth_HelpMsg; } }
        /// <summary>
        /// InfilGrade, RingStiffGrade and HorizStiffGrade are three separate grade help keys, and
        /// each can be worded on its own.
        /// </summary>
        public static string Profile_InfilGrade_HelpMsg { get { return CellBeamRes.Profile_InfilGrade_HelpMsg; } }
        public static string Profile_RingStiffGrade_HelpMsg { get { return CellBeamRes.Profile_RingStiffGrade_HelpMsg; } }
        public static string Profile_HorizStiffGrade_HelpMsg { get { return CellBeamRes.Profile_HorizStiffGrade_HelpMsg; } }
        /// <summary>
        /// The Taper keys are split into two runs in this list. DeepEnd, DiaRatio, E and the two
        /// flange angles come here, and ShallowEnd, the spacings, grade and sections come after the
        /// bottom keys.
        /// </summary>
        public static string Profile_TaperDeepEnd_HelpMsg { get { return CellBeamRes.Profile_TaperDeepEnd_HelpMsg; } }
        public static string Profile_TaperDiaRatio_HelpMsg { get { return CellBeamRes.Profile_TaperDiaRatio_HelpMsg; } }
        public static string Profile_TaperE_HelpMsg { get { return CellBeamRes.Profile_TaperE_HelpMsg; } }
        public static string Profile_TaperFlangeAngleBtm_HelpMsg { get { return CellBeamRes.Profile_TaperFlangeAngleBtm_HelpMsg; } }
        public static string Profile_TaperFlangeAngleTop_HelpMsg { get { return CellBeamRes.Profile_TaperFlangeAngleTop_HelpMsg; } }
        public static string Profile_BotFT_HelpMsg { get { return CellBeamRes.Profile_BotFT_HelpMsg; } }
        public static string Profile_BotTW_HelpMsg { get { return CellBeamRes.Profile_BotTW_HelpMsg; } }
        public static string Profile_BotW_HelpMsg { get { return CellBeamRes.Profile_BotW_HelpMsg; } }
        public static string Profile_BotR_HelpMsg { get { return CellBeamRes.Profile_BotR_HelpMsg; } }
        public static string Profile_BotD_HelpMsg { get { return CellBeamRes.Profile_BotD_HelpMsg; } }
        public static string Profile_BtmGrade_HelpMsg { get { return CellBeamRes.Profile_BtmGrade_HelpMsg; } }
        public static string Profile_BtmSection_HelpMsg { get { return CellBeamRes.Profile_BtmSection_HelpMsg; } }
        public static string Profile_BtmSectionType_HelpMsg { get { return CellBeamRes.Profile_BtmSectionType_HelpMsg; } }
        /// <summary>
        /// TaperlHT1 has a lowercase l after Taper in both property and key, so a case-sensitive
        /// search for TaperLHT1 will not find it.
        /// </summary>
        public static string Profile_TaperlHT1_HelpMsg { get { return CellBeamRes.Profile_TaperlHT1_HelpMsg; } }
        public static string Profile_TaperShallowEnd_HelpMsg { get { return CellBeamRes.Profile_TaperShallowEnd_HelpMsg; } }
        public static string Profile_TaperSpacingLHD_HelpMsg { get { return CellBeamRes.Profile_TaperSpacingLHD_HelpMsg; } }
        public static string Profile_TaperSpacingSD_HelpMsg { get { return CellBeamRes.Profile_TaperSpacingSD_HelpMsg; } }
        public static string Profile_TaperGrade_HelpMsg { get { return CellBeamRes.Profile_TaperGrade_HelpMsg; } }
        public static string Profile_TaperSection_HelpMsg { get { return CellBeamRes.Profile_TaperSection_HelpMsg; } }
        public static string Profile_TaperSectionType_HelpMsg { get { return CellBeamRes.Profile_TaperSectionType_HelpMsg; } }
        public static string Profile_CuttingType_HelpMsg { get { return CellBeamRes.Profile_CuttingType_HelpMsg; } }
        /// <summary>
        /// The tooltips that follow spell out Top, Btm, Cell and Ribbon in words, while the help
        /// keys above use short forms. The two sets are separate keys, so matching help and tip
        /// texts are edited one by one.
        /// </summary>
        public static string Profile_Cell_Total_Number_Tip
        {
            get { return CellBeamRes.Profile_Cell_Total_Number_Tip; }
        }

        public static string Profile_Top_Tee_Depth_Tip
        {
            get { return CellBeamRes.Profile_Top_Tee_Depth_Tip; }
        }

        public static string Profile_Top_Web_Thickness_Tip
        {
            get { return CellBeamRes.Profile_Top_Web_Thickness_Tip; }
        }

        public static string Profile_Top_Flange_Width_Tip
        {
            get { return CellBeamRes.Profile_Top_Flange_Width_Tip; }
        }

        public static string Profile_Top_Flange_Thickness_Tip
        {
            get { return CellBeamRes.Profile_Top_Flange_Thickness_Tip; }
        }

        public static string Profile_Top_Root_Radius_Tip
        {
            get { return CellBeamRes.Profile_Top_Root_Radius_Tip; }
        }


        public static string Profile_Top_Steel_Grade_Tip
        {
            get { return CellBeamRes.Profile_Top_Steel_Grade_Tip; }
        }

        /// <summary>
        /// The cell tips are Total_Number, Diameter, Spacingr, Left_Distance and Right_Distance.
        /// All of them read keys with matching names except Spacingr, whose own comment gives the
        /// key.
        /// </summary>
        public static string Profile_Cell_Diameter_Tip
        {
            get { return CellBeamRes.Profile_Cell_Diameter_Tip; }
        }

        public static string Profile_Cell_Spacingr_Tip
        {
            // The property ends in Spacingr, but the key it reads is Profile_Cell_Spacing_Tip.
            // Search by the key spelling when tracing where this text comes from.
            get { return CellBeamRes.Profile_Cell_Spacing_Tip; }
        }

        public static string Profile_Cell_Left_Distance_Tip
        {
            get { return CellBeamRes.Profile_Cell_Left_Distance_Tip; }
        }

        public static string Profile_Cell_Right_Distance_Tip
        {
            get { return CellBeamRes.Profile_Cell_Right_Distance_Tip; }
        }

        /// <summary>
        /// Profile_DepthX_Tip is a string. The FENVAVIADepthX member further down is a Bitmap read
        /// from its own key, and the two share no resource.
        /// </summary>
        public static string Profile_DepthX_Tip
        {
            get { return CellBeamRes.Profile_DepthX_Tip; }
        }

        /// <summary>
        /// The profile_Cells_Grid_ headers start with a lowercase p in both property and key,
        /// unlike the Profile_ members around them. A case-sensitive search for Profile_Cells finds
        /// none of the ten.
        /// </summary>
        public static string profile_Cells_Grid_No
        {
            get { return CellBeamRes.profile_Cells_Grid_No; }
        }

        public static string profile_Cells_Grid_Type
        {
            get { return CellBeamRes.profile_Cells_Grid_Type; }
        }

        public static string profile_Cells_Grid_Xi
        {
            get { return CellBeamRes.profile_Cells_Grid_Xi; }
        }

        public static string profile_Cells_Grid_Dia
        {
            get { return CellBeamRes.profile_Cells_Grid_Dia; }
        }

        public static string profile_Cells_Grid_Infil
        {
            get { return CellBeamRes.profile_Cells_Grid_Infil; }
        }

        public static string profile_Cells_Grid_Horz
        {
            get { return CellBeamRes.profile_Cells_Grid_Horz; }
        }

        /// <summary>
        /// Sides, AppliedSide, InfilRing and Stiff are four separate header keys. Nothing here
        /// builds one from another, so renaming a column means editing each header that shows it.
        /// </summary>
        public static string profile_Cells_Grid_Sides
        {
            get { return CellBeamRes.profile_Cells_Grid_Sides; }
        }

        public static string profile_Cells_Grid_AppliedSide
        {
            get { return CellBeamRes.profile_Cells_Grid_AppliedSide; }
        }

        public static string profile_Cells_Grid_InfilRing
        {
            get { return CellBeamRes.profile_Cells_Grid_InfilRing; }
        }

        public static string profile_Cells_Grid_Stiff
        {
            get { return CellBeamRes.profile_Cells_Grid_Stiff; }
        }

        /// <summary>
        /// The ribbon tips come in a Top set and a Btm set of four each, Section, Depth, Grade and
        /// Type, eight keys in all. The Btm set lists Depth before Section, and that order has no
        /// effect on the results.
        /// </summary>
        public static string Profile_Ribbon_Top_Section_Tip
        {
            get { return CellBeamRes.Profile_Ribbon_Top_Section_Tip; }
        }

        public static string Profile_Ribbon_Top_Depth_Tip
        {
            get { return CellBeamRes.Profile_Ribbon_Top_Depth_Tip; }
        }

        public static string Profile_Ribbon_Top_Grade_Tip
        {
            get { return CellBeamRes.Profile_Ribbon_Top_Grade_Tip; }
        }

        public static string Profile_Ribbon_Top_Type_Tip
        {
            get { return CellBeamRes.Profile_Ribbon_Top_Type_Tip; }
        }

        public static string Profile_Ribbon_Btm_Depth_Tip
        {
            get { return CellBeamRes.Profile_Ribbon_Btm_Depth_Tip; }
        }

        public static string Profile_Ribbon_Btm_Section_Tip
        {
            get { return CellBeamRes.Profile_Ribbon_Btm_Section_Tip; }
        }

        public static string Profile_Ribbon_Btm_Grade_Tip
        {
            get { return CellBeamRes.Profile_Ribbon_Btm_Grade_Tip; }
        }

        public static string Profile_Ribbon_Btm_Type_Tip
        {
            get { return CellBeamRes.Profile_Ribbon_Btm_Type_Tip; }
        }

        /// <summary>
        /// The bottom tee tips are Web_Thickness, Flange_Width, Flange_Thickness, Root_Radius,
        /// Flange_Depth and Steel_Grade. The top set above has Tee_Depth where this set has
        /// Flange_Depth, so the two depth tips do not share a suffix.
        /// </summary>
        public static string Profile_Btm_Web_Thickness_Tip
        {
            get { return CellBeamRes.Profile_Btm_Web_Thickness_Tip; }
        }

        public static string Profile_Btm_Flange_Width_Tip
        {
            get { return CellBeamRes.Profile_Btm_Flange_Width_Tip; }
        }

        public static string Profile_Btm_Flange_Thickness_Tip
        {
            get { return CellBeamRes.Profile_Btm_Flange_Thickness_Tip; }
        }

        public static string Profile_Btm_Root_Radius_Tip
        {
            get { return CellBeamRes.Profile_Btm_Root_Radius_Tip; }
        }

        public static string Profile_Btm_Flange_Depth_Tip
        {
            get { return CellBeamRes.Profile_Btm_Flange_Depth_Tip; }
        }

        public static string Profile_Btm_Steel_Grade_Tip
        {
            get { return CellBeamRes.Profile_Btm_Steel_Grade_Tip; }
        }

        /// <summary>
        /// There are eleven Long entries: No, Dia, LHD, RHD, w, ft, tw, r, d, sg and sp. The
        /// lowercase suffixes match the keys exactly, so a capitalised spelling such as
        /// Profile_Long_W names no member of this class.
        /// </summary>
        public static string Profile_Long_No
        {
            get { return CellBeamRes.Profile_Long_No; }
        }

        public static string Profile_Long_Dia
        {
            get { return CellBeamRes.Profile_Long_Dia; }
        }

        public static string Profile_Long_LHD
        {
            get { return CellBeamRes.Profile_Long_LHD; }
        }

        public static string Profile_Long_RHD
        {
            get { return CellBeamRes.Profile_Long_RHD; }
        }

        public static string Profile_Long_w
        {
            get { return CellBeamRes.Profile_Long_w; }
        }

        public static string Profile_Long_ft
        {
            get { return CellBeamRes.Profile_Long_ft; }
        }

        public static string Profile_Long_tw
        {
            get { return CellBeamRes.Profile_Long_tw; }
        }

        public static string Profile_Long_r
        {
            get { return CellBeamRes.Profile_Long_r; }
        }

        public static string Profile_Long_d
        {
            get { return CellBeamRes.Profile_Long_d; }
        }

        public static string Profile_Long_sg
        {
            get { return CellBeamRes.Profile_Long_sg; }
        }

        public static string Profile_Long_sp
        {
            get { return CellBeamRes.Profile_Long_sp; }
        }

        /// <summary>
        /// The Short set uses the same eleven suffixes as the Long set, each from its own key.
        /// </summary>
        public static string Profile_Short_No
        {
            get { return CellBeamRes.Profile_Short_No; }
        }

        public static string Profile_Short_Dia
        {
            get { return CellBeamRes.Profile_Short_Dia; }
        }

        public static string Profile_Short_LHD
        {
            get { return CellBeamRes.Profile_Short_LHD; }
        }

        public static string Profile_Short_RHD
        {
            get { return CellBeamRes.Profile_Short_RHD; }
        }

        public static string Profile_Short_w
        {
            get { return CellBeamRes.Profile_Short_w; }
        }

        /// <summary>
        /// Each Long/Short pair here, such as Profile_Long_ft and Profile_Short_ft, is two
        /// independent entries. Rewording one leaves the other with the old wording.
        /// </summary>
        public static string Profile_Short_ft
        {
            get { return CellBeamRes.Profile_Short_ft; }
        }

        public static string Profile_Short_tw
        {
            get { return CellBeamRes.Profile_Short_tw; }
        }

        public static string Profile_Short_r
        {
            get { return CellBeamRes.Profile_Short_r; }
        }

        public static string Profile_Short_d
        {
            get { return CellBeamRes.Profile_Short_d; }
        }

        public static string Profile_Short_sg
        {
            get { return CellBeamRes.Profile_Short_sg; }
        }

        public static string Profile_Short_sp
        {
            get { return CellBeamRes.Profile_Short_sp; }
        }

        /// <summary>
        /// Three column headers for the tapered-profile auto selector: Section, SpacingOverDia and
        /// MaxDepth. Each ends in _Col in both property and key.
        /// </summary>
        public static string TaperedProfile_AutoSelector_Section_Col
        {
            get { return CellBeamRes.TaperedProfile_AutoSelector_Section_Col; }
        }

        public static string TaperedProfile_AutoSelector_SpacingOverDia_Col
        {
            get { return CellBeamRes.TaperedProfile_AutoSelector_SpacingOverDia_Col; }
        }

        public static string TaperedProfile_AutoSelector_MaxDepth_Col
        {
            get { return CellBeamRes.TaperedProfile_AutoSelector_MaxDepth_Col; }
        }
        /// <summary>
        /// Separate entry from Recent_File_Key in the Program region. The two are not linked here,
        /// and changing one does not change the other.
        /// </summary>
        public static string Cell_Beam_Recent_File_Key
        {
            get { return CellBeamRes.Cell_Beam_Recent_File_Key; }
        }
        /// <summary>
        /// Returns the name of a key, not a count. The count text is kept in other entries such as
        /// Recent_Number_Value.
        /// </summary>
        public static string Cell_Beam_Number_Files_Key
        {
            get { return CellBeamRes.Cell_Beam_Number_Files_Key; }
        }
        #endregion
        #region Cell_Lorvara_AnalysisSetting_ProjectGeneral
        /// <summary>
        /// Eight project-level help keys, including DesignCode, which has no counterpart in the
        /// beam-level BeamGeneralInfoGrid set. The project set spells out Engineer, CompanyName and
        /// ClientName where the beam set uses Engin, Company and Client.
        /// </summary>
        public static string ProjectGeneralInfoGrid_Name_HelpMsg
        {
            get { return CellBeamRes.ProjectGeneralInfoGrid_Name_HelpMsg; }
        }
        public static string ProjectGeneralInfoGrid_Reference_HelpMsg
        {
            get { return CellBeamRes.ProjectGeneralInfoGrid_Reference_HelpMsg; }
        }
        public static string ProjectGeneralInfoGrid_JobNo_HelpMsg
        {
            get { return CellBeamRes.ProjectGeneralInfoGrid_JobNo_HelpMsg; }
        }
        public static string ProjectGeneralInfoGrid_Engineer_HelpMsg
        {
            get { return CellBeamRes.ProjectGeneralInfoGrid_Engineer_HelpMsg; }
        }
        public static string ProjectGeneralInfoGrid_CompanyName_HelpMsg
        {
            get { return CellBeamRes.ProjectGeneralInfoGrid_CompanyName_HelpMsg; }
        }
        public static string ProjectGeneralInfoGrid_ClientName_HelpMsg
        {
            get { return CellBeamRes.ProjectGeneralInfoGrid_ClientName_HelpMsg; }
        }
        public static string ProjectGeneralInfoGrid_DesignCode_HelpMsg
        {
            get { return CellBeamRes.ProjectGeneralInfoGrid_DesignCode_HelpMsg; }
        }
        public static string ProjectGeneralInfoGrid_Note_HelpMsg
        {
            get { return CellBeamRes.ProjectGeneralInfoGrid_Note_HelpMsg; }
        }
        #endregion
        #region Cell_Lorvara_AnalysisSetting_Restraint
        /// <summary>
        /// Two grid-level help keys, one for the distance grid and one for the factor grid. The
        /// column keys below carry No, Top, Btm and Axial for both grids, and Tor for the distance
        /// grid alone.
        /// </summary>
        public static string Restraint_DistanceGrid_HelpMsg
        {
            get { return CellBeamRes.Restraint_DistanceGrid_HelpMsg; }
        }
        public static string Restraint_FactorGrid_HelpMsg
        {
            get { return CellBeamRes.Restraint_FactorGrid_HelpMsg; }
        }
        public static string Restraint_DistanceGrid_No_HelpMsg
        {
            get { return CellBeamRes.Restraint_DistanceGrid_No_HelpMsg; }
        }
        public static string Restraint_DistanceGrid_Top_HelpMsg
        {
            get { return CellBeamRes.Restraint_DistanceGrid_Top_HelpMsg; }
        }
        public static string Restraint_DistanceGrid_Btm_HelpMsg
        {
            get { return CellBeamRes.Restraint_DistanceGrid_Btm_HelpMsg; }
        }
        public static string Restraint_DistanceGrid_Axial_HelpMsg
        {
            get { return CellBeamRes.Restraint_DistanceGrid_Axial_HelpMsg; }
        }
        public static string Restraint_DistanceGrid_Tor_HelpMsg
        {
            get { return CellBeamRes.Restraint_DistanceGrid_Tor_HelpMsg; }
        }
        public static string Restraint_FactorGrid_No_HelpMsg
        {
            get { return CellBeamRes.Restraint_FactorGrid_No_HelpMsg; }
        }
        public static string Restraint_FactorGrid_Top_HelpMsg
        {
            get { return CellBeamRes.Restraint_FactorGrid_Top_HelpMsg; }
        }
        public static string Restraint_FactorGrid_Btm_HelpMsg
        {
            get { return CellBeamRes.Restraint_FactorGrid_Btm_HelpMsg; }
        }
        public static string Restraint_FactorGrid_Axial_HelpMsg
        {
            get { return CellBeamRes.Restraint_FactorGrid_Axial_HelpMsg; }
        }
        /// <summary>
        /// Type, Df and No help keys exist for each of Top, Bot, Axial and Tor, twelve in all.
        /// These use Bot, while the DistanceGrid and FactorGrid keys above use Btm.
        /// </summary>
        public static string Restraint_TopType_HelpMsg
        {
            get { return CellBeamRes.Restraint_TopType_HelpMsg; }
        }
        public static string Restraint_TopDf_HelpMsg
        {
            get { return CellBeamRes.Restraint_TopDf_HelpMsg; }
        }
        public static string Restraint_BotType_HelpMsg
        {
            get { return CellBeamRes.Restraint_BotType_HelpMsg; }
        }
        public static string Restraint_BotDf_HelpMsg
        {
            get { return CellBeamRes.Restraint_BotDf_HelpMsg; }
        }
        public static string Restraint_AxialType_HelpMsg
        {
            get { return CellBeamRes.Restraint_AxialType_HelpMsg; }
        }
        public static string Restraint_AxialDf_HelpMsg
        {
            get { return CellBeamRes.Restraint_AxialDf_HelpMsg; }
        }
        public static string Restraint_TorType_HelpMsg
        {
            get { return CellBeamRes.Restraint_TorType_HelpMsg; }
        }
        public static string Restraint_TorDf_HelpMsg
        {
            get { return CellBeamRes.Restraint_TorDf_HelpMsg; }
        }
        public static string Restraint_TopNo_HelpMsg
        {
            get { return CellBeamRes.Restraint_TopNo_HelpMsg; }
        }
        public static string Restraint_BotNo_HelpMsg
        {
            get { return CellBeamRes.Restraint_BotNo_HelpMsg; }
        }
        public static string Restraint_AxialNo_HelpMsg
        {
            get { return CellBeamRes.Restraint_AxialNo_HelpMsg; }
        }
        public static string Restraint_TorNo_HelpMsg
        {
            get { return CellBeamRes.Restraint_TorNo_HelpMsg; }
        }
        /// <summary>
        /// The tooltips use the plural Restraints_ prefix and Btm for the bottom, and Option where
        /// the help keys use Type. A search on Restraint_ or on Type misses these twelve tips.
        /// </summary>
        public static string Restraints_TopNo_Tip
        {
            get { return CellBeamRes.Restraints_TopNo_Tip; }
        }
        public static string Restraints_TopOption_Tip
        {
            get { return CellBeamRes.Restraints_TopOption_Tip; }
        }
        public static string Restraints_TopDf_Tip
        {
            get { return CellBeamRes.Restraints_TopDf_Tip; }
        }
        public static string Restraints_BtmNo_Tip
        {
            get { return CellBeamRes.Restraints_BtmNo_Tip; }
        }
        public static string Restraints_BtmOption_Tip
        {
            get { return CellBeamRes.Restraints_BtmOption_Tip; }
        }
        public static string Restraints_BtmDf_Tip
        {
            get { return CellBeamRes.Restraints_BtmDf_Tip; }
        }
        public static string Restraints_AxialNo_Tip
        {
            get { return CellBeamRes.Restraints_AxialNo_Tip; }
        }
        public static string Restraints_AxialOption_Tip
        {
            get { return CellBeamRes.Restraints_AxialOption_Tip; }
        }
        public static string Restraints_AxialDf_Tip
        {
            get { return CellBeamRes.Restraints_AxialDf_Tip; }
        }
        public static string Restraints_TorNo_Tip
        {
            get { return CellBeamRes.Restraints_TorNo_Tip; }
        }
        public static string Restraints_TorOption_Tip
        {
            get { return CellBeamRes.Restraints_TorOption_Tip; }
        }
        public static string Restraints_TorDf_Tip
        {
            get { return CellBeamRes.Restraints_TorDf_Tip; }
        }
        /// <summary>
        /// TopFlangeAutoProvision_Tip has no Btm, Axial or Tor counterpart among these keys.
        /// </summary>
        public static string Restraints_TopFlangeAutoProvision_Tip
        {
            get { return CellBeamRes.Restraints_TopFlangeAutoProvision_Tip; }
        }
        /// <summary>
        /// The name ends in a lowercase note in both property and key, so a case-sensitive search
        /// for _Note does not find it.
        /// </summary>
        public static string Restraints_Location_note
        {
            get { return CellBeamRes.Restraints_Location_note; }
        }
        /// <summary>
        /// Each restraint column has a Short and a Long entry, and the two are read independently.
        /// The spelling Aia is used in both the property and the key.
        /// </summary>
        public static string Restraints_Short_Aia
        {
            get { return CellBeamRes.Restraints_Short_Aia; }
        }
        public static string Restraints_Long_Aia
        {
            get { return CellBeamRes.Restraints_Long_Aia; }
        }
        public static string Restraints_Short_Top
        {
            get { return CellBeamRes.Restraints_Short_Top; }
        }
        public static string Restraints_Long_Top
        {
            get { return CellBeamRes.Restraints_Long_Top; }
        }
        public static string Restraints_Short_Btm
        {
            get { return CellBeamRes.Restraints_Short_Btm; }
        }
        public static string Restraints_Long_Btm
        {
            get { return CellBeamRes.Restraints_Long_Btm; }
        }
        public static string Restraints_Short_DF
        {
            get { return CellBeamRes.Restraints_Short_DF; }
        }
        public static string Restraints_Long_DF
        {
            get { return CellBeamRes.Restraints_Long_DF; }
        }
        public static string Restraints_Short_AutoS
        {
            get { return CellBeamRes.Restraints_Short_AutoS; }
        }
        public static string Restraints_Long_AutoS
        {
            get { return CellBeamRes.Restraints_Long_AutoS; }
        }
        /// <summary>
        /// There are three No pairs, Restraints_Short_No/Long_No, Location_Short_No/Long_No and
        /// Factor_Short_No/Long_No, six keys read separately. The three No texts can therefore
        /// differ from one another.
        /// </summary>
        public static string Restraints_Short_No
        {
            get { return CellBeamRes.Restraints_Short_No; }
        }
        public static string Restraints_Long_No
        {
            get { return CellBeamRes.Restraints_Long_No; }
        }
        public static string Restraints_Location_Short_No
        {
            get { return CellBeamRes.Restraints_Location_Short_No; }
        }
        public static string Restraints_Location_Long_No
        {
            get { return CellBeamRes.Restraints_Location_Long_No; }
        }
        public static string Restraints_Factor_Short_No
        {
            get { return CellBeamRes.Restraints_Factor_Short_No; }
        }
        public static string Restraints_Factor_Long_No
        {
            get { return CellBeamRes.Restraints_Factor_Long_No; }
        }
        #endregion
        #region Cell_Lorvara_AnalysisSetting_Studs
        /// <summary>
        /// Stud column texts come in Long/Short pairs of separate entries. Both members of a pair
        /// have to be edited to keep them matching.
        /// </summary>
        public static string Studs_Long_No { get { return CellBeamRes.Studs_Long_No; } }
        public static string Studs_Long_N { get { return CellBeamRes.Studs_Long_N; } }
        public static string Studs_Long_D { get { return CellBeamRes.Studs_Long_D; } }
        public static string Studs_Long_H { get { return CellBeamRes.Studs_Long_H; } }
        public static string Studs_Long_Type { get { return CellBeamRes.Studs_Long_Type; } }
        public static string Studs_Short_No { get { return CellBeamRes.Studs_Short_No; } }
        public static string Studs_Short_N { get { return CellBeamRes.Studs_Short_N; } }
        public static string Studs_Short_D { get { return CellBeamRes.Studs_Short_D; } }
        public static string Studs_Short_H { get { return CellBeamRes.Studs_Short_H; } }
        public static string Studs_Short_Type { get { return CellBeamRes.Studs_Short_Type; } }
        /// <summary>
        /// The X, L, S and T pairs are listed Short before Long, the reverse of the No, N, D, H and
        /// Type entries above. The order in this file has no effect on the values returned.
        /// </summary>
        public static string Studs_Short_X { get { return CellBeamRes.Studs_Short_X; } }
        public static string Studs_Long_X { get { return CellBeamRes.Studs_Long_X; } }
        public static string Studs_Short_L { get { return CellBeamRes.Studs_Short_L; } }
        public static string Studs_Long_L { get { return CellBeamRes.Studs_Long_L; } }
        public static string Studs_Short_S { get { return CellBeamRes.Studs_Short_S; } }
        public static string Studs_Long_S { get { return CellBeamRes.Studs_Long_S; } }
        public static string Studs_Short_T { get { return CellBeamRes.Studs_Short_T; } }
        public static string Studs_Long_T { get { return CellBeamRes.Studs_Long_T; } }
        /// <summary>
        /// Six stud tooltips use the plural Studs_ prefix. The Stud_ help keys in the arrangement
        /// region cover the same field names from separate entries.
        /// </summary>
        public static string Studs_StudsType_Tip { get { return CellBeamRes.Studs_StudsType_Tip; } }
        public static string Studs_WeldedDia_Tip { get { return CellBeamRes.Studs_WeldedDia_Tip; } }
        public static string Studs_WeldedHeight_Tip { get { return CellBeamRes.Studs_WeldedHeight_Tip; } }
        public static string Studs_WeldedTensile_Tip { get { return CellBeamRes.Studs_WeldedTensile_Tip; } }
        public static string Studs_HiltiType_Tip { get { return CellBeamRes.Studs_HiltiType_Tip; } }
        public static string Studs_HiltiHeight_Tip { get { return CellBeamRes.Studs_HiltiHeight_Tip; } }
        #endregion

        #region Cell_Lorvara_Error_ListView.cs implement
        /// <summary>
        /// Five column headers come first, then three tooltips. ErrorList_no uses a lowercase no in
        /// both property and key, unlike the No-suffixed names elsewhere in this class.
        /// </summary>
        public static string ErrorList_Type
        {
            get { return CellBeamRes.ErrorList_Type; }
        }
        public static string ErrorList_no
        {
            get { return CellBeamRes.ErrorList_no; }
        }
        public static string ErrorList_Structure
        {
            get { return CellBeamRes.ErrorList_Structure; }
        }
        public static string ErrorList_Source
        {
            get { return CellBeamRes.ErrorList_Source; }
        }
        public static string ErrorList_Description
        {
            get { return CellBeamRes.ErrorList_Description; }
        }
        /// <summary>
        /// The Errors, Warnings and Messages tips are strings. The Warning, Message and Error
        /// images are separate Bitmap keys read further down.
        /// </summary>
        public static string ErrorList_Errors_Tip
        {
            get { return CellBeamRes.ErrorList_Errors_Tip; }
        }
        public static string ErrorList_Warnings_Tip
        {
            get { return CellBeamRes.ErrorList_Warnings_Tip; }
        }
        public static string ErrorList_Messages_Tip
        {
            get { return CellBeamRes.ErrorList_Messages_Tip; }
        }
        /// <summary>
        /// The filter labels are returned as text. Code that picks a filter by comparing against
        /// this text depends on the exact stored wording.
        /// </summary>
        public static string Analysis_Status_Filter_All
        {
            get { return CellBeamRes.Analysis_Status_Filter_All; }
        }
        public static string Analysis_Status_Filter_Failed
        {
            get { return CellBeamRes.Analysis_Status_Filter_Failed; }
        }
        public static string Analysis_Status_Filter_NotAnalysed
        {
            get { return CellBeamRes.Analysis_Status_Filter_NotAnalysed; }
        }
        #endregion

        #region Cell_Lorvara_Program.cs implement
        /// <summary>
        /// This returns text used as a settings key. Any code that stores or looks up a setting
        /// under this text will address a different entry once the text changes. Values written
        /// under the old text are then not found under the new one.
        /// </summary>
        public static string SoftWare_key
        {
            get { return CellBeamRes.SoftWare_key; }
        }
        /// <summary>
        /// The value comes back as a string, not a number. Any caller that needs a count has to
        /// parse it, and the stored text must stay numeric for that to work.
        /// </summary>
        public static string Recent_Number_Value
        {
            get { return CellBeamRes.Recent_Number_Value; }
        }
        /// <summary>
        /// Settings key text, as with SoftWare_key above. Changing the stored text moves whatever
        /// is saved under it to a different entry.
        /// </summary>
        public static string Lorvara_Key
        {
            get { return CellBeamRes.Lorvara_Key; }
        }
        /// <summary>
        /// Recent_File_Key and Cell_Beam_Recent_File_Key are two separate CellBeamRes entries.
        /// Editing one leaves the other as it was, so code using one key will not see values stored
        /// under the other.
        /// </summary>
        public static string Recent_File_Key
        {
            get { return CellBeamRes.Recent_File_Key; }
        }
        /// <summary>
        /// Recent_Menu_List is read as one string, and nothing here splits it into items or caps
        /// how many it holds.
        /// </summary>
        public static string Recent_Menu_List
        {
            get { return CellBeamRes.Recent_Menu_List; }
        }
        #endregion
        #region Cell_Lorvara_Options.cs implement
        public static string Options_CheckForUpdate_Tip
        {
            get { return CellBeamRes.Options_CheckForUpdate_Tip; }
        }
        public static string Options_ClearRecentFileList_Tip
        {
            get { return CellBeamRes.Options_ClearRecentFileList_Tip; }
        }
        public static string Options_LatestVersionURL_Tip
        {
            get { return CellBeamRes.Options_LatestVersionURL_Tip; }
        }
        /// <summary>
        /// The four update-frequency tips, NeverUpdate, OnceAWeek, OnceADay and OnceAMonth, are
        /// separate keys. Nothing here maps them to an interval or a number of days.
        /// </summary>
        public static string Options_NeverUpdate_Tip
        {
            get { return CellBeamRes.Options_NeverUpdate_Tip; }
        }
        public static string Options_OnceAWeek_Tip
        {
            get { return CellBeamRes.Options_OnceAWeek_Tip; }
        }
        public static string Options_OnceADay_Tip
        {
            get { return CellBeamRes.Options_OnceADay_Tip; }
        }
        public static string Options_OnceAMonth_Tip
        {
            get { return CellBeamRes.Options_OnceAMonth_Tip; }
        }
        /// <summary>
        /// Option_No_Update_Message uses the singular Option_ prefix and is a message, not a tip.
        /// Options_Browse_Description below is also not a tip, so a search on _Tip misses both.
        /// </summary>
        public static string Option_No_Update_Message
        {
            get { return CellBeamRes.Option_No_Update_Message; }
        }
        public static string Options_UpdateURL_Tip
        {
            get { return CellBeamRes.Options_UpdateURL_Tip; }
        }
        public static string Options_Browse_Description
        {
            get { return CellBeamRes.Options_Browse_Description; }
        }
        public static string Options_Browse_Tip
        {
            get { return CellBeamRes.Options_Browse_Tip; }
        }
        /// <summary>
        /// SaveEvery, SaveTime and NeverSave are three separate tip keys for the save settings. No
        /// interval value is read or parsed in this class.
        /// </summary>
        public static string Options_SaveEvery_Tip
        {
            get { return CellBeamRes.Options_SaveEvery_Tip; }
        }
        public static string Options_SaveTime_Tip
        {
            get { return CellBeamRes.Options_SaveTime_Tip; }
        }
        public static string Options_NeverSave_Tip
        {
            get { return CellBeamRes.Options_NeverSave_Tip; }
        }
        /// <summary>
        /// The Options_Project tips cover fields that the project dialog and grids also label, but
        /// they read their own keys. Wording on the options page is therefore edited apart from the
        /// dialog labels and help messages.
        /// </summary>
        public static string Options_ProjectName_Tip
        {
            get { return CellBeamRes.Options_ProjectName_Tip; }
        }
        public static string Options_ProjectRef_Tip
        {
            get { return CellBeamRes.Options_ProjectRef_Tip; }
        }
        public static string Options_ProjectJobNo_Tip
        {
            get { return CellBeamRes.Options_ProjectJobNo_Tip; }
        }
        public static string Options_ProjectEngineers_Tip
        {
            get { return CellBeamRes.Options_ProjectEngineers_Tip; }
        }
        public static string Options_ProjectCompanyName_Tip
        {
            get { return CellBeamRes.Options_ProjectCompanyName_Tip; }
        }
        public static string Options_ProjectClientName_Tip
        {
            get { return CellBeamRes.Options_ProjectClientName_Tip; }
        }
        public static string Options_ProjectCode_Tip
        {
            get { return CellBeamRes.Options_ProjectCode_Tip; }
        }
        public static string Options_ProjectLocation_Tip
        {
            get { return CellBeamRes.Options_ProjectLocation_Tip; }
        }
        public static string Options_DefaultStructureName_Tip
        {
            get { return CellBeamRes.Options_DefaultStructureName_Tip; }
        }
        /// <summary>
        /// The property is spelled Rstore, but the key it reads is
        /// Options_RestoreDefaultLayout_Tip. Search by the key spelling when tracing the text.
        /// </summary>
        public static string Options_RstoreDefaultLayout_Tip
        {
            get { return CellBeamRes.Options_RestoreDefaultLayout_Tip; }
        }
        #endregion


        #region Cell_Lorvara_tools_contextMenu.cs implement
        /// <summary>
        /// These four are caption strings. They are distinct from the Warning, Message and Error
        /// Bitmaps further down, which share no resource with them.
        /// </summary>
        public static string MessageBox_ERROR
        {
            get { return CellBeamRes.MessageBox_ERROR; }
        }
        public static string MessageBox_INFO
        {
            get { return CellBeamRes.MessageBox_INFO; }
        }
        public static string MessageBox_QUESTION
        {
            get { return CellBeamRes.MessageBox_QUESTION; }
        }
        public static string MessageBox_WARNING
        {
            get { return CellBeamRes.MessageBox_WARNING; }
        }
        #endregion
        #region Cell_Unpropped_Propped_ENUM
        /// <summary>
        /// Unpropped and Propped come from CellBeamRes. Their text can change with the resource
        /// table, unlike the Filled/Unfilled literals further down.
        /// </summary>
        public static string Unpropped_String
        {
            get { return CellBeamRes.Unpropped_String; }
        }
        public static string Propped_String
        {
            get { return CellBeamRes.Propped_String; }
        }
        #endregion
        #region implement Cell_Lorvara_ResPons_On_Off_Yes_No enum
        /// <summary>
        /// On, Off, No and Yes come from CellBeamRes on every read. Code comparing against them
        /// gets whatever text the table currently holds.
        /// </summary>
        public static string On_String
        {
            get { return CellBeamRes.On_String; }
        }
        public static string Off_String
        {
            get { return CellBeamRes.Off_String; }
        }
        public static string No_String
        {
            get { return CellBeamRes.No_String; }
        }
        public static string Yes_String
        {
            get { return CellBeamRes.Yes_String; }
        }
        /// <summary>
        /// Filled and Unfilled are literals in this class, not CellBeamRes entries, unlike the On,
        /// Off, Yes and No strings above and the Propped strings before them. Editing CellBeamRes
        /// leaves them unchanged. The property is spelled UnFilled_String, while its text is
        /// "Unfilled" with a lowercase f.
        /// </summary>
        public static string Filled_String
        {
            get { return "Filled"; }
        }
        public static string UnFilled_String
        {
            get { return "Unfilled"; }
        }
        #endregion
        #region implement Cell_Lorvara_AnalysisSetting_GeneralArrangement??
        /// <summary>
        /// These four are public static fields holding literals, not getters over CellBeamRes. They
        /// are writable, so an assignment anywhere in the program changes the value every later
        /// reader sees. Editing the resource table never changes them.
        /// </summary>
        public static string str_Uniform = "Uniform";
        /// <summary>
        /// These are fields, not constants, so a switch statement cannot use them as case labels.
        /// Comparisons against them have to be written as ordinary equality tests, and those tests
        /// see any value assigned at run time.
        /// </summary>
        public static string str_Normal = "Normal";
        public static string str_Drifted = "Drifted";
        /// <summary>
        /// Exceptional exists here as a literal, while both snow labels on the virtual members
        /// return "Snow". The two sets are not linked, so changing one leaves the other as it was.
        /// </summary>
        public static string str_Exceptional = "Exceptional";
        #endregion

        #region Cell_Lorvara_Report.cs implement
        /// <summary>
        /// Returned exactly as stored. No folder, extension or other path part is added in this
        /// class.
        /// </summary>
        public static string RecoveryFileName
        {
            get { return CellBeamRes.RecoveryFileName; }
        }

        /// <summary>
        /// FullOutput, InputDataOnly and SummaryOutput are returned as text. No enum or index
        /// accompanies them in this class, so any mapping to a report mode happens in the caller.
        /// </summary>
        public static string Report_Option_FullOutput
        {
            get { return CellBeamRes.Report_Option_FullOutput; }
        }
        public static string Report_Option_InputDataOnly
        {
            get { return CellBeamRes.Report_Option_InputDataOnly; }
        }
        public static string Report_Option_SummaryOutput
        {
            get { return CellBeamRes.Report_Option_SummaryOutput; }
        }
        #endregion
        #region Cellbeam software
        public static string Concrete_Slab_Details_String
        {
            get { return CellBeamRes.Concrete_Slab_Details_String; }
        }
        /// <summary>
        /// BeamUnitGroupTitle and CellularBeamGroupTitle are separate title keys, and neither is
        /// built from the other.
        /// </summary>
        public static string BeamUnitGroupTitle
        {
            get { return CellBeamRes.BeamUnitGroupTitle; }
        }
        /// <summary>
        /// The Default_* texts are returned exactly as stored, with nothing trimmed or substituted
        /// in this class.
        /// </summary>
        public static string Default_Client_Name
        {
            get { return CellBeamRes.Default_Client_Name; }
        }
        public static string Default_Company_Name
        {
            get { return CellBeamRes.Default_Company_Name; }
        }
        public static string Default_Description_Text
        {
            get { return CellBeamRes.Default_Description_Text; }
        }
        public static string Default_Eng_Text
        {
            get { return CellBeamRes.Default_Eng_Text; }
        }
        public static string Default_Job_Text
        {
            get { return CellBeamRes.Default_Job_Text; }
        }
        public static string Default_Project_Name
        {
            get { return CellBeamRes.Default_Project_Name; }
        }
        public static string Default_Reference_Text
        {
            get { return CellBeamRes.Default_Reference_Text; }
        }
        /// <summary>
        /// Disclaimer_Show_Msg_key is the key text and Disclaimer_Show_Msg_Value below is the value
        /// text. Both are separate entries and are edited separately.
        /// </summary>
        public static string Disclaimer_Show_Msg_key
        {
            get { return CellBeamRes.Disclaimer_Show_Msg_key; }
        }
        /// <summary>
        /// Returned as text, not as a bool. A caller that compares or parses it depends on the
        /// exact text stored in the resource table.
        /// </summary>
        public static string Disclaimer_Show_Msg_Value
        {
            get { return CellBeamRes.Disclaimer_Show_Msg_Value; }
        }
        /// <summary>
        /// ModelName, ModelRootNodeName and ModelGroupName are three separate keys, so the root
        /// node and group captions can differ from the model name.
        /// </summary>
        public static string ModelName
        {
            get { return CellBeamRes.ModelName; }
        }
        public static string ModelRootNodeName
        {
            get { return CellBeamRes.ModelRootNodeName; }
        }
        public static string ModelGroupName
        {
            get { return CellBeamRes.ModelGroupName; }
        }
        /// <summary>
        /// There are seven context-menu captions. The add entries name Group and Beam, while the
        /// remove, duplicate and rename entries name BayUnit or Group, and each reads its own key.
        /// </summary>
        public static string ModelContextMenuAddNewGroup
        {
            get { return CellBeamRes.ModelContextMenuAddNewGroup; }
        }
        public static string ModelContextMenuAddNewBeam
        {
            get { return CellBeamRes.ModelContextMenuAddNewBeam; }
        }
        public static string ModelContextMenuRemoveBayUnit
        {
            get { return CellBeamRes.ModelContextMenuRemoveBayUnit; }
        }
        public static string ModelContextMenuRemoveGroup
        {
            get { return CellBeamRes.ModelContextMenuRemoveGroup; }
        }
        public static string ModelContextMenuDuplicateBayUnit
        {
            get { return CellBeamRes.ModelContextMenuDuplicateBayUnit; }
        }
        public static string ModelContextMenuRenameBayUnit
        {
            get { return CellBeamRes.ModelContextMenuRenameBayUnit; }
        }
        public static string ModelContextMenuRenameGroup
        {
            get { return CellBeamRes.ModelContextMenuRenameGroup; }
        }
        /// <summary>
        /// These two are the only Icon members; every other image member is a Bitmap. They cannot
        /// go where a Bitmap is expected without a conversion.
        /// </summary>
        public static Icon CellbeamSoftware { get { return CellBeamRes.CellbeamSoftware; } }
        /// <summary>
        /// Like the Bitmaps, the Icon is handed back without being cached, copied or disposed here.
        /// Ownership and lifetime of the object follow whatever CellBeamRes returns.
        /// </summary>
        public static Icon CellbeamFiles { get { return CellBeamRes.CellbeamFiles; } }
        #endregion
        #region cell_lorvara_wait_image

        /// <summary>
        /// Three separate welcome images are exposed by name. No indexed accessor exists, so code
        /// that cycles through them has to list each property.
        /// </summary>
        public static Bitmap Welcome1_to_Cellbeam_9_0
        {
            get { return CellBeamRes.Welcome1_to_Cellbeam_9_0; }
        }
        public static Bitmap Welcome2_to_Cellbeam_9_0
        {
            get { return CellBeamRes.Welcome2_to_Cellbeam_9_0; }
        }
        public static Bitmap Welcome3_to_Cellbeam_9_0
        {
            get { return CellBeamRes.Welcome3_to_Cellbeam_9_0; }
        }
        /// <summary>
        /// CellVib and Calc read the lowercase keys cellVib and calc.
        /// </summary>
        public static Bitmap CellVib
        {
            get { return CellBeamRes.cellVib; }
        }
        public static Bitmap Calc
        {
            get { return CellBeamRes.calc; }
        }

        #endregion
        #region Cell_Lorvara_CreateNewProject_Dialog.cs implement
        /// <summary>
        /// OpenProjectx48 reads Open_icon48. It is a different entry from OpenProject in the
        /// ToolStripbar region, which reads openProject.
        /// </summary>
        public static Bitmap OpenProjectx48
        {
            get { return CellBeamRes.Open_icon48; }
        }
        /// <summary>
        /// NewProjectx48 reads New_icon48. It is a different entry from NewProject in the
        /// Save_Project region, which reads newProjectx16.
        /// </summary>
        public static Bitmap NewProjectx48
        {
            get { return CellBeamRes.New_icon48; }
        }
        /// <summary>
        /// Reads New2_icon48, a third new-project image separate from both NewProjectx48 and
        /// NewProject.
        /// </summary>
        public static Bitmap New2Projectx48
        {
            get { return CellBeamRes.New2_icon48; }
        }
        #endregion
        #region Cell_Lorvara_AnalysisSetting_BeamUnit
        /// <summary>
        /// LinkOn reads link_add_icon and LinkOff reads link_delete_icon. The On/Off names map onto
        /// add/delete in the keys, so search by the key names.
        /// </summary>
        public static Bitmap LinkOn
        {
            get { return CellBeamRes.link_add_icon; }
        }
        public static Bitmap LinkOff
        {
            get { return CellBeamRes.link_delete_icon; }
        }
        /// <summary>
        /// Reads loadCombinationx16. The size in the key is dropped from the property name.
        /// </summary>
        public static Bitmap LoadCombination
        {
            get { return CellBeamRes.loadCombinationx16; }
        }
        /// <summary>
        /// The property keeps the capitalisation AnalySeselected, while the key is analyseSelected.
        /// </summary>
        public static Bitmap AnalySeselected
        {
            get { return CellBeamRes.analyseSelected; }
        }
        /// <summary>
        /// GeneralArrangement, Video and ClearResults read keys that differ from the property only
        /// by a lowercase first letter. Most Bitmap getters in this class follow that pattern.
        /// </summary>
        public static Bitmap GeneralArrangement
        {
            get { return CellBeamRes.generalArrangement; }
        }
        public static Bitmap Video
        {
            get { return CellBeamRes.video; }
        }

        public static Bitmap ClearResults
        {
            get { return CellBeamRes.clearResults; }
        }
        #endregion
        #region Cell_Lorvara_DirectLoading
        /// <summary>
        /// DirectLoading here is an image. The DirectLoading_ strings above are separate keys that
        /// share only the prefix.
        /// </summary>
        public static Bitmap DirectLoading
        {
            get { return CellBeamRes.directLoading; }
        }

        #endregion
        #region Cell_Lorvara_Floor_Loading
        /// <summary>
        /// FloorLoading reads floorLoading. The FloorLoadingGrid_ help strings are separate keys
        /// and share no resource with this image.
        /// </summary>
        public static Bitmap FloorLoading
        {
            get { return CellBeamRes.floorLoading; }
        }

        #endregion
        #region Cell_Lorvara_Outputs_GroupBox

        /// <summary>
        /// The ProjectInfo image key starts with project, while the Poject_Info_Grid_Default_Value
        /// string key starts with Poject, so one search does not find both.
        /// </summary>
        public static Bitmap ProjectInfo
        {
            get { return CellBeamRes.projectInfo; }
        }
        #endregion

        #region Cell_Lorvara_tools_contexMenu_BeamGroup
        /// <summary>
        /// There are seven beam-type images. DoubleTaper is the only one of them whose key differs
        /// from the property in more than the first letter.
        /// </summary>
        public static Bitmap CurvedBeam
        {
            get { return CellBeamRes.curvedBeam; }
        }
        public static Bitmap Standard
        {
            get { return CellBeamRes.standard; }
        }
        public static Bitmap MonoPitch
        {
            get { return CellBeamRes.monoPitch; }
        }
        public static Bitmap Noncomposite
        {
            // Noncomposite and Composite are two separate image keys, and nothing here derives one
            // from the other.
            get { return CellBeamRes.noncomposite; }
        }
        public static Bitmap Rafter
        {
            get { return CellBeamRes.rafter; }
        }
        /// <summary>
        /// Reads Doubletaper, with a capital D and a lowercase t, unlike the property name.
        /// </summary>
        public static Bitmap DoubleTaper
        {
            get { return CellBeamRes.Doubletaper; }
        }
        public static Bitmap Composite
        {
            get { return CellBeamRes.composite; }
        }
        #endregion
        #region Cell_Lorvara_tools_contextMenu.cs implement
        /// <summary>
        /// Reads newGroupx16. The size appears only in the key.
        /// </summary>
        public static Bitmap NewGroup
        {
            get { return CellBeamRes.newGroupx16; }
        }
        /// <summary>
        /// RemoveItem, Slab and Tapered follow the lowercase-first-letter key pattern. Tapered
        /// reads a different entry from the DoubleTaper image.
        /// </summary>
        public static Bitmap RemoveItem
        {
            get { return CellBeamRes.removeItem; }
        }
        public static Bitmap Slab
        {
            get { return CellBeamRes.slab; }
        }
        public static Bitmap Tapered
        {
            get { return CellBeamRes.tapered; }
        }

        #endregion


        #region Cell_Lorvara_AnalysisSetting_Profile
        /// <summary>
        /// Warning and Message are Bitmaps, separate from the ErrorList tip strings and the
        /// MessageBox caption strings.
        /// </summary>
        public static Bitmap Warning
        {
            get { return CellBeamRes.warning; }
        }
        public static Bitmap Message
        {
            get { return CellBeamRes.message; }
        }
        /// <summary>
        /// The Profile image reads profile. It shares only the word with the Profile_ strings and
        /// the profile_Cells_Grid_ headers.
        /// </summary>
        public static Bitmap Profile
        {
            get { return CellBeamRes.profile; }
        }
        #endregion
        #region Cell_Lorvara_AnalysisSetting_Restraint
        /// <summary>
        /// Restraint reads restraint. It is unrelated to the Restraint_ help strings and the
        /// Restraints_ tips.
        /// </summary>
        public static Bitmap Restraint
        {
            get { return CellBeamRes.restraint; }
        }

        #endregion

        #region Cell_Lorvara_AnalysisSetting_Stud
        /// <summary>
        /// Studs reads studs, an image key, not one of the Stud_ or Studs_ string keys.
        /// </summary>
        public static Bitmap Studs
        {
            get { return CellBeamRes.studs; }
        }

        #endregion

        #region Cell_Lorvara_Save_Project.cs
        /// <summary>
        /// SaveProject, Office2007Glow and reports_16x16 follow the lowercase key pattern.
        /// reports_16x16 keeps the lowercase r and the size in both property and key.
        /// </summary>
        public static Bitmap SaveProject
        {
            get { return CellBeamRes.saveProject; }
        }
        public static Bitmap Office2007Glow
        {
            get { return CellBeamRes.office2007Glow; }
        }
        public static Bitmap reports_16x16
        {
            get { return CellBeamRes.reports_16x16; }
        }
        /// <summary>
        /// Reads newProjectx16. It is not the same image as NewProjectx48, which reads New_icon48.
        /// </summary>
        public static Bitmap NewProject
        {
            get { return CellBeamRes.newProjectx16; }
        }
        /// <summary>
        /// Reads newBayUnitx16. The size appears only in the key.
        /// </summary>
        public static Bitmap NewBayUnit
        {
            get { return CellBeamRes.newBayUnitx16; }
        }
        /// <summary>
        /// Reads copyBayUnitx16. The size appears only in the key.
        /// </summary>
        public static Bitmap CopyBayUnit
        {
            get { return CellBeamRes.copyBayUnitx16; }
        }
        /// <summary>
        /// Reads errorx48, so the size appears only in the key. This Bitmap is unrelated to the
        /// MessageBox_ERROR string.
        /// </summary>
        public static Bitmap Error
        {
            get { return CellBeamRes.errorx48; }
        }
        /// <summary>
        /// Failed and Passed are image entries, not the Analysis_Status_Filter_Failed text. Each is
        /// edited separately.
        /// </summary>
        public static Bitmap Failed
        {
            get { return CellBeamRes.failed; }
        }
        public static Bitmap Passed
        {
            get { return CellBeamRes.passed; }
        }
        #endregion
        #region Cell_Lorvara_AnalysisSetting_CellArrangment
        /// <summary>
        /// Reads endForces. The "AndMoment" part exists only in the property name.
        /// </summary>
        public static Bitmap EndForcesAndMoment
        {
            get { return CellBeamRes.endForces; }
        }
        /// <summary>
        /// FENVAVIADepthX is read from a key with the identical name, with no change of case.
        /// </summary>
        public static Bitmap FENVAVIADepthX
        {
            get { return CellBeamRes.FENVAVIADepthX; }
        }
        #endregion

        #region Cell_Lorvara_RanAnalysis.cs implement Image

        public static Bitmap Modified
        {
            get { return CellBeamRes.modified; }
        }
        #endregion

        #region Cell_Lorvara_Crete_New_Project.cs
        /// <summary>
        /// Splash2 reads splash2. This class has no Splash or Splash1 getter, so the 2 is part of
        /// the key name, not an index.
        /// </summary>
        public static Bitmap Splash2
        {
            get { return CellBeamRes.splash2; }
        }
        /// <summary>
        /// The five startpage_RenleTroLog images are separate entries exposed under the same names
        /// as their keys.
        /// </summary>
        public static Bitmap startpage_RenleTroLog
        {
            get { return CellBeamRes.startpage_RenleTroLog; }
        }
        public static Bitmap startpage_RenleTroLog2
        {
            get { return CellBeamRes.startpage_RenleTroLog2; }
        }
        public static Bitmap startpage_RenleTroLog3
        {
            get { return CellBeamRes.startpage_RenleTroLog3; }
        }
        public static Bitmap startpage_RenleTroLog4
        {
            get { return CellBeamRes.startpage_RenleTroLog4; }
        }
        public static Bitmap startpage_RenleTroLog5
        {
            get { return CellBeamRes.startpage_RenleTroLog5; }
        }

        #endregion

        #region Cell_Lorvara_ToolStripbar.cs

        /// <summary>
        /// Reads solveAll16x16 with no underscore before the size. SolveSelected_16x16 below reads
        /// solveSelected_16x16 with one, so the two keys do not follow one pattern.
        /// </summary>
        public static Bitmap SolveAll_16x16
        {
            get { return CellBeamRes.solveAll16x16; }
        }
        public static Bitmap   SolveSelected_16x16
        {
            get { return CellBeamRes.solveSelected_16x16; }
        }
        /// <summary>
        /// Contract_16x16, Export_16 and Import_16 carry their sizes after an underscore. Export_16
        /// and Import_16 name a single dimension, as their keys do.
        /// </summary>
        public static Bitmap   Contract_16x16
        {
            get { return CellBeamRes.contract_16x16; }
        }

        public static Bitmap   Export_16
        {
            get { return CellBeamRes.export_16; }
        }
        public static Bitmap   Import_16
        {
            get { return CellBeamRes.import_16; }
        }

        /// <summary>
        /// ImportRevit and ExportRevit are image keys. The Import_Successful_Status and
        /// Import_Failed_Status strings are unrelated entries.
        /// </summary>
        public static Bitmap   ImportRevit
        {
            get { return CellBeamRes.importRevit; }
        }
        public static Bitmap   ExportRevit
        {
            get { return CellBeamRes.exportRevit; }
        }

        /// <summary>
        /// CloseProject_16x16 carries its size in both names, while OpenProject below reads
        /// openProject with no size at all.
        /// </summary>
        public static Bitmap CloseProject_16x16
        {
            get { return CellBeamRes.closeProject_16x16; }
        }
        public static Bitmap OpenProject
        {
            get { return CellBeamRes.openProject; }
        }
        /// <summary>
        /// FolderClose reads folderClosex16. FolderWithFiles below reads folderWithFilex16, with
        /// File in the singular.
        /// </summary>
        public static Bitmap FolderClose
        {
            get { return CellBeamRes.folderClosex16; }
        }
        public static Bitmap FolderWithFiles
        {
            get { return CellBeamRes.folderWithFilex16; }
        }
        public static Bitmap Misc
        {
            get { return CellBeamRes.misc; }
        }
        #endregion
        #region Cell_Lorvara_toolstrip_File_Menu_Cell_Lorvara_Exit.cs
        /// <summary>
        /// Stop_Normal_Red_16x16 reads stop_Normal_Red_16x16, and only the first letter changes.
        /// </summary>
        public static Bitmap Stop_Normal_Red_16x16
        {
            get { return CellBeamRes.stop_Normal_Red_16x16; }
        }
        #endregion
        #region Cell_Lorvara_toolstrip_Help_Menu.cs
        /// <summary>
        /// Reads help_16x16. The size appears only in the key.
        /// </summary>
        public static Bitmap Help
        {
            get { return CellBeamRes.help_16x16; }
        }

        /// <summary>
        /// Reads folderOptions_24x24, a 24-pixel entry, unlike most of the 16-pixel images around
        /// it.
        /// </summary>
        public static Bitmap FolderOptions
        {
            get { return CellBeamRes.folderOptions_24x24; }
        }
        /// <summary>
        /// Reads emailSend_16x16. The size appears only in the key.
        /// </summary>
        public static Bitmap EmailSend
        {
            get { return CellBeamRes.emailSend_16x16; }
        }
        /// <summary>
        /// ProjectTree reads projectTree and carries no size in either name, unlike the help-menu
        /// images around it.
        /// </summary>
        public static Bitmap ProjectTree
        {
            get { return CellBeamRes.projectTree; }
        }
        /// <summary>
        /// This property keeps the 24x24 size in its name, and its key carries it as well.
        /// </summary>
        public static Bitmap Network_Update_24x24
        {
            get { return CellBeamRes.network_Update_24x24; }
        }
        /// <summary>
        /// The property name carries _16x16, but the key it reads, autoOption, carries no size. The
        /// name alone does not prove the image's dimensions.
        /// </summary>
        public static Bitmap autooption_16x16
        {
            get { return CellBeamRes.autoOption; }
        }
        #endregion
        #region implement Cell_Lorvara_AnalysisSetting_CellularBeam.cs
        /// <summary>
        /// Excel_icon keeps a capital E in both property and key, unlike the infill images below,
        /// whose keys start in lowercase.
        /// </summary>
        public static Bitmap Excel_icon
        {
            get { return CellBeamRes.Excel_icon; }
        }
        /// <summary>
        /// There are seven infill images: None, Full, HalfBot, HalfLeft, HalfRight, HalfTop and
        /// Ring. Each is its own key, and no half variant is made here by rotating or mirroring
        /// another image.
        /// </summary>
        public static Bitmap NoneInfil
        {
            get { return CellBeamRes.noneInfil; }
        }
        public static Bitmap FullInfil
        {
            get { return CellBeamRes.fullInfil; }
        }
        public static Bitmap HalfBotInfil
        {
            get { return CellBeamRes.halfBotInfil; }
        }
        public static Bitmap HalfLeftInfil
        {
            get { return CellBeamRes.halfLeftInfil; }
        }
        public static Bitmap HalfRightInfil
        {
            get { return CellBeamRes.halfRightInfil; }
        }
        public static Bitmap HalfTopInfil
        {
            get { return CellBeamRes.halfTopInfil; }
        }
        public static Bitmap RingInfil
        {
            get { return CellBeamRes.ringInfil; }
        }
        #endregion
        #region  Cell_Lorvara_StatesBar.cs
        /// <summary>
        /// edit_redo, edit_undo and analysingWait use lowercase property names identical to their
        /// keys, so a case-sensitive search with an uppercase first letter misses them.
        /// </summary>
        public static Bitmap edit_redo
        {
            get { return CellBeamRes.edit_redo; }
        }
        public static Bitmap edit_undo
        {
            get { return CellBeamRes.edit_undo; }
        }
        public static Bitmap analysingWait
        {
            get { return CellBeamRes.analysingWait; }
        }

        #endregion
        #region Cell_Lorvara_Copyright_Form.cs
        /// <summary>
        /// AddToTableCellbeam and AddToTableFENVAVIA are separate images whose property and key
        /// names are identical.
        /// </summary>
        public static Bitmap AddToTableCellbeam
        {
            get { return CellBeamRes.AddToTableCellbeam; }
        }
        public static Bitmap AddToTableFENVAVIA
        {
            get { return CellBeamRes.AddToTableFENVAVIA; }
        }
        #endregion
        #region Cell_Lorvara_Button_ToolTips.cs
        /// <summary>
        /// tooltip is a Bitmap with a lowercase name in both property and key. It is not one of the
        /// _Tip strings.
        /// </summary>
        public static Bitmap tooltip
        {
            get { return CellBeamRes.tooltip; }
        }
        /// <summary>
        /// Collapse_Folder_icon and Rename_icon keep the underscores and the _icon suffix of their
        /// keys, as Excel_icon does.
        /// </summary>
        public static Bitmap Collapse_Folder_icon
        {
            get { return CellBeamRes.Collapse_Folder_icon; }
        }
        public static Bitmap Rename_icon
        {
            get { return CellBeamRes.Rename_icon; }
        }
        #endregion
    }
}
