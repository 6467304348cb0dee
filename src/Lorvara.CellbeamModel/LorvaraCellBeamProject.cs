/*
 * Keeps a project's detail strings and design settings, its models, archived models, attachments
 * and a tree of model groups, and orders every model and group in that tree with a pipe-separated
 * TreeIndex string. A model belongs to a group through its ModelGroup string, which holds the
 * group's SerializableGUID or is empty for the top level, while groups nest through
 * SubModelGroups. GetSortedTreeLevelChildren gathers one level's models and groups and sorts them
 * with CompareTreeIndex. The add, move, remove and Insert methods then call SetNewTreeIndex,
 * ResetTreeIndex or UpdateObjTreeIndex to renumber that level. The static SuspendIndex flag,
 * shared by all projects, turns off SetNewTreeIndex and ResetTreeIndex.
 */
using System;
using System.Collections.Generic;
using System.Dynamic;
using System.Linq;
using Lorvara.CellbeamModel.Log;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Interfaces;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData
{
    [LorvaraObjectVersion("1.0")] // Do not change version
    public class LorvaraCellBeamProject : LorvaraObjectBase, ILorvaraDisposable
    {
        private LorvaraDesignCodeType m_DesignCode;
        private LorvaraECAnnexType m_ECAnnexType;
        private bool m_Disposed;
        private LorvaraCellBeamProjectLog m_Log;

        /// <summary>
        /// Static, so setting it pauses indexing for every project instance at once; while it is
        /// true SetNewTreeIndex and ResetTreeIndex return at once, but Insert and
        /// UpdateGroupTreeIndex still write indexes.
        /// </summary>
        public static bool SuspendIndex;


        /// <summary>
        /// The detail strings start empty rather than null, so GetProjectDetails hands back empty
        /// strings before any value has been set.
        /// </summary>
        private string m_ClientName = string.Empty;
        private string m_CompanyName = string.Empty;
        private string m_JobNo = string.Empty;
        private string m_Engineer = string.Empty;
        private string m_Reference = string.Empty;

        /// <summary>
        /// Creates every collection empty and defaults ProjectType to ContinuousBeam; DesignCode
        /// and ECAnnexType keep their enums' default values.
        /// </summary>
        public LorvaraCellBeamProject()
        {
            SharedModelReportSetting = new LorvaraCellBeamModelReportSharedSettings();
            Models = new LorvaraObjCollectionBase<LorvaraSingleBeamModel>();
            ArchivedModels = new LorvaraObjCollectionBase<LorvaraSingleBeamModel>();
            ProjectType = LorvaraCellBeamProjectType.ContinuousBeam;
            ModelGroups = new LorvaraObjCollectionBase<LorvaraCellBeamModelGroup>();
            Attachments = new LorvaraObjCollectionBase<LorvaraCellBeamAttachment>();
        }

        /// <summary>Used to index models to save time on copying and pasting</summary>
        public int MaxTreeIndex { get; set; }

        public LorvaraObjCollectionBase<LorvaraCellBeamAttachment> Attachments { get; set; }

        public LorvaraObjCollectionBase<LorvaraCellBeamModelGroup> ModelGroups { get; set; }

        public LorvaraObjCollectionBase<LorvaraSingleBeamModel> ArchivedModels { get; set; }

        public LorvaraCellBeamProjectType ProjectType { get; set; }

        public string CompanyName
        {
            get { return m_CompanyName; }

            set
            {
                // Raises OnChanged only on a real change; the change args are built before the
                // field is assigned so they carry the old value alongside the new one. The
                // property-name argument is empty here, as in ClientName, Reference and JobNo.
                if (m_CompanyName != value)
                {
                    var changeArgs = new LorvaraCellBeamChangeEventArgs(GetType(), string.Empty, m_CompanyName, value, false);
                    m_CompanyName = value;
                    OnChanged(this, changeArgs);
                }
            }
        }

        public string ClientName
        {
            get { return m_ClientName; }

            set
            {
                if (m_ClientName != value)
                {
                    var changeArgs = new LorvaraCellBeamChangeEventArgs(GetType(), string.Empty, m_ClientName, value, false);
                    m_ClientName = value;
                    OnChanged(this, changeArgs);
                }
            }
        }

        public string Reference
        {
            get { return m_Reference; }

            set
            {
                if (m_Reference != value)
                {
                    var changeArgs = new LorvaraCellBeamChangeEventArgs(GetType(), string.Empty, m_Reference, value, false);
                    m_Reference = value;
                    OnChanged(this, changeArgs);
                }
            }
        }

        public string Engineer
        {
            get { return m_Engineer; }

            set
            {
                // Unlike the other detail setters, Engineer assigns without comparing and raises
                // no OnChanged.
                m_Engineer = value;
            }
        }

        public string JobNo
        {
            get { return m_JobNo; }

            set
            {
                if (m_JobNo != value)
                {
                    var changeArgs = new LorvaraCellBeamChangeEventArgs(GetType(), string.Empty, m_JobNo, value, false);
                    m_JobNo = value;
                    OnChanged(this, changeArgs);
                }
            }
        }

        /// <summary>
        /// The property name is taken from the lambda once, when the type is initialised, and
        /// reused by every change args the setter builds.
        /// </summary>
        static public readonly string __DesignCode = Lorvara.Core.Utility.LorvaraReflectProUtil.GetProName<LorvaraCellBeamProject>(s => s.DesignCode);
        public LorvaraDesignCodeType DesignCode
        {
            get { return m_DesignCode; }

            set
            {
                if (m_DesignCode != value)
                {
                    // Passes the property name and true, where the detail setters pass an empty
                    // name and false.
                    var changeArgs = new LorvaraCellBeamChangeEventArgs(GetType(), __DesignCode, m_DesignCode, value, true);
                    m_DesignCode = value;

                    OnChanged(this, changeArgs);
                }
            }
        }

        static public readonly string __ECAnnexType = Lorvara.Core.Utility.LorvaraReflectProUtil.GetProName<LorvaraCellBeamProject>(s => s.ECAnnexType);
        public LorvaraECAnnexType ECAnnexType
        {
            get { return m_ECAnnexType; }

            set
            {
                if (m_ECAnnexType != value)
                {
                    var changeArgs = new LorvaraCellBeamChangeEventArgs(GetType(), __ECAnnexType, m_ECAnnexType, value, true);
                    m_ECAnnexType = value;

                    OnChanged(this, changeArgs);
                }
            }
        }

        public LorvaraCellBeamModelReportSharedSettings SharedModelReportSetting { get; set; }

        public LorvaraCellBeamProjectLog Log
        {
            get
            {
                // Created on first read, so reading Log never yields null, even after null has
                // been assigned to it.
                return m_Log ?? (m_Log = new LorvaraCellBeamProjectLog());
            }
            set
            {
                m_Log = value;
            }
        }

        public string HeaderInfo { get; set; }

        public LorvaraObjCollectionBase<LorvaraSingleBeamModel> Models { get; set; }

        /// <summary>
        /// Disposes each model in Models that implements ILorvaraDisposable, skipping the others,
        /// then marks the project disposed; IsDisposed reports this flag.
        /// </summary>
        public void Dispose()
        {
            // Dispose all models within the project
            for (int i = 0; i < Models.Count; i++)
            {
                var d = Models[i] as ILorvaraDisposable;
                if (d != null)
                    d.Dispose();
            }

            m_Disposed = true;
        }

        public bool IsDisposed()
        {
            return m_Disposed;
        }

        /// <summary>
        /// Stops at the first model flagged GeneratedBy3Party; an empty Models collection gives
        /// false.
        /// </summary>
        public bool HasModelGeneratedBy3Party()
        {
            foreach (LorvaraSingleBeamModel m in Models)
            {
                if (m.GeneratedBy3Party)
                    return true;
            }

            return false;
        }

        public void SetProjectDetails(
              string description
            , string companyName
            , string clientName
            , string reference,
            string jobNo
            , string engineer 
            , LorvaraCellBeamProjectType projectType
            , LorvaraDesignCodeType designCode
            , LorvaraECAnnexType annexType)
        {
            // The flag stays set while every setter below runs, so each OnChanged those setters
            // raise sees it set; it is cleared once Description has been assigned.
            m_DeactivateChangeEvent = true;

            CompanyName = companyName;
            ClientName = clientName;
            Reference = reference;
            JobNo = jobNo;
            Engineer = engineer;
            // ProjectType is a plain auto-property, so no change args are built for it.
            ProjectType = projectType;
            DesignCode = designCode;
            ECAnnexType = annexType;
            Description = description;

            m_DeactivateChangeEvent = false;
        }

        /// <summary>
        /// Reads the backing fields directly and always returns true; ProjectType is not among the
        /// outputs.
        /// </summary>
        public bool GetProjectDetails(
            out string description
            , out string companyName
            , out string clientName
            , out string reference
            , out string jobNo
            , out string engineer 
            , out LorvaraDesignCodeType designCode
            , out LorvaraECAnnexType annexType)
        {
            companyName = m_CompanyName;
            clientName = m_ClientName;
            reference = m_Reference;
            jobNo = m_JobNo;
            engineer = m_Engineer;
            description = Description;
            designCode = m_DesignCode;
            annexType = m_ECAnnexType;
            return true;
        }

        public LorvaraCellBeamModelGroup GetGroupByGUID(LorvaraCellBeamModelGroup root, string gUID)
        {
            // A GUID equal to the project's own stands for the root level and gives null, the same
            // result as when no group matches, so the two cases cannot be told apart by the return
            // value.
            if (GUID.ToString() == gUID)
            {
                //  In this case we're looking for the root
                return null;
            }
            else
            {
                // Depth first: each group is checked, then its whole subtree, before the next
                // sibling. Example: with top-level groups A (holding A1) and B, the order visited
                // is A, A1, B.
                foreach (LorvaraCellBeamModelGroup g in root == null ? ModelGroups : root.SubModelGroups)
                {
                    if (g.GUID.ToString() == gUID)
                    {
                        return g;
                    }

                    LorvaraCellBeamModelGroup s = GetGroupByGUID(g, gUID);
                    if (s != null)
                        return s;
                }
            }
            return null;
        }

        /// <summary>
        /// A null parent means the top level; null comes back only when ModelGroups is null. The
        /// array is a copy, so callers can walk it while the collection itself changes.
        /// </summary>
        public LorvaraCellBeamModelGroup[] GetSubModelGroups(LorvaraCellBeamModelGroup parentGroup)
        {
            if (parentGroup == null)
            {
                if (ModelGroups == null)
                    return null;
                else return ModelGroups.ToArray();
            }
            return parentGroup.SubModelGroups.ToArray();
        }

        /// <summary>
        /// Returns the group whose SubModelGroups directly holds g. For a top-level g the answer is
        /// the null root, which is also the not-found result.
        /// </summary>
        public LorvaraCellBeamModelGroup GetParentGroup(LorvaraCellBeamModelGroup root, LorvaraCellBeamModelGroup g)
        {
            foreach (LorvaraCellBeamModelGroup x in GetSubModelGroups(root))
            {
                if (x == g)
                {
                    return root;
                }

                LorvaraCellBeamModelGroup s = GetParentGroup(x, g);
                if (s != null)
                    return s;
            }
            return null;
        }

        /// <summary>
        /// Matches models by their ModelGroup string: empty for the top level, else the parent's
        /// SerializableGUID. models stays null rather than an empty array when nothing matches, and
        /// the method returns true either way.
        /// </summary>
        public bool GetModelsInGroup(LorvaraCellBeamModelGroup parentGroup, out LorvaraSingleBeamModel[] models)
        {
            models = null;
            var result = new List<LorvaraSingleBeamModel>();

            foreach (LorvaraSingleBeamModel m in Models)
            {
                //  Loop through all the models and return only those which have the required group
                if (m != null)
                {
                    LorvaraSingleBeamModel m1 = m as LorvaraSingleBeamModel;
                    if (parentGroup == null)
                    {
                        if (m1.ModelGroup == "")
                        {
                            result.Add(m1);
                        }
                    }
                    else
                    {
                        if (m1.ModelGroup == parentGroup.SerializableGUID)
                        {
                            result.Add(m1);
                        }
                    }
                }
            }

            if (result.Count > 0)
                models = result.ToArray();

            return true;
        }

        public int PassedModels { get; set; }
        public int FailedModels { get; set; }
        /// <summary>
        /// Derived from the stored counts, so it is right only after UpdatePassedFailedModelCount
        /// has run on the current Models; any status other than success or failure counts here.
        /// Example: 10 models with 6 succeeded and 1 failed give 10 - (1 + 6) = 3.
        /// </summary>
        public int NotAnalysedModels { get { return Models.Count - (FailedModels + PassedModels); } }
        /// <summary>
        /// Recounts from zero over Models on every call, so counts from an earlier state are
        /// discarded.
        /// </summary>
        public void UpdatePassedFailedModelCount()
        {
            PassedModels = 0;
            FailedModels = 0;

            for (int z = 0; z < Models.Count; z++)
            {
                LorvaraCellBeamModelAnalysisStatus status = Models[z].AnalysisStatus;

                switch (status)
                {
                    case LorvaraCellBeamModelAnalysisStatus.ANALYSIS_SUCCEED:
                        PassedModels++;
                        break;
                    case LorvaraCellBeamModelAnalysisStatus.ANALYSIS_FAILED:
                        FailedModels++;
                        break;
                }
            }
        }

        /// <summary>
        /// Disposes the project and always returns true.
        /// </summary>
        public bool Close()
        {
            Dispose();
            return true;
        }

        /// <summary>
        /// Lists Models, the shared report settings and ModelGroups; Attachments and ArchivedModels
        /// are not in the list.
        /// </summary>
        protected override List<ILorvaraObjectBase> GetRelatedChilderen()
        {
            return new List<ILorvaraObjectBase>
                       {
                           Models,
                           SharedModelReportSetting,
                           ModelGroups,
                       };
        }

        /// <summary>
        /// The model is placed and indexed before it joins Models, so SetNewTreeIndex does not
        /// count it among its siblings and the ResetTreeIndex(null) inside MoveModelToGroup leaves
        /// its index as assigned. Null models are ignored.
        /// </summary>
        public void AddNewModel(LorvaraCellBeamModelGroup parentGroup, LorvaraSingleBeamModel model)
        {
            if (model != null)
            {
                MoveModelToGroup(parentGroup, model);
                Models.Add(model);
            }
        }

        public void MoveModelToGroup(LorvaraCellBeamModelGroup parentGroup, LorvaraSingleBeamModel model)
        {
            if (model != null)
            {
                // The index is computed at the target level before ModelGroup changes, so a model
                // coming from another group is not yet one of the siblings whose maximum is taken.
                // ResetTreeIndex(null) then renumbers the whole tree from the top level.
                SetNewTreeIndex(parentGroup, model);
                model.ModelGroup = parentGroup == null ? "" : parentGroup.SerializableGUID;
                ResetTreeIndex(null);
            }
        }

        public void AddNewModelGroup(string name, LorvaraCellBeamModelGroup parentGroup, out LorvaraCellBeamModelGroup group)
        {
            group = new LorvaraCellBeamModelGroup();
            group.Name = name;

            // Indexed before it is added, so SetNewTreeIndex sees only the existing siblings; no
            // reset follows here.
            SetNewTreeIndex(parentGroup, group);

            if (parentGroup != null)
            {
                parentGroup.SubModelGroups.Add(group);
            }
            else
            {
                // ModelGroups is recreated here if it was set to null; GetSubModelGroups already
                // returns null for that case, so the indexing step above still works.
                if (ModelGroups == null)
                    ModelGroups = new LorvaraObjCollectionBase<LorvaraCellBeamModelGroup>();
                ModelGroups.Add(group);
            }
        }

        public bool MoveModelGroupToOtherModelGroup(LorvaraCellBeamModelGroup newParentGroup, LorvaraCellBeamModelGroup groupToMove)
        {
            // A null old parent means the group sits at the top level; if the group is nowhere in
            // the tree, the overload below throws because ModelGroups does not contain it.
            LorvaraCellBeamModelGroup oldParentGroup = GetParentGroup(null, groupToMove);
            return MoveModelGroupToOtherModelGroup(newParentGroup, oldParentGroup, groupToMove);
        }

        public bool MoveModelGroupToOtherModelGroup(LorvaraCellBeamModelGroup newParentGroup
            , LorvaraCellBeamModelGroup oldParentGroup, LorvaraCellBeamModelGroup groupToMove)
        {
            // Only a direct child of oldParentGroup can be moved; otherwise
            // LorvaraCellBeamAppException is thrown before anything changes.
            LorvaraObjCollectionBase<LorvaraCellBeamModelGroup> relatedChildren = oldParentGroup == null ? ModelGroups : oldParentGroup.SubModelGroups;
            if (!relatedChildren.Contains(groupToMove))
                throw new LorvaraCellBeamAppException("The group you need to move is not a direct child to the old parent.");

            LorvaraCellBeamModelGroup item = groupToMove;
            relatedChildren.Remove(groupToMove);

            (newParentGroup == null ? ModelGroups : newParentGroup.SubModelGroups).Add(item);

            // The group is already in its new collection, so its own old last segment counts
            // toward the maximum. Example: moving a group indexed "0|2|4" under group "0|1" whose
            // children are "0|1|0" and "0|1|1" takes max(0, 1, 4) + 1 = 5, giving "0|1|5".
            SetNewTreeIndex(newParentGroup, item);

            // SetNewTreeIndex sets only the group's own index; these resets rewrite its
            // descendants' prefixes, and the final top-level reset recurses through the whole
            // tree.
            ResetTreeIndex(newParentGroup);
            ResetTreeIndex(oldParentGroup);
            ResetTreeIndex(null);
            return true;
        }

        /// <summary>
        /// Removes the group's models first, then each subgroup recursively, then the group itself
        /// from its parent's collection. The subgroups are copied with ToArray because each
        /// recursive call removes from the collection being walked.
        /// </summary>
        public bool RemoveModelGroup(LorvaraCellBeamModelGroup parentGroup, LorvaraCellBeamModelGroup group)
        {
            RemoveModelsInGroup(group);
            foreach (LorvaraCellBeamModelGroup child in group.SubModelGroups.ToArray())
                RemoveModelGroup(group, child);

            if (parentGroup == null)
                ModelGroups.Remove(group);
            else
                parentGroup.SubModelGroups.Remove(group);
            ResetTreeIndex(parentGroup);
            return true;
        }

        /// <summary>
        /// parentGroup is the group whose models are removed; null removes the top-level models.
        /// Each removal also renumbers the whole tree through RemoveModelFromProject.
        /// </summary>
        public bool RemoveModelsInGroup(LorvaraCellBeamModelGroup parentGroup)
        {
            LorvaraSingleBeamModel[] models;
            GetModelsInGroup(parentGroup, out models);
            if (models == null)
                return true;
            foreach (LorvaraSingleBeamModel model in models)
            {
                RemoveModelFromProject(model);
            }
            ResetTreeIndex(parentGroup);
            return true;
        }

        /// <summary>
        /// Removes the model from Models only, without adding it to ArchivedModels, and renumbers
        /// the full tree.
        /// </summary>
        public void RemoveModelFromProject(LorvaraSingleBeamModel model)
        {
            Models.Remove(model);
            ResetTreeIndex(null);
        }

        /// <summary>
        /// Places objToInsert at parentGroup's level just before or after relativeNode, first
        /// moving it to that level if it sits elsewhere, then renumbers every child of the level as
        /// prefix|position.
        /// </summary>
        public void Insert(
            LorvaraCellBeamModelGroup parentGroup, object relativeNode, object objToInsert, bool before)
        {
            object[] children = GetSortedTreeLevelChildren(parentGroup);

            // ignore the insertion request if the object being dragged is currently present in this level
            bool permitWork = true;
            // References are compared against the current level, so an object already here is only
            // reordered, not moved.
            foreach (object c in children)
            {
                if (c == objToInsert)
                {
                    permitWork = false;
                    break;
                }
            }

            // if the object is not at this level:

            if (permitWork)
            {
                // move it to this level
                if (objToInsert is LorvaraSingleBeamModel)
                    MoveModelToGroup(parentGroup, (LorvaraSingleBeamModel)objToInsert);

                if (objToInsert is LorvaraCellBeamModelGroup)
                    MoveModelGroupToOtherModelGroup(parentGroup, (LorvaraCellBeamModelGroup)objToInsert);

            }

            // resume insertion
            children = GetSortedTreeLevelChildren(parentGroup);
            // The list is rebuilt after the move so that it holds objToInsert at its new level.
            List<Object> inserted = new List<object>();
            inserted.AddRange(children);

            for (int q = 0; q < inserted.Count; q++)
            {
                // Removing objToInsert from a position before q shifts relativeNode left by one,
                // hence q--. Example: [A, B, C, D] inserting D before B: q = 1, D's position 3 is
                // not before it, D is removed and reinserted at 1, giving [A, D, B, C].
                if (relativeNode == inserted[q] && before)
                {
                    int p = inserted.IndexOf(objToInsert);
                    if (p >= 0 && p < q)
                        q--;
                    inserted.Remove(objToInsert);
                    inserted.Insert(q, objToInsert);
                    break;
                }
                else if (relativeNode == inserted[q] && (!before))
                {
                    // Example: [A, B, C, D] inserting A after C: q = 2, A's position 0 is before
                    // it so q becomes 1, removing A gives [B, C, D], C is not last so A goes to q
                    // + 1 = 2, giving [B, C, A, D].
                    int p = inserted.IndexOf(objToInsert);
                    if (p >= 0 && p < q)
                        q--;
                    inserted.Remove(objToInsert);
                    if (relativeNode == inserted[inserted.Count - 1])
                    {
                        inserted.Add(objToInsert);
                        break;
                    }
                    else
                    {
                        inserted.Insert(q + 1, objToInsert);
                        break;
                    }
                }
            }

            // When relativeNode is not found at this level the sorted order is kept and only
            // renumbered. Groups go through UpdateObjTreeIndex so their descendants' prefixes
            // follow the new number.
            for (int q = 0; q < inserted.Count; q++)
            {
                string newTreeIndex = parentGroup == null
                    ? "0|" + q
                    : parentGroup.TreeIndex + "|" + q;
                UpdateObjTreeIndex(newTreeIndex, inserted[q]);
            }

        }

        /// <summary>
        /// Renumbers the level in its current sorted order as prefix|0, prefix|1 and so on, closing
        /// gaps, and recurses into each subgroup after giving it its new index so its children take
        /// the new prefix. Example: top-level indexes "0|0", "0|4", "0|7" become "0|0", "0|1",
        /// "0|2". Objects with an empty index sort first and so take the lowest numbers.
        /// </summary>
        public void ResetTreeIndex(LorvaraCellBeamModelGroup parentGroup)
        {
            if (SuspendIndex)
                return;
            object[] allChildren = GetSortedTreeLevelChildren(parentGroup);

            for (int i = 0; i < allChildren.Length; i++)
            {
                string nu = parentGroup == null ? "0|" + i : parentGroup.TreeIndex + "|" + i;

                if (allChildren[i] is LorvaraSingleBeamModel)
                {
                    ((LorvaraSingleBeamModel)allChildren[i]).TreeIndex = nu;
                }

                if (allChildren[i] is LorvaraCellBeamModelGroup)
                {
                    ((LorvaraCellBeamModelGroup)allChildren[i]).TreeIndex = nu;
                    ResetTreeIndex((LorvaraCellBeamModelGroup)allChildren[i]);
                }
            }
        }

        /// <summary>
        /// Models take the new index directly; groups also rewrite the indexes of everything below
        /// them.
        /// </summary>
        public void UpdateObjTreeIndex(string newIndex, object obj)
        {
            if (obj is LorvaraSingleBeamModel)
                ((LorvaraSingleBeamModel)obj).TreeIndex = newIndex;

            if (obj is LorvaraCellBeamModelGroup)
                UpdateGroupTreeIndex(newIndex, (LorvaraCellBeamModelGroup)obj);
        }

        /// <summary>
        /// Example: a group "0|2" holding model "0|2|0" moved to "0|5" leaves the model at "0|5|0"
        /// and the group at "0|5". String.Replace rejects an empty old value, so a group with
        /// children needs a non-empty TreeIndex here.
        /// </summary>
        public void UpdateGroupTreeIndex(string newIndex, LorvaraCellBeamModelGroup theGroup)
        {
            // This deals with updating tree indexes of inserted groups
            // take the tree index at this level and replace it with the new level returned from this method (this relies on the fact that tree index is related to all the sub levels)
            string oldIndex = theGroup.TreeIndex;
            object[] allChildren = GetSortedTreeLevelChildren(theGroup);

            for (int i = 0; i < allChildren.Length; i++)
            {
                if (allChildren[i] is LorvaraSingleBeamModel)
                    ((LorvaraSingleBeamModel)allChildren[i]).TreeIndex = ((LorvaraSingleBeamModel)allChildren[i]).TreeIndex.Replace(oldIndex, newIndex);

                if (allChildren[i] is LorvaraCellBeamModelGroup)
                {
                    // don't forget that the new tree index must be also on all the levels of the group:
                    // the call sets the subgroup's index last, so its own old index still leads its children
                    UpdateGroupTreeIndex(((LorvaraCellBeamModelGroup)allChildren[i]).TreeIndex.Replace(oldIndex, newIndex), (LorvaraCellBeamModelGroup)allChildren[i]);
                }
            }

            theGroup.TreeIndex = newIndex;
        }

        /// <summary>
        /// Gives modelOrGroup the index one past the largest last segment among the level's
        /// non-empty indexes, without renumbering anything else. Example: under group "0|1" with
        /// children "0|1|0" and "0|1|3" the result is "0|1|4"; an empty level gives prefix|0.
        /// </summary>
        public void SetNewTreeIndex(
            LorvaraCellBeamModelGroup parentGroup, object modelOrGroup)
        {
            if (SuspendIndex)
                return;
            object[] allChildren = GetSortedTreeLevelChildren(parentGroup);

            int previousViewIndex = -1;

            foreach (object o in allChildren)
            {
                string ti = "";

                if (o is LorvaraSingleBeamModel)
                {
                    ti = ((LorvaraSingleBeamModel)o).TreeIndex;
                }

                if (o is LorvaraCellBeamModelGroup)
                {
                    ti = ((LorvaraCellBeamModelGroup)o).TreeIndex;
                }

                if (ti != "")
                {
                    string[] ticonv = ti.Split('|');
                    // int.Parse throws FormatException if the last segment is not a whole number.
                    int tiend = int.Parse(ticonv[ticonv.Length - 1]);
                    if (previousViewIndex < tiend)
                        previousViewIndex = tiend;
                }
            }
            string newTreeIndex = parentGroup == null
                                          ? "0|" + (previousViewIndex + 1)
                                          : parentGroup.TreeIndex + "|" + (previousViewIndex + 1);

            if (modelOrGroup is LorvaraCellBeamModelGroup)
                ((LorvaraCellBeamModelGroup)modelOrGroup).TreeIndex = newTreeIndex;
            if (modelOrGroup is LorvaraSingleBeamModel)
                ((LorvaraSingleBeamModel)modelOrGroup).TreeIndex = newTreeIndex;
        }

        /// <summary>
        /// Collects the level's models, then its subgroups, and sorts them together by tree index.
        /// List.Sort is not stable, so objects with equal indexes may come out in any order.
        /// </summary>
        private object[] GetSortedTreeLevelChildren(LorvaraCellBeamModelGroup parentGroup)
        {
            LorvaraSingleBeamModel[] oModels;
            GetModelsInGroup(parentGroup, out oModels);
            LorvaraCellBeamModelGroup[] subGrps = GetSubModelGroups(parentGroup);

            var allChildren = new List<object>();
            if (oModels != null)
                foreach (LorvaraSingleBeamModel m in oModels)
                {
                    allChildren.Add(m);
                }
            if (subGrps != null)
                foreach (LorvaraCellBeamModelGroup g in subGrps)
                {
                    allChildren.Add(g);
                }

            allChildren.Sort(CompareTreeIndex);
            return allChildren.ToArray();
        }

        public static int CompareTreeIndex(object x, object y)
        {
            // Needed to tweak this so that modelGroups are not removed if their tree index is "" 
            // ie. that if an object has tree index of "" and one has one with a value then the 
            // object without a tree index is messed up with the others but the others are left alone

            string xStr = "";
            string yStr = "";
            if (x is LorvaraSingleBeamModel)
                xStr = ((LorvaraSingleBeamModel)x).TreeIndex;

            if (x is LorvaraCellBeamModelGroup)
                xStr = ((LorvaraCellBeamModelGroup)x).TreeIndex;

            if (y is LorvaraSingleBeamModel)
                yStr = ((LorvaraSingleBeamModel)y).TreeIndex;

            if (y is LorvaraCellBeamModelGroup)
                yStr = ((LorvaraCellBeamModelGroup)y).TreeIndex;

            // Objects that are neither models nor groups, and null indexes, count as empty; empty
            // indexes sort before non-empty ones.
            if (xStr == yStr) return 0;
            if (String.IsNullOrEmpty(xStr) && String.IsNullOrEmpty(yStr)) return 0;
            if (String.IsNullOrEmpty(xStr) && !String.IsNullOrEmpty(yStr)) return -1;
            if (!String.IsNullOrEmpty(xStr) && String.IsNullOrEmpty(yStr)) return 1;

            try
            {
                string[] aPts = xStr.Split('|');
                string[] bPts = yStr.Split('|');

                // Segments are compared as integers at the first difference, so "0|9" sorts before
                // "0|10", the reverse of an ordinal string comparison. Only the shared leading
                // segments are compared, so "0|1" and "0|1|2" compare equal.
                for (int p = Math.Min(aPts.Length, bPts.Length), i = 0; i < p; i++)
                {
                    if (aPts[i] != bPts[i])
                    {
                        return int.Parse(aPts[i]) < int.Parse(bPts[i]) ? -1 : 1;
                    }
                }
            }
            catch
            {
                // A segment that fails int.Parse makes the pair compare equal instead of throwing.
                return 0;
            }
            return 0;
        }
    }
}
