/*
 * Sets up the serialization layer for the cell beam model by registering surrogates with the
 * shared default type surrogate selector and enum types with the default formatter services.
 * Before any surrogate is added, the selector's binder is replaced with one for data from older
 * assemblies. Each surrogate is registered with a short id taken from a counter that starts at
 * 1000 and rises by one per registration, so an id depends only on the position of its line. The
 * static flag makes the whole routine run once per process, however many callers invoke it.
 */
using Lorvara.Core;
using Lorvara.Core.Enums;
using Lorvara.Core.Validation;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelData.Profiles;
using static Lorvara.CellbeamModel.ModelData.Profiles.LorvaraCellBeamElongatedWebOpening;
using Lorvara.Core.Base;
using Lorvara.Engineering;
using Lorvara.Engineering.Eurocode;
using static Lorvara.Engineering.Eurocode.LorvaraEC;
using Lorvara.CellbeamSerialization.Surrogate;

using Lorvara.Serialization;
using Lorvara.Serialization.Surrogates;

namespace Lorvara.CellbeamSerialization
{
    /// <summary>
    /// Holds no instance state, so callers use the static Register method and never need an
    /// instance.
    /// </summary>
    public class LorvaraCellBeamSurrogateRegistry
    {
        /// <summary>
        /// Process-wide guard that starts false and is only ever set to true, so the registrations
        /// below run at most once for the lifetime of the static field.
        /// </summary>
        private static bool m_HasRegistered = false;

        /// <summary>
        /// Registers the binder, the surrogates and the known enum types into shared default
        /// registries. Repeated calls do nothing, so any component that needs serialization can
        /// call it first without coordinating with other callers.
        /// </summary>
        public static void Register()
        {
            // Repeat calls end here, which keeps a surrogate from being registered a second time
            // under a new id.
            if (m_HasRegistered)
                return;

            // The flag is set before any registration runs, so if one of the calls below throws, a
            // later call to Register returns at once and does not retry the remaining
            // registrations.
            m_HasRegistered = true;


            // Each use of typeId++ passes the current value and then increments it, so the first
            // surrogate gets 1000, the second 1001, and so on. Inserting, removing or reordering a
            // registration shifts the id of every surrogate after it.
            short typeId = 1000;

            // registering binder for old assemblies
            LorvaraTypeSurrogateSelector.Default.Binder = new LorvaraVersion1ToVersion2DeserializationBinder();

            #region PrimitiveArrays

            // Surrogate for arrays of double, registered first with id 1000.
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamPrimitiveArraySerializationSurrogate<double>(), typeId++);


            #endregion

            #region CollectionSurrogates
            // Array surrogate for validation messages, given the name "ValidationMessage", with id
            // 1001.
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamArraySerializationSurrogate<LorvaraValidationMessage>("ValidationMessage"), typeId++);

            #endregion

