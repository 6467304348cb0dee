/*
 * Holds the inputs, analysis status and results of one single-beam cellular model, and turns each
 * input edit into a change event that can clear results, log the edit and mark the data converted.
 * All values live in one private data object. Most setters compare the new value, build an event
 * carrying the old and new values, store the value and then call OnChanged. OnChanged passes the
 * event to the base class, lets InputDataAffectAnalysisChanged decide whether results are deleted
 * and hands it to _Log. Once Initiating is false, it also resets the suppression flags and sets
 * DataStatus to Converted. Copies are made either by an in-memory XML round trip or through the
 * base CopyTo.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.CellbeamModel.Log;
using System.Xml;
using Lorvara.Core.Utility;
using System.IO;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.Engineering.Eurocode;
using Lorvara.Core.Validation;
using System.Linq.Expressions;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.Core.Model;
using Lorvara.CommonData.Output;

using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Core;

namespace Lorvara.CellbeamModel.ModelData.Bay
{
    [LorvaraObjectVersion("1.0","")]
    public class LorvaraSingleBeamModel:LorvaraObjectBase,IDisposable
    {
        /// <summary>
        /// Each of these fields holds the name of the property chosen by its lambda, fetched once
        /// through GetProName. Setters pass it as the event Name, so handlers comparing against
        /// these fields match the property that changed.
        /// </summary>
        public static readonly string __ModelBeamType = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.ModelBeamType);
        public static readonly string __CompanyName = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.CompanyName);
        public static readonly string __ClientName = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.ClientName);

        public static readonly string __JobNo = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.JobNo);
        public static readonly string __Reference = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.Reference);
        public static readonly string __ProjectReference = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.ProjectReference);
        public static readonly string __Engineer = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.Engineer);
        public static readonly string __Revision = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.Revision);
        
        public static readonly string __Template = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.Template);

        public static readonly string __ImposedDeflectionLimit = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.ImposedDeflectionLimit);
        public static readonly string __Precamber = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.Precamber);

        public static readonly string __ImposedAsPermanentRatio = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.ImposedAsPermanentRatio);
        public static readonly string __MinDeadLoad = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.MinDeadLoad);
        public static readonly string __NonStrcturalScreedLoad = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.NonStrcturalScreedLoad);
        public static readonly string __SnowLoad = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.SnowLoad);
        public static readonly string __CeilingServiecesFinishesLoad = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.CeilingServiecesFinishesLoad);
        public static readonly string __WindDownLoad = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.WindDownLoad);
        public static readonly string __WindUpLoad = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.WindUpLoad);
        public static readonly string __ConstructionLoad = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.ConstructionLoad);
        public static readonly string __ImposedLoadReduction = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.ImposedLoadReduction);
        public static readonly string __ImposedPartitionsLoad = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.ImposedPartitionsLoad);
        public static readonly string __PondingEffectLoad = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.PondingEffectLoad);
        public static readonly string __Altitude = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.Altitude);
        public static readonly string __Cat = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.Cat);
        public static readonly string __TransverseBeams = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.TransverseBeams);
        public static readonly string __DesignCode = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.DesignCode);
        public static readonly string __ECAnnexType = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.ECAnnexType);
        public static readonly string __Side1Perpendicular = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.Side1Perpendicular);
        public static readonly string __Side2Perpendicular = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.Side2Perpendicular);
        public static readonly string __SlabDetails = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.SlabDetails);
        public static readonly string __BuildingType = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.BuildingType);
        public static readonly string __FireDesign = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.FireDesign);
        public static readonly string __FireMethod = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.FireMethod);
        public static readonly string __FloorSide1Spacing = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.FloorSide1Spacing);
        public static readonly string __FloorSide2Spacing = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.FloorSide2Spacing);
        public static readonly string __ConstructionType = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.ConstructionType);
        public static readonly string __ImposedOccupancyLoad = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.ImposedOccupancyLoad);

        public static readonly string __NaturalFreqLimit = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.NaturalFreqLimit);
        public static readonly string __UseOldVierendeelMethod = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.UseOldVierendeelMethod);
        public static readonly string __UseOldDefMethod = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.UseOldDefMethod);
        public static readonly string __UseOldLTBMethod = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.UseOldLTBMethod);
        public static readonly string __ReportSetting = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.ReportSetting);
        public static readonly string __ModelGroup = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.ModelGroup);
        public static readonly string __CompositeHollowcorePlacementOfInsituConcrete = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.CompositeHollowcorePlacementOfInsituConcrete);
        public static readonly string __TransverseJointsBetweenUnitsGrouted = LorvaraReflectProUtil.GetProName<LorvaraSingleBeamModel>(s => s.TransverseJointsBetweenUnitsGrouted);

        /// <summary>
        /// Unlike the fields above, this name is a literal string, not one read from a property
        /// lambda.
        /// </summary>
        public static readonly string __TransverseBeamCount = "TransverseBeamCount";
        /// <summary>
        /// AddLoadCase and RemoveLoadCase both raise their event under this name. The old and new
        /// values are whole arrays of load cases, not counts.
        /// </summary>
        public static readonly string __LoadCombCount = "LoadCombCount";//property changed event name for load cases

        /// <summary>
        /// ModelGroup value that the constructor assigns to every new model.
        /// </summary>
        public const string DEFAULTMODELGROUP = "";

         #region Datapart
        /// <summary>
        /// Private holder for all model state behind the public properties. The outer class routes
        /// writes through change events, while this object keeps plain auto-properties that raise
        /// no notifications.
        /// </summary>
        private class LorvaraMyData
        {
            public LorvaraCellBeamSingleBeamModelType ModelBeamType { get; set; }
            public LorvaraCellBeamModelAnalysisStatus AnalysisStatus { get; set; }
            public bool GeneratedBy3Party { get; set; }
            public LorvaraCellBeamModelDataStatus DataStatus { get; set; }
            public string DataSource { get; set; }
            /// <summary>
            /// Fixed to SingleBeam with no setter, so every instance reports the same model type.
            /// </summary>
            public LorvaraCellBeamModelType ModelType
            {
                get { return LorvaraCellBeamModelType.SingleBeam; }
            }
            public LorvaraCellBeamSingleBeamModelTemplate Template { get; set; }
            public LorvaraCellBeamConstructionType ConstructionType { get; set; }
            public double ImposedDeflectionLimit { get; set; }
            public double Precamber { get; set; }

            //natural freq limit
            public double NaturalFreqLimit { get; set; }

            //use old vierendeel method
            public bool UseOldVierendeelMethod { get; set; }
            public bool UseOldLTBMethod { get; set; }
            public bool UseOldDefMethod { get; set; }

            public double ImposedAsPermanentRatio { get; set; }
            public double MinDeadLoad { get; set; }
            public double NonStrcturalScreedLoad { get; set; }
            public double CeilingServiecesFinishesLoad { get; set; }
            public double SnowLoad { get; set; }
            public double WindDownLoad { get; set; }
            public double WindUpLoad { get; set; }
            public double ConstructionLoad { get; set; }
            public bool ImposedLoadReduction { get; set; }
            public double ImposedPartitionsLoad { get; set; }
            public double ImposedOccupancyLoad { get; set; }
            public double PondingEffectLoad { get; set; }
            public double Altitude { get; set; }
            public LorvaraEC.LorvaraECCategoryOfLoadedArea Cat { get; set; }
            public LorvaraObjCollectionBase<LorvaraTransverseBeam> TransverseBeams { get; set; }
            public LorvaraDesignCodeType DesignCode { get; set; }
            public bool Side1Perpendicular { get; set; }

            public bool Side2Perpendicular { get; set; }
            public double FloorSide1Spacing { get; set; }
            public double FloorSide2Spacing { get; set; }
            public LorvaraSlabBase SlabDetails { get; set; }
            public LorvaraBuildingType BuildingType { get; set; }
            public bool FireDesign { get; set; }
            public LorvaraCellBeamFireMethod FireMethod { get; set; }
            public LorvaraCellBeamModelReportSettings ReportSetting { get; set; }
            public string ModelGroup { get; set; }

            public string CompanyName { get; set; }
            public string ClientName { get; set; }
            public string Reference { get; set; }
            public string ProjectReference { get; set; }
            public string Revision { get; set; }
            public string JobNo { get; set; }
            public string Engineer { get; set; }

            public bool IsUsingRT1085Profile { get; private set; }
             
            public LorvaraCellBeamModelAnalysisResults ModelResults { get; set; }
            public DateTime LastAnalysed { get; set; }
            public bool DataValid { get; set; }
            public DateTime LastValidated { get; set; }
            public LorvaraValidationMessage[] ValidationMsgs { get; set; }
            public LorvaraECAnnexType ECAnnexType { get; set; }
            public bool CompositeHollowcorePlacementOfInsituConcrete { get; set; }

            public bool TransverseJointsBetweenUnitsGrouted { get; set; }
            /// <summary>
            /// Its first entry is exposed as CellBeam. The constructor fills it with one element,
            /// and SetCellElement replaces that entry in place.
            /// </summary>
            public LorvaraCollectionBase<LorvaraBeamElement> ModelElementBase { get; set; }
        }
        /// <summary>
        /// Created with the object and never reassigned, so every property reads and writes the
        /// same data instance.
        /// </summary>
        private readonly LorvaraMyData m_Model = new LorvaraMyData();
        #endregion

        #region fields
        /// <summary>
        /// Created on the first read of Log rather than in the constructor.
        /// </summary>
        private LorvaraCellBeamModelLog m_Log;
        public Dictionary<string, object> RuntimeAttachedProerties = new Dictionary<string, object>();
        #endregion

        /// <summary>
        /// Sets defaults with Initiating true, then clears Initiating and connects child change
        /// events. Setters still raise events during this phase, but _Log ignores them, and
        /// OnChanged skips resetting suppressions and marking the data converted.
        /// </summary>
        public LorvaraSingleBeamModel()
        {
            //suppress change event
            Initiating = true;

            //use original hard code method to consider vierendeel effect
            m_Model.UseOldVierendeelMethod = true;
            m_Model.UseOldLTBMethod = false;
            m_Model.UseOldDefMethod = false;
            m_Model.ModelBeamType = LorvaraCellBeamSingleBeamModelType.Compsite;

            // The beam element must exist before Initiating becomes false, because that setter
            // calls ResetSuppressed, which reads CellBeam.AutomateOptions.
            LorvaraBeamElement element = new LorvaraBeamElement();
            m_Model.ModelElementBase = new LorvaraCollectionBase<LorvaraBeamElement>();
            m_Model.ModelElementBase.Add(element);

            LoadCases = new LorvaraObjCollectionBase<LorvaraLoadCaseBase>();
            TransverseBeams = new LorvaraObjCollectionBase<LorvaraTransverseBeam>();

            JobNo = String.Empty;
            Revision = String.Empty;
            Reference = String.Empty;
            ClientName = String.Empty;
            CompanyName = String.Empty;
            ProjectReference = String.Empty;
            Engineer = String.Empty;

            BuildingType = LorvaraBuildingType.LowRise;
            ConstructionType = LorvaraCellBeamConstructionType.NotSpecified;

            Cat = LorvaraEC.LorvaraECCategoryOfLoadedArea.Cat_A_Domestic_And_Residential_Areas;
            Template = LorvaraCellBeamSingleBeamModelTemplate.Empty;
            ReportSetting = new LorvaraCellBeamModelReportSettings();

            //For generated by 3rd party program
            GeneratedBy3Party = false;
            // Set directly with no event. Once Initiating is false, the first change event moves
            // this to Converted in OnChanged.
            DataStatus = LorvaraCellBeamModelDataStatus.Normal;
            AnalysisStatus = LorvaraCellBeamModelAnalysisStatus.NoAnalysis;

            DesignCode = LorvaraDesignCodeType.LORVARA_P350;
            LastValidated = DateTime.Now;
            LastAnalysed = DateTime.Now;
            DataSource = LorvaraStringEnum.GetStringValue(LorvaraCellBeamDataSource.OASYS);

            TreeIndex = "";
            ModelGroup = DEFAULTMODELGROUP;

            // Setting false here runs ResetSuppressed, so the suppression flags start equal to the
            // element's AutomatedStatus.
            Initiating = false;
            // Runs after the load case, transverse beam and report setting objects above have been
            // created, so it sees those instances. SlabDetails is still null at this point.
            ConnectToChildChangeEvents();
        }

        public LorvaraCellBeamModelType ModelType { get {return m_Model.ModelType ;} }

        #region Log Props
        /// <summary>
        /// Creates the log lazily on the first read, copying Name and SerializableGUID at that
        /// moment. A later rename is not copied into an existing log. The setter can replace the
        /// log outright; assigning null makes the next read build a fresh one.
        /// </summary>
        public LorvaraCellBeamModelLog Log
        {
            get
            {
                if (m_Log == null)
                {
                    m_Log = new LorvaraCellBeamModelLog();
                    m_Log.Name = Name;
                    m_Log.GUID = SerializableGUID;
                }

                return m_Log;
            }
            set { m_Log = value; }
        }

        /// <summary>
        /// Event-handler form of _Log for other objects to subscribe with. It applies the same
        /// filters, so it records nothing while Initiating is true or when the model is not marked
        /// GeneratedBy3Party.
        /// </summary>
        public void LogChange(object sender, EventArgs e)
        {
            _Log(sender, e);
        }
        #endregion
        

        #region Model Prop

        private string m_TreeIndex;
        /// <summary>
        /// Not stored in m_Model. Its event uses the literal name "TreeIndex" and a false flag, so
        /// changing it leaves analysis results in place.
        /// </summary>
        public string TreeIndex
        {
            get { return m_TreeIndex; }
            set
            {
                if (m_TreeIndex != value)
                {
                    // The old value is read through the getter before assignment, so the event
                    // carries the value being replaced.
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), "TreeIndex", TreeIndex, value,false);
                    m_TreeIndex = value;
                    OnChanged(this, e);
                }
            }
        }

        public LorvaraCellBeamSingleBeamModelType ModelBeamType
        {
            get { return m_Model.ModelBeamType; }
            set 
            {
                if (m_Model.ModelBeamType != value)
                {
                    // The trailing true is the flag that InputDataAffectAnalysisChanged reads as
                    // ClearAnalysisResult, so switching beam type deletes existing results. Every
                    // setter below that passes true follows the same pattern.
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __ModelBeamType, m_Model.ModelBeamType, value,true );
                    m_Model.ModelBeamType = value;
                    OnChanged(this, e);
                }
             
            }
        }

        /// <summary>
        /// DataSource, GeneratedBy3Party and DataStatus write straight to m_Model with no event.
        /// Changing them neither clears results nor calls OnChanged.
        /// </summary>
        public string DataSource
        {
            get { return m_Model.DataSource; }
            set { m_Model.DataSource = value; }
        }

        //Define the dataset is generated by 3rd party progran or not
        public bool GeneratedBy3Party
        {
            get { return m_Model.GeneratedBy3Party; }
            set { m_Model.GeneratedBy3Party = value; }
        }

        /// <summary>
        /// OnChanged writes DataStatus through this plain setter, so marking the data converted
        /// raises no further event.
        /// </summary>
        public LorvaraCellBeamModelDataStatus DataStatus
        {
            get { return m_Model.DataStatus; }
            set { m_Model.DataStatus = value; }
        }

        /// <summary>
        /// Has no equality check, so assigning the current template still raises a flagged change
        /// event and so still clears analysis results.
        /// </summary>
        public LorvaraCellBeamSingleBeamModelTemplate Template
        {
            get { return m_Model.Template; }
            set
            {
                LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __Template, m_Model.Template, value,true );
                m_Model.Template = value;
                OnChanged(this, e);
            }
        }

        public LorvaraCellBeamConstructionType ConstructionType
        {
            get { return m_Model.ConstructionType; }
            set
            {
                if (m_Model.ConstructionType != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __ConstructionType, m_Model.ConstructionType, value,true );
                    m_Model.ConstructionType = value;
                    OnChanged(this, e);
                }
            }
        }

        public double ImposedDeflectionLimit
        {
            get { return m_Model.ImposedDeflectionLimit; }
            set 
            {
                if (m_Model.ImposedDeflectionLimit != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __ImposedDeflectionLimit, m_Model.ImposedDeflectionLimit, value,true );
                    m_Model.ImposedDeflectionLimit = value;
                    OnChanged(this, e);
                }
             }
        }

        public double Precamber
        {
            get { return m_Model.Precamber; }
            set 
            {
                if (m_Model.Precamber != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __Precamber, m_Model.Precamber, value ,true);
                    m_Model.Precamber = value;
                    OnChanged(this, e);
                }
            }
        }

        public double NaturalFreqLimit
        {
            get { return m_Model.NaturalFreqLimit; }
            set 
            {
                if (m_Model.NaturalFreqLimit!=value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __NaturalFreqLimit, m_Model.NaturalFreqLimit, value, true);
                    m_Model.NaturalFreqLimit = value;
                    OnChanged(this, e);
                }
            }
        }

        public bool UseOldVierendeelMethod
        {
            get { return m_Model.UseOldVierendeelMethod; }
            set 
            {
                if (m_Model.UseOldVierendeelMethod!=value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __UseOldVierendeelMethod, m_Model.UseOldVierendeelMethod, value, true);
                    m_Model.UseOldVierendeelMethod = value;
                    OnChanged(this, e);
                }
            }
        }

        public bool UseOldLTBMethod
        {
            get { return m_Model.UseOldLTBMethod; }
            set 
            {
                if (m_Model.UseOldLTBMethod!=value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __UseOldLTBMethod, m_Model.UseOldLTBMethod, value, true);
                    m_Model.UseOldLTBMethod = value;
                    OnChanged(this, e);
                }
            }
        }

        public bool UseOldDefMethod
        {
            get { return m_Model.UseOldDefMethod; }
            set 
            {
                if (m_Model.UseOldDefMethod != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __UseOldDefMethod, m_Model.UseOldDefMethod, value, true);
                    m_Model.UseOldDefMethod = value;
                    OnChanged(this, e);
                }
            }
        }


        public double ImposedAsPermanentRatio
        {
            get { return m_Model.ImposedAsPermanentRatio; }
            set 
            {
                if (m_Model.ImposedAsPermanentRatio != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __ImposedAsPermanentRatio, m_Model.ImposedAsPermanentRatio, value, true);
                    m_Model.ImposedAsPermanentRatio = value;
                    OnChanged(this, e);
                }
            }
        }

        public double MinDeadLoad
        {
            get { return m_Model.MinDeadLoad; }
            set
            {
                if (m_Model.MinDeadLoad != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __MinDeadLoad, m_Model.MinDeadLoad, value, true);
                    m_Model.MinDeadLoad = value;
                    OnChanged(this, e);
                }
            }
        }

        public double NonStrcturalScreedLoad
        {
            get { return m_Model.NonStrcturalScreedLoad; }
            set 
            {
                if (m_Model.NonStrcturalScreedLoad != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __NonStrcturalScreedLoad, m_Model.NonStrcturalScreedLoad, value, true);
                    m_Model.NonStrcturalScreedLoad = value;
                    OnChanged(this, e);
                }
            }
        }

        public double CeilingServiecesFinishesLoad
        {
            get { return m_Model.CeilingServiecesFinishesLoad; }
            set 
            {
                if (m_Model.CeilingServiecesFinishesLoad != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __CeilingServiecesFinishesLoad, m_Model.CeilingServiecesFinishesLoad, value, true);
                    m_Model.CeilingServiecesFinishesLoad = value;
                    OnChanged(this, e);
                }
            }
        }

        public double SnowLoad
        {
            get { return m_Model.SnowLoad; }
            set 
            {
                if (m_Model.SnowLoad != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __SnowLoad, m_Model.SnowLoad, value, true);
                    m_Model.SnowLoad = value;
                    OnChanged(this, e);
                }
                m_Model.SnowLoad = value;
            }
        }

        public double WindDownLoad
        {
            get { return m_Model.WindDownLoad; }
            set
            {
                if (m_Model.WindDownLoad != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __WindDownLoad, m_Model.WindDownLoad, value, true);
                    m_Model.WindDownLoad = value;
                    OnChanged(this, e);
                }
            }
        }

        public double WindUpLoad
        {
            get { return m_Model.WindUpLoad; }
            set 
            {
                if (m_Model.WindUpLoad != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __WindUpLoad, m_Model.WindUpLoad, value, true);
                    m_Model.WindUpLoad = value;
                    OnChanged(this, e);
                }
            }
        }

        public double ConstructionLoad
        {
            get { return m_Model.ConstructionLoad; }
            set 
            {
                if (m_Model.ConstructionLoad != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __ConstructionLoad, m_Model.ConstructionLoad, value, true);
                    m_Model.ConstructionLoad = value;
                    OnChanged(this, e);
                }
            }
        }

        public bool ImposedLoadReduction
        {
            get { return m_Model.ImposedLoadReduction; }
            set 
            {
                if (m_Model.ImposedLoadReduction != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __ImposedLoadReduction, m_Model.ImposedLoadReduction, value, true);
                    m_Model.ImposedLoadReduction = value;
                    OnChanged(this, e);
                }
            }
        }

        public double ImposedPartitionsLoad
        {
            get { return m_Model.ImposedPartitionsLoad; }
            set 
            {
                if (m_Model.ImposedPartitionsLoad != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __ImposedPartitionsLoad, m_Model.ImposedPartitionsLoad, value, true);
                    m_Model.ImposedPartitionsLoad = value;
                    OnChanged(this, e);
                }
            }
        }

        public double ImposedOccupancyLoad
        {
            get { return m_Model.ImposedOccupancyLoad; }
            set 
            {
                if (m_Model.ImposedOccupancyLoad != value)
                {
                    // Builds the base LorvaraChangeEventArgs with no flag argument, unlike the
                    // neighbouring setters.
                    LorvaraChangeEventArgs e = new LorvaraChangeEventArgs(GetType(), __ImposedOccupancyLoad, m_Model.ImposedOccupancyLoad, value);
                    m_Model.ImposedOccupancyLoad = value;
                    OnChanged(this, e);
                }
            }
        }

        public double PondingEffectLoad
        {
            get { return m_Model.PondingEffectLoad; }
            set 
            {
                if (m_Model.PondingEffectLoad != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __PondingEffectLoad, m_Model.PondingEffectLoad, value, true);
                    m_Model.PondingEffectLoad = value;
                    OnChanged(this, e);
                }
            }
        }

        public double Altitude
        {
            get { return m_Model.Altitude; }
            set 
            {
                if (m_Model.Altitude != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __Altitude, m_Model.Altitude, value, true);
                    m_Model.Altitude = value;
                    OnChanged(this, e);
                }
            }
        }

        public LorvaraEC.LorvaraECCategoryOfLoadedArea Cat
        {
            get { return m_Model.Cat; }
            set
            {
                if (m_Model.Cat != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __Cat, m_Model.Cat, value, true);
                    m_Model.Cat = value;
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Replacing the collection reconnects child change events before OnChanged runs, so edits
        /// inside the new collection are observed. Assigning a value equal to the current one skips
        /// both steps.
        /// </summary>
        public LorvaraObjCollectionBase<LorvaraTransverseBeam> TransverseBeams
        {
            get { return m_Model.TransverseBeams; }
            set
            {
                if (m_Model.TransverseBeams != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __TransverseBeams, m_Model.TransverseBeams, value, true);
                    m_Model.TransverseBeams = value;
                    ConnectToChildChangeEvents();
                    OnChanged(this, e);
                }
            }
        }

        public LorvaraDesignCodeType DesignCode
        {
            get { return m_Model.DesignCode; }
            set
            {
                if (m_Model.DesignCode != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __DesignCode, m_Model.DesignCode, value,true );
                    m_Model.DesignCode = value;
                    OnChanged(this, e);
                }
            }
        }

        public LorvaraECAnnexType ECAnnexType
        {
            get { return m_Model.ECAnnexType; }
            set 
            {
                if (m_Model.ECAnnexType != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __ECAnnexType, m_Model.ECAnnexType, value, true);
                    m_Model.ECAnnexType = value;
                    OnChanged(this, e);
                }
            }
        }
        public bool Side1Perpendicular
        {
            get { return m_Model.Side1Perpendicular; }
            set
            {
                if (m_Model.Side1Perpendicular != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __Side1Perpendicular, m_Model.Side1Perpendicular, value, true);
                    m_Model.Side1Perpendicular = value;
                    OnChanged(this, e);
                }
            }
        }
        public bool Side2Perpendicular
        { 
            get { return m_Model.Side2Perpendicular; }
            set
            {
                if (m_Model.Side2Perpendicular != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __Side2Perpendicular, m_Model.Side2Perpendicular, value, true);
                    m_Model.Side2Perpendicular = value;
                    OnChanged(this, e);
                }
            }
        }


        public double FloorSide1Spacing
        {
            get { return m_Model.FloorSide1Spacing; }
            set 
            {
                if (m_Model.FloorSide1Spacing != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __FloorSide1Spacing, m_Model.FloorSide1Spacing, value, true);
                    m_Model.FloorSide1Spacing = value;
                    OnChanged(this, e);
                }
            }
        }

        public double FloorSide2Spacing
        {
            get { return m_Model.FloorSide2Spacing; }
            set
            {
                if (m_Model.FloorSide2Spacing != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __FloorSide2Spacing, m_Model.FloorSide2Spacing, value, true);
                    m_Model.FloorSide2Spacing = value;
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Starts null, because the constructor never assigns it. Uses the same
        /// reconnect-then-notify order as TransverseBeams.
        /// </summary>
        public LorvaraSlabBase SlabDetails
        {
            get { return m_Model.SlabDetails; }
            set
            {
                if (m_Model.SlabDetails != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __SlabDetails, m_Model.SlabDetails, value, true);
                    m_Model.SlabDetails = value;
                    ConnectToChildChangeEvents();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Always the first entry of ModelElementBase. The constructor adds one element and
        /// SetCellElement only replaces it; nothing in this class removes it.
        /// </summary>
        public LorvaraBeamElement CellBeam
        {
            get { return m_Model.ModelElementBase[0]; }
        }

        public LorvaraBuildingType BuildingType
        {
            get { return m_Model.BuildingType; }
            set
            {
                if (m_Model.BuildingType != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __BuildingType, m_Model.BuildingType, value, true);
                    m_Model.BuildingType = value;
                    OnChanged(this, e);
                }
            }
        }

        public bool FireDesign
        {
            get { return m_Model.FireDesign; }
            set
            {
                if (m_Model.FireDesign != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __FireDesign, m_Model.FireDesign, value, true);
                    m_Model.FireDesign = value;
                    OnChanged(this, e);
                }
            }
        }

        public bool CompositeHollowcorePlacementOfInsituConcrete
        {
            get { return m_Model.CompositeHollowcorePlacementOfInsituConcrete; }
            set
            {
                if (m_Model.CompositeHollowcorePlacementOfInsituConcrete != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __CompositeHollowcorePlacementOfInsituConcrete, m_Model.CompositeHollowcorePlacementOfInsituConcrete, value, true);
                    m_Model.CompositeHollowcorePlacementOfInsituConcrete = value;
                    OnChanged(this, e);
                }
            }
        }
        
        public bool TransverseJointsBetweenUnitsGrouted
        {
            get { return m_Model.TransverseJointsBetweenUnitsGrouted; }
            set
            {
                if (m_Model.TransverseJointsBetweenUnitsGrouted != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __TransverseJointsBetweenUnitsGrouted, m_Model.TransverseJointsBetweenUnitsGrouted, value, true);
                    m_Model.TransverseJointsBetweenUnitsGrouted = value;
                    OnChanged(this, e);
                }
            }
        }

        public LorvaraCellBeamFireMethod FireMethod
        {
            get { return m_Model.FireMethod; }
            set
            {
                if (m_Model.FireMethod != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __FireMethod, m_Model.FireMethod, value, true);
                    m_Model.FireMethod = value;
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// InputDataAffectAnalysisChanged ignores events sent by the current settings object.
        /// Replacing the whole object here still raises a flagged event with this model as sender,
        /// which does clear results.
        /// </summary>
        public LorvaraCellBeamModelReportSettings ReportSetting
        {
            get { return m_Model.ReportSetting; }
            set
            {
                if (m_Model.ReportSetting != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __ReportSetting, m_Model.ReportSetting, value, true);
                    m_Model.ReportSetting = value;
                    ConnectToChildChangeEvents();
                    OnChanged(this, e);
                }
            }
        }

        public string ModelGroup
        {
            get { return m_Model.ModelGroup; }
            set 
            {
                if (m_Model.ModelGroup != value)
                {
                    // The false flag means regrouping a model keeps its results.
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __ModelGroup, m_Model.ModelGroup, value,false );
                    m_Model.ModelGroup = value;
                    OnChanged(this, e);
                }
            }
        }
        #endregion
        #region MESECon13
        /// <summary>
        /// The project details in this region (company, client, references, revision, job number
        /// and engineer) all pass false. Editing them never clears results, but they still reach
        /// _Log and mark the data converted.
        /// </summary>
        public string CompanyName
        {
            get { return m_Model.CompanyName; }
            set 
            {
                if (m_Model.CompanyName != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __CompanyName, m_Model.CompanyName, value, false);
                    m_Model.CompanyName = value;
                    OnChanged(this, e);
                }
            }
        }
        public string ClientName
        {
            get { return m_Model.ClientName; }
            set 
            {
                if (m_Model.ClientName != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __ClientName, m_Model.ClientName, value, false);
                    m_Model.ClientName = value;
                    OnChanged(this, e);
                }
            }
        }

        public string Reference
        {
            get { return m_Model.Reference; }
            set 
            {
                if (m_Model.Reference != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __Reference, m_Model.Reference, value, false);
                    m_Model.Reference = value;
                    OnChanged(this, e);
                }
            }
        }

        public string ProjectReference
        {
            get { return m_Model.ProjectReference; }
            set 
            {
                if (m_Model.ProjectReference != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __ProjectReference, m_Model.ProjectReference, value, false);
                    m_Model.ProjectReference = value;
                    OnChanged(this, e);
                }
            }
        }

        public string Revision
        {
            get { return m_Model.Revision; }
            set 
            {
                if (m_Model.Revision != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __Revision, m_Model.Revision, value, false);
                    m_Model.Revision = value;
                    OnChanged(this, e);
                }
            }
        }

        public string JobNo
        {
            get { return m_Model.JobNo; }
            set 
            {
                if (m_Model.JobNo != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __JobNo, m_Model.JobNo, value, false);
                    m_Model.JobNo = value;
                    OnChanged(this, e);
                }
            }
        }

        public string Engineer
        {
            get { return m_Model.Engineer; }
            set 
            {
                if (m_Model.Engineer != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __Engineer, m_Model.Engineer, value, false);
                    m_Model.Engineer = value;
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Always returns true; the data object's property of the same name is not read.
        /// </summary>
        public bool IsUsingRT1085Profile { get { return true; } }

        /// <summary>
        /// Plain access to stored results with no event. The value may be null, which
        /// DeleteAnalysisResults checks for.
        /// </summary>
        public LorvaraCellBeamModelAnalysisResults Output { get { return m_Model.ModelResults; } set { m_Model.ModelResults = value; } }
        #endregion
        /// <summary>
        /// Auto-property kept outside m_Model. AddLoadCase and RemoveLoadCase raise events, but
        /// assigning a new collection here raises none and does not reconnect child events.
        /// </summary>
        public LorvaraObjCollectionBase<LorvaraLoadCaseBase> LoadCases { get; set; }
        #region Public Operations

        #region Suppress Change
        /// <summary>
        /// While true, OnChanged leaves DataStatus and the suppression flags alone, and _Log
        /// records nothing. Setting it to false runs ResetSuppressed at once, even when it was
        /// already false. Setting it to true does nothing else.
        /// </summary>
        public bool Initiating
        {
            get { return _initiating; }
            set
            {
                _initiating = value;
                if (value==false)
                {
                    ResetSuppressed();
                }
                        
            }
        }
        private bool _initiating;

        /// <summary>
        /// ResetSuppressed overwrites these four flags after every change event once Initiating is
        /// false, so a value set by hand lasts only until the next change.
        /// </summary>
        public bool SuppressOpeningTransverseBeamOrPointLoadClash { get; set; }
        public bool SuppressProfileRules { get; set; }

        public bool SuppressDepthXValidation { get; set; }
        public bool SuppressPrecastGapValidation { get; set; }


        /// <summary>
        /// Three flags follow the beam element's AutomatedStatus, and SuppressProfileRules is
        /// always turned off. For example, with AutomatedStatus true, the clash, depth and
        /// precast-gap flags all become true, while profile rules stay active.
        /// </summary>
        public void ResetSuppressed()
        {
            SuppressOpeningTransverseBeamOrPointLoadClash = CellBeam.AutomateOptions.AutomatedStatus;
            SuppressDepthXValidation = CellBeam.AutomateOptions.AutomatedStatus;
            SuppressPrecastGapValidation = CellBeam.AutomateOptions.AutomatedStatus;

            SuppressProfileRules = false;
        }
        #endregion

        /// <summary>
        /// Raises one change event for the whole addition and always returns true.
        /// </summary>
        public bool AddLoadCase(LorvaraLoadCaseBase loadcase)
        {
            // Snapshot taken before the add, so the event can carry the list as it was.
            LorvaraLoadCaseBase[] oldState = LoadCases.ToArray();

            // Logging through LorvaraCellBeamChangesLogger is paused only for the Add itself. The
            // combined event below is raised after logging is turned back on.
            LorvaraCellBeamChangesLogger.PauseLogging = true;
            LoadCases.Add(loadcase);
            LorvaraCellBeamChangesLogger.PauseLogging = false;

            // The old and new arrays differ by the added item. The true flag means adding a load
            // case deletes analysis results.
            LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), LorvaraSingleBeamModel.__LoadCombCount, oldState, LoadCases.ToArray(),true );
            OnChanged(this, e);

            return true;
        }

        /// <summary>
        /// Mirrors AddLoadCase and returns true whether or not the case was present. If it was
        /// absent, the event still fires, with old and new arrays holding the same items.
        /// </summary>
        public bool RemoveLoadCase(LorvaraLoadCaseBase loadcase)
        {
            LorvaraLoadCaseBase[] oldState = LoadCases.ToArray();

            LorvaraCellBeamChangesLogger.PauseLogging = true;
            LoadCases.Remove(loadcase);
            LorvaraCellBeamChangesLogger.PauseLogging = false;

            LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), LorvaraSingleBeamModel.__LoadCombCount, oldState, LoadCases.ToArray(),true );
            OnChanged(this, e);

            return true;
        }

        /// <summary>
        /// Seven of these assignments go through this class's setters, and each raises its own
        /// event when the value differs. Only DesignCode carries the clear-results flag, so results
        /// survive unless the code changes. Description is set through the base-class property.
        /// </summary>
        public void SetGeneralInfo(string description, string companyName,
              string clientName, string reference, string jobNo ,string engineer, string revision,
            LorvaraDesignCodeType designCode)
        {
            CompanyName = companyName;
            ClientName = clientName;
            Reference = reference;
            JobNo = jobNo;

            Engineer = engineer;
            DesignCode = designCode; //<<Update change event

            Description = description;
            Revision = revision;
        }

        /// <summary>
        /// Swaps the single beam element and reconnects child events. It then sets the new
        /// element's UniformSpacing from the current beam type: a Steel model gets false, and any
        /// other type, such as the default Compsite, gets true. The element must not be null, since
        /// it is dereferenced after being stored.
        /// </summary>
        public void SetCellElement(LorvaraBeamElement element)
        {
            LorvaraBeamElement oldElement = m_Model.ModelElementBase[0];
            m_Model.ModelElementBase[0] = element;
            ConnectToChildChangeEvents();

            // Set only here, so later changes to ModelBeamType do not update this value.
            element.GeometryProfile.UniformSpacing = ! (m_Model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.Steel);

            // The event uses the literal name "CellBeam" with the replaced element as the old
            // value. The true flag clears results.
            LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), "CellBeam", oldElement, element, true);
            OnChanged(this, e);
        }

        /// <summary>
        /// Deep copy by round trip: this model is written as XML under the root name "ModelData"
        /// into memory and read back into to_model. to_model keeps its own SerializableGUID, which
        /// is saved beforehand and put back after the load.
        /// </summary>
        public override void CopyTo(ILorvaraObjectBase to_model)
        {
            using (MemoryStream ms = new MemoryStream())
            {
                string oldSerializationGUID = to_model.SerializableGUID;
                Lorvara.Serialization.LorvaraSerializationManager.Save(this, Lorvara.Serialization.LorvaraSerializationManager.LorvaraSerializationType.Xml, "ModelData", ms);

                // Rewinds the stream so Load reads from the start of what Save just wrote.
                ms.Position = 0;

                Lorvara.Serialization.LorvaraSerializationManager.Load<LorvaraSingleBeamModel>(ms, Lorvara.Serialization.LorvaraSerializationManager.LorvaraSerializationType.Xml,
                    "ModelData", to_model);
                to_model.SerializableGUID = oldSerializationGUID;
                ms.Close();
            }
        }

        /// <summary>
        /// Delegates the copy to the base class, passing on whether the destination keeps its
        /// SerializableGUID. Then, if reset3PartyPro is set and the copy is marked
        /// GeneratedBy3Party, it clears that mark and DataSource and sets DataStatus to Converted.
        /// Once the mark is cleared, _Log records nothing for the copy.
        /// </summary>
        public void CopyMeTo(ILorvaraObjectBase obj, bool preserve_destination_Obj_SerializableGUID, bool reset3PartyPro)
        {
            base.CopyTo(obj, preserve_destination_Obj_SerializableGUID);

            if (reset3PartyPro)
            {
                // The cast throws InvalidCastException when reset3PartyPro is true and obj is some
                // other type.
                LorvaraSingleBeamModel newModel = (LorvaraSingleBeamModel)obj;
                if (newModel.GeneratedBy3Party)
                {
                    newModel.GeneratedBy3Party = false;
                    newModel.DataSource = String.Empty;
                    newModel.DataStatus = LorvaraCellBeamModelDataStatus.Converted;
                }
            }
        }

        /// <summary>
        /// Builds a fresh model with constructor defaults, then copies the source onto it through
        /// CopyMeTo with the same two flags.
        /// </summary>
        public static LorvaraSingleBeamModel CopyModel(LorvaraSingleBeamModel sourceModel, bool preserve_destination_Obj_SerializableGUID, bool reset3PartyPro)
        {
            LorvaraSingleBeamModel destinationModel = new LorvaraSingleBeamModel();
            sourceModel.CopyMeTo(destinationModel, preserve_destination_Obj_SerializableGUID, reset3PartyPro);
            return destinationModel;
        }

        /// <summary>
        /// Calls CopyModel with preserve true and reset false, so CopyMeTo leaves any third-party
        /// marking as copied.
        /// </summary>
        public override Object Clone()
        {
            LorvaraSingleBeamModel newModel = LorvaraSingleBeamModel.CopyModel(this, true , false );

            return newModel;
        }

        #endregion


        /// <summary>
        /// Raises its event with an empty name. The clear flag is true only when the new status is
        /// NoAnalysis.
        /// </summary>
        public LorvaraCellBeamModelAnalysisStatus AnalysisStatus
        {
            get { return m_Model.AnalysisStatus; }
            set 
            {
                if (m_Model.AnalysisStatus != value)
                {
                    // Trace: DeleteAnalysisResults sets NoAnalysis over another status, so this
                    // event carries the flag. InputDataAffectAnalysisChanged then calls
                    // DeleteAnalysisResults again. Its assignment now matches the stored value and
                    // raises nothing, so the recursion stops after one extra Output.Clear.
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), "", m_Model.AnalysisStatus, value, value== LorvaraCellBeamModelAnalysisStatus.NoAnalysis );
                    m_Model.AnalysisStatus = value;
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// LastAnalysed, DataValid, ValidationMsgs and LastValidated are stored without events, so
        /// writing them never clears results or changes DataStatus.
        /// </summary>
        public DateTime LastAnalysed 
        {
            get { return m_Model.LastAnalysed; }
            set { m_Model.LastAnalysed = value; }
        }

        public bool DataValid
        {
            get { return m_Model.DataValid; }
            set { m_Model.DataValid = value; }
        }

        public LorvaraValidationMessage[] ValidationMsgs
        { 
            get { return m_Model.ValidationMsgs;}
            set { m_Model.ValidationMsgs = value; }
        }

        public DateTime LastValidated
        { 
            get { return m_Model.LastValidated; }
            set { m_Model.LastValidated = value; }
        }

        /// <summary>
        /// Sets the status first, then empties Output when present. With a null Output, only the
        /// status changes.
        /// </summary>
        public void DeleteAnalysisResults()
        {
            AnalysisStatus = LorvaraCellBeamModelAnalysisStatus.NoAnalysis;
            if (Output != null)
                Output.Clear();
        }




        /// <summary>
        /// Decides whether an event wipes results. It returns early for anything sent by
        /// ReportSetting, for IncludeInReporting and Description changes, and for cell-beam events
        /// whose flag is false. Everything else calls DeleteAnalysisResults. For example, a
        /// ModelGroup change (flag false) keeps results, while an Altitude change (flag true)
        /// deletes them.
        /// </summary>
        protected void InputDataAffectAnalysisChanged(object sender, EventArgs e)
        { 
            // Compares with the ReportSetting held now, so events from a settings object that has
            // since been replaced are not filtered here.
            if (sender == ReportSetting) return;
            if (e is LorvaraChangeEventArgs && ((LorvaraChangeEventArgs)e).Name == LorvaraLoadCaseBase.__IncludeInReporting)
            {
                return;
            }
            if (e is LorvaraChangeEventArgs && ((LorvaraChangeEventArgs)e).Name == LorvaraObjectBase.__Description)
            {
                return;
            }

            // A plain LorvaraChangeEventArgs (for example from ImposedOccupancyLoad) fails this
            // type test, so it falls through and clears results.
            if (e is LorvaraCellBeamChangeEventArgs && !((LorvaraCellBeamChangeEventArgs)e).ClearAnalysisResult) return;

            DeleteAnalysisResults();
        }

        #region IDisposable Members

        /// <summary>
        /// Set only by Dispose; nothing else is released by this class.
        /// </summary>
        private bool m_Disposed;

        public void Dispose()
        {
            m_Disposed = true;
        }

        public bool IsDisposed()
        {
            return m_Disposed;
        }

        #endregion

        /// <summary>
        /// Lists the child objects. SlabDetails is null until assigned, so the list may hold a null
        /// entry.
        /// </summary>
        protected override List<ILorvaraObjectBase> GetRelatedChilderen()
        {
            return new List<ILorvaraObjectBase>
            {
                SlabDetails,
                TransverseBeams,
                CellBeam,
                ReportSetting,
                LoadCases
            };
        }

        /// <summary>
        /// Order of steps: base handling first, then result clearing, then logging, and last the
        /// suppression reset and DataStatus write. The last two happen only once Initiating is
        /// false.
        /// </summary>
        protected override void OnChanged(object sender, LorvaraChangeEventArgs e)
        {
            base.OnChanged(sender, e);

            //dummy function for reset analysis status
            InputDataAffectAnalysisChanged(sender, e);

            // _Log applies its own filters, so this call records something only for third-party
            // models outside initialisation.
            _Log(sender, e);

            if (!Initiating)
            {
                ResetSuppressed();

                // Any change after construction marks the data Converted, including changes that
                // leave results in place, such as ModelGroup or CompanyName.
                DataStatus = LorvaraCellBeamModelDataStatus.Converted;
            }
        }

        /// <summary>
        /// Records a change in the model's log. It skips during Initiating and for models not
        /// marked GeneratedBy3Party. Otherwise it opens a session if needed and logs this model,
        /// the sender and the event. Reading Log here may create the log.
        /// </summary>
        protected void _Log(object sender, EventArgs e)
        {
            if (this.Initiating)
            {
                return;
            }
            // Logging applies only to models marked GeneratedBy3Party; CopyMeTo can clear that
            // mark, which stops logging for the copy.
            if (!GeneratedBy3Party)
            {
                return;
            }
            // Every event routed here is expected to carry LorvaraChangeEventArgs; other
            // EventArgs types throw.
            if (!(e is LorvaraChangeEventArgs))
            {
                throw new NullReferenceException();
            }

            // When the log has no current session, one is added before the change is logged; later
            // changes go into that session.
            if (this.Log.CurrentSession == null)
            {
                this.Log.AddNewSession();
            }


            this.Log.CurrentSession.Log(this, sender, e as LorvaraChangeEventArgs);
        }
    }

  
}