            #region StructureSurrogates
            // The structure surrogates start here at id 1002 and continue in an unbroken run, one
            // id per line, up to the attachment collection at 1045.
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamProjectSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamSingleBeamModelSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamConcreteDeckingSlabSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamElementSurrogate(), typeId++);
            // Each collection surrogate takes the collection type, its element type and a name
            // string. Every element type is a separate generic instantiation, so each one is
            // registered on its own line and gets its own id. The load case collection here gets
            // 1006.
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamCollectionSurrogate<LorvaraObjCollectionBase<LorvaraLoadCaseBase>, LorvaraLoadCaseBase>("LoadCase"), typeId++);
            // Collection of single beam models, named "Model", with id 1007.
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamCollectionSurrogate<LorvaraObjCollectionBase<LorvaraSingleBeamModel>, LorvaraSingleBeamModel>("Model"), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamCollectionSurrogate<LorvaraObjCollectionBase<LorvaraLoadBase>, LorvaraLoadBase>("Load"), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamCollectionSurrogate<LorvaraObjCollectionBase<LorvaraTransverseBeam>, LorvaraTransverseBeam>("TransverseBeam"), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamCollectionSurrogate<LorvaraObjCollectionBase<LorvaraSlabOpening>, LorvaraSlabOpening>("SlabOpening"), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamCollectionSurrogate<LorvaraObjCollectionBase<LorvaraCellBeamModelGroup>, LorvaraCellBeamModelGroup>("ModelGroup"), typeId++);
            // Surrogate for a single load case, separate from the load case collection surrogate
            // registered above. It gets id 1012.
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamLoadCaseSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamTransverseBeamSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamPointLoadSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamDistributedLoadSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamStudArrangementSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamRestraintDetailsSurrogate(), typeId++);
            // Surrogate for a plain object, with id 1018.
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamObjectSurrogate(), typeId++);
            // GUID surrogate, with id 1019.
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamGUIDSurrogate(), typeId++);
            // Array surrogate for restraint data, with id 1020; the surrogate for a single
            // restraint data item is registered later, at 1043.
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamRestraintDataArraySurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamSolidConcreteSlabSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamNoSlabSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamSlabOpeningSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamModelFolderSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamProfileAutomateOptionsSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamModelReportSettingSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellbeamSharedModelReportSettingSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamValidationMessageSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamCurvedGeometryProfileSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamDoublePrismaticGeometryProfileSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamSinglePrismaticGeometryProfileSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamSingleTaperedGeometryProfileSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamDoubleTaperedGeometryProfileSurrogate(), typeId++);
            // Output and results surrogates for different design code contexts are registered as
            // separate types: this one gets 1034, the next one 1035, and the generic results
            // surrogate below gets 1046.
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamBSSingleBeamModelOutputSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamEuroSingleBeamModelResultsSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamCheckUnityFactorSurrogate(), typeId++);
            // Web opening surrogates: elongated at 1037 and circular at 1038; the rectangular
            // opening surrogate is registered at the end with 1047.
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamElongatedWebOpeningSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamCircularWebOpeningSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamGradeSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamFENVAVIAProfileAutomateOptionsSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamSolidPUConcreteSlabSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamHollowCorePUConcreteSlabSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamRestraintDataSurrogate(), typeId++);
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamAttachmentSurrogate(), typeId++);
            // Collection of attachments, named "Attachments", with id 1045. It follows the single
            // attachment surrogate at 1044.
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamCollectionSurrogate<LorvaraObjCollectionBase<LorvaraCellBeamAttachment>, LorvaraCellBeamAttachment>("Attachments"), typeId++);

            // These two come after the main run and receive 1046 and 1047. Adding new surrogates
            // below this point leaves every earlier id unchanged.
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamSingleBeamModelResultsSurrogate(), typeId++);
            // Last surrogate registration, so typeId ends at 1048 and is not used again.
            LorvaraTypeSurrogateSelector.Default.Register(new LorvaraCellBeamRectangularWebOpeningSurrogate(), typeId++);
            #endregion

            #region EnumSurrogates
            // Enum types are registered as known types with the formatter services, not with the
            // surrogate selector, and take no id from the typeId counter. Their order here
            // therefore has no effect on any surrogate id.
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraDesignCodeType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraStudType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCountry));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamConstructionType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraBeamSides));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraBeamRestraintType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraDesignSituation));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraLimitState));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraECCategoryOfLoadedArea));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamModelAnalysisStatus));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraBuildingType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamSingleBeamModelTemplate));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamReportingOptions));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraConcreteType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamAutomateOptions));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamProfileGeometryType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraWebOpeningType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamProfileCuttingType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraValidationMessageType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraValidationCheckType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamDoubleTaperedDeepEnd));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamCircularWebOpeningStiffType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCrossSectionType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamWebOpeningInfilType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamHorizStiffPlateDefault));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraSlabOpeningSide));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraElongatationType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamWorkingScope));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamFenvaviaInterfaceConstruction));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamSingleBeamModelType));
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraCellBeamProjectType));
            // Last known type registered; once this call returns, every registration in the method
            // has run.
            LorvaraFormatterServices.Default.RegisterKnownType(typeof(LorvaraECAnnexType));
            #endregion

        }

    }
}
