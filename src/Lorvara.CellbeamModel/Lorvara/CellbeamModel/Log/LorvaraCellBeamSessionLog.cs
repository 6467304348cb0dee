/*
 * Records property-change events of a single-beam model as a session log that XmlSerializer can
 * write, grouped by input category. Log takes a LorvaraChangeEventArgs and chooses a container
 * type and a display name, mostly from the event's property name and in some cases from its class
 * type or sender. It reformats the values where needed and passes them to ModifiedItem, NewItem or
 * RemoveItem. Those three helpers share m_LastNode, so consecutive entries of the same category go
 * into one container, and a change of category appends a new container to LogItems. If an
 * exception is thrown while an event is handled, the change is recorded instead in a Failed
 * container with its raw values.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.Core.Enums;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Utility;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelData.Bay;

namespace Lorvara.CellbeamModel.Log
{
    /// <summary>
    /// Each instance holds the entries of one session. Log is the only public method, and the only
    /// code shown here that writes LogItems and m_LastNode. The helpers read m_LastNode and then
    /// update it and LogItems without any locking.
    /// </summary>
    public class LorvaraCellBeamSessionLog
    {
       #region Properties

		/// <summary>
		/// Set from the local clock when the object is constructed, and written by XmlSerializer as
		/// the Date attribute of this object's element. When a log is deserialized, a stored Date
		/// attribute replaces this initial value.
		/// </summary>
		[XmlAttribute("Date")]
		public DateTime CurrentSessionData = DateTime.Now;

		/// <summary>
		/// Each XmlArrayItem maps one container runtime type to its element name. XmlSerializer
		/// rejects a derived type that is not listed, so any container type that Log creates must
		/// also appear here. The base type maps to UnknownContainer, which is what the final else
		/// branch of Log produces. The array element itself takes the field name.
		/// </summary>
		[XmlArray]
		[XmlArrayItem(typeof(LorvaraCellBeamGeneralInfoLog), ElementName = "GeneralDetails")]
		[XmlArrayItem(typeof(LorvaraCellBeamGeneralArrangementLog), ElementName = "GeneralArr")]
		[XmlArrayItem(typeof(LorvaraCellBeamFloorLoadingLog), ElementName = "FloorOrRoofLoading")]
		[XmlArrayItem(typeof(LorvaraCellBeamSlabDetailsLog), ElementName = "SlabDetails")]
		[XmlArrayItem(typeof(LorvaraCellBeamStudsLog), ElementName = "Studs")]
		[XmlArrayItem(typeof(LorvaraCellBeamMiscLog), ElementName = "Misc")]
		[XmlArrayItem(typeof(LorvaraCellBeamAutomationLog), ElementName = "Automation")]
		[XmlArrayItem(typeof(LorvaraCellBeamGeneralBeamInfoLog), ElementName = "BeamGeneralInfo")]
		[XmlArrayItem(typeof(LorvaraCellBeamEndForcesAndMomentsLog), ElementName = "EndForcesAndMoments")]
		[XmlArrayItem(typeof(LorvaraCellBeamRestraintsLog), ElementName = "Restraints")]
		[XmlArrayItem(typeof(LorvaraCellBeamAdditionaLoadsLog), ElementName = "AdditionaLoads")]
		[XmlArrayItem(typeof(LorvaraCellBeamLoadCombLog), ElementName = "LoadComb")]
		[XmlArrayItem(typeof(LorvaraCellBeamProfileLog), ElementName = "Profile")]
		[XmlArrayItem(typeof(LorvaraCellBeamProfileSpecialsLog), ElementName = "Specials")]
		[XmlArrayItem(typeof(LorvaraCellBeamFailedLog), ElementName = "Failed")]
		[XmlArrayItem(typeof(LorvaraCellBeamContainerElement), ElementName = "UnknownContainer")]
		public List<LorvaraCellBeamContainerElement> LogItems = new List<LorvaraCellBeamContainerElement>();

		/// <summary>
		/// The container that received the most recent entry; it is what lets a following entry of
		/// the same category join it. It starts null, so the first entry always creates a
		/// container. It is private, so XmlSerializer does not write it, and after deserialization
		/// the next entry opens a new container even if its category matches the last one.
		/// </summary>
		LorvaraCellBeamContainerElement m_LastNode = null;

		#endregion

		#region Private Methodes

		/// <summary>
		/// Overload for events whose values need no reformatting. It passes e.OldValue and
		/// e.NewValue unchanged to the object-based overload below, where enum names and null
		/// handling are applied.
		/// </summary>
		private void ModifiedItem<T, C>(LorvaraChangeEventArgs e, string displayText)
			where T : LorvaraCellBeamContainerElement, new()
			where C : LorvaraCellBeamLogModifiedItem, new()
		{
			ModifiedItem<T, C>(e.OldValue, e.NewValue, displayText);
		}

		/// <summary>
		/// Appends an old/new entry to the current container when its runtime type is exactly T.
		/// Otherwise it starts a new T at the end of LogItems. The match is on the exact type, so a
		/// subclass of T starts a new container. Interleaved categories A, B, A produce three
		/// containers, not two. A null value is stored as an empty string, an enum value under its
		/// declared name and any other value through ToString().
		/// </summary>
		private void ModifiedItem<T, C>(object oldValue, object newValue, string displayText)
			where T : LorvaraCellBeamContainerElement, new()
			where C : LorvaraCellBeamLogModifiedItem, new()
		{
			T t = m_LastNode != null && m_LastNode.GetType() == typeof(T) ?
				(T)m_LastNode :
				new T();
			C item = new C();
			item.Name = displayText;
			item.OldValue = oldValue is Enum o ? o.GetDeclaredName() : oldValue != null ? oldValue.ToString() : "";
			item.NewValue = newValue is Enum n ? n.GetDeclaredName() : newValue != null ? newValue.ToString() : "";

			t.Logs.Add(item);
			if (t != m_LastNode)
			{
				// t is either the current container, already in LogItems, or a freshly created
				// one. Only the fresh one is appended, so a reused container is never listed
				// twice. The lines after this point m_LastNode at the list's last element, which
				// is t in both cases.
				LogItems.Add(t);
			}
			if (LogItems.Count > 0)
				m_LastNode = LogItems[LogItems.Count - 1];
		}

		/// <summary>
		/// Records an addition that carries only a Value, with the same container rule as
		/// ModifiedItem: reuse m_LastNode when its runtime type is exactly T, otherwise append a
		/// new T. The value is e.NewValue through ToString, or an empty string for null. There is
		/// no enum-name lookup here, and every caller in Log passes a string it has already
		/// formatted.
		/// </summary>
		private void NewItem<T, C>(LorvaraChangeEventArgs e, string displayText)
			where T : LorvaraCellBeamContainerElement, new()
			where C : LorvaraCellBeamLogNewItem, new()
		{
			T t = m_LastNode != null && m_LastNode.GetType() == typeof(T) ?
				(T)m_LastNode :
				new T();
			C item = new C();
			item.Name = displayText;
			item.Value = e.NewValue != null ? e.NewValue.ToString() : "";
			t.Logs.Add(item);
			if (t != m_LastNode)
			{
				// Because only a newly created container is appended, a run of same-category items
				// shares one entry. For example, after the TransverseCount change opens a
				// LorvaraCellBeamGeneralArrangementLog, the AddTransBeam entries for three added
				// beams all land in that same container.
				LogItems.Add(t);
			}
			if (LogItems.Count > 0)
				m_LastNode = LogItems[LogItems.Count - 1];
		}

		/// <summary>
		/// Records a removal that holds only OldValue, read from e.OldValue through ToString, or an
		/// empty string for null. e.NewValue is not read at all. Grouping follows the same
		/// exact-runtime-type rule as the other two helpers.
		/// </summary>
		private void RemoveItem<T, C>(LorvaraChangeEventArgs e, string displayText)
			where T : LorvaraCellBeamContainerElement, new()
			where C : LorvaraCellBeamLogRemoveItem, new()
		{
			T t = m_LastNode != null && m_LastNode.GetType() == typeof(T) ?
				(T)m_LastNode :
				new T();
			C item = new C();
			item.Name = displayText;
			item.OldValue = e.OldValue != null ? e.OldValue.ToString() : "";
			t.Logs.Add(item);
			if (t != m_LastNode)
			{
				// Same append-once rule. A removal that directly follows a modification of the
				// same category shares that modification's container.
				LogItems.Add(t);
			}
			if (LogItems.Count > 0)
				m_LastNode = LogItems[LogItems.Count - 1];
		}

		#endregion

        /// <summary>
        /// Writes a Change Event Message to the input log
        /// </summary>
        public void Log(LorvaraSingleBeamModel model, Object sender, LorvaraChangeEventArgs e)
        {
            // Everything from the pause check to the last branch runs inside this try, so any
            // exception ends in the catch below. Examples are the (Double) unboxing in the
            // unit-converted branches with a null or non-double value, and the cast to
            // LorvaraCellBeamChangeEventArgs for Tag when e is another args type. Entries added
            // earlier in the same call stay in LogItems. For example, a count entry written before
            // a later cast fails is followed by a Failed entry.
            try
            {
                // Static switch checked on every call. While it is set, the method returns before
                // any entry is made, not even a Failed one, so changes made in that window leave
                // no trace in this log.
                if (LorvaraCellBeamChangesLogger.PauseLogging)
                    return;

                // The else-if chain below stops at the first test that is true, so order decides
                // the result wherever two name constants might hold the same string. Branches that
                // also test e.ClassType tie a shared property name, such as Name or LoadType, to
                // one owner. This first test needs ClassType to be exactly LorvaraSingleBeamModel.
                // The Description test uses IsSubclassOf, which is false for the type itself and
                // true only for derived types. A name that matches no branch falls through to the
                // final else.
                if (e.ClassType == typeof(LorvaraSingleBeamModel) && e.Name == LorvaraSingleBeamModel.__Name) //Model: GeneralDetails
                    ModifiedItem<LorvaraCellBeamGeneralInfoLog, LorvaraCellBeamLogModifiedItem>(e, "Name");
                else if (e.ClassType.IsSubclassOf(typeof(LorvaraSingleBeamModel)) && e.Name == LorvaraSingleBeamModel.__Description)
                    ModifiedItem<LorvaraCellBeamGeneralInfoLog, LorvaraCellBeamLogModifiedItem>(e, "Description");
                else if (e.Name == LorvaraSingleBeamModel.__CompanyName)
                    ModifiedItem<LorvaraCellBeamGeneralInfoLog, LorvaraCellBeamLogModifiedItem>(e, "CompanyName");
                else if (e.Name == LorvaraSingleBeamModel.__ClientName)
                    ModifiedItem<LorvaraCellBeamGeneralInfoLog, LorvaraCellBeamLogModifiedItem>(e, "ClientName");
                else if (e.Name == LorvaraSingleBeamModel.__Reference)
                    ModifiedItem<LorvaraCellBeamGeneralInfoLog, LorvaraCellBeamLogModifiedItem>(e, "Reference");
                else if (e.Name == LorvaraSingleBeamModel.__ProjectReference)
                    ModifiedItem<LorvaraCellBeamGeneralInfoLog, LorvaraCellBeamLogModifiedItem>(e, "ProjectReference");
                else if (e.Name == LorvaraSingleBeamModel.__JobNo)
                    ModifiedItem<LorvaraCellBeamGeneralInfoLog, LorvaraCellBeamLogModifiedItem>(e, "JobNo");
                else if (e.Name == LorvaraSingleBeamModel.__Engineer)
                    ModifiedItem<LorvaraCellBeamGeneralInfoLog, LorvaraCellBeamLogModifiedItem>(e, "Engineer");
                else if (e.Name == LorvaraSingleBeamModel.__Revision)
                    ModifiedItem<LorvaraCellBeamGeneralInfoLog, LorvaraCellBeamLogModifiedItem>(e, "Revision");

                else if (e.Name == LorvaraSingleBeamModel.__ConstructionType) //Model: GeneralArrangement
                    ModifiedItem<LorvaraCellBeamGeneralArrangementLog, LorvaraCellBeamLogModifiedItem>(e, "ConstructionType");
                else if (e.Name == LorvaraBeamElement.__EdgeElement)
                    ModifiedItem<LorvaraCellBeamGeneralArrangementLog, LorvaraCellBeamLogModifiedItem>(e, "EdgeElement");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfile.__Span)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.MMToM((Double)e.OldValue, 2), LorvaraUnitConverter.MMToM((Double)e.NewValue, 2), "Span");

                else if (e.Name == LorvaraSingleBeamModel.__FloorSide1Spacing)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.MMToM((Double)e.OldValue, 2), LorvaraUnitConverter.MMToM((Double)e.NewValue, 2), "FloorSide1Spacing");
                else if (e.Name == LorvaraSingleBeamModel.__FloorSide2Spacing)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.MMToM((Double)e.OldValue, 2), LorvaraUnitConverter.MMToM((Double)e.NewValue, 2), "FloorSide2Spacing");
                else if (e.Name == LorvaraSingleBeamModel.__Side1Perpendicular)
                    ModifiedItem<LorvaraCellBeamGeneralArrangementLog, LorvaraCellBeamLogModifiedItem>(e, "Side1Perpendicular");
                else if (e.Name == LorvaraSingleBeamModel.__Side2Perpendicular)
                    ModifiedItem<LorvaraCellBeamGeneralArrangementLog, LorvaraCellBeamLogModifiedItem>(e, "Side2Perpendicular");
                else if (e.Name == LorvaraTransverseBeam.__Location)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.MMToM((Double)e.OldValue, 2), LorvaraUnitConverter.MMToM((Double)e.NewValue, 2), "Location");

                else if (e.Name == LorvaraTransverseBeam.__Mass)
                    ModifiedItem<LorvaraCellBeamGeneralArrangementLog, LorvaraCellBeamLogModifiedItem>(e, "Mass");
                else if (e.Name == LorvaraTransverseBeam.__Side)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(e, "Side");
                else if (e.Name == LorvaraSingleBeamModel.__TransverseBeamCount)
                {
                    // For TransverseBeamCount the event carries the full old and new
                    // LorvaraTransverseBeam arrays rather than numbers. Both must be non-null,
                    // because their Length is read below.
                    LorvaraTransverseBeam[] oldVal = (LorvaraTransverseBeam[])e.OldValue;
                    LorvaraTransverseBeam[] newVal = (LorvaraTransverseBeam[])e.NewValue;
                    // The two lengths are wrapped in a new event named TransverseCount so that the
                    // count change is logged first. For example, going from 3 beams to 2 logs old
                    // 3 and new 2.
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "TransverseCount", oldVal.Length, newVal.Length);
                    ModifiedItem<LorvaraCellBeamGeneralArrangementLog, LorvaraCellBeamLogModifiedItem>(e2, e2.Name);

                    // Holds the beams present on one side but not the other. Only one direction is
                    // computed per event: the removed beams when the array shrank, otherwise the
                    // added ones.
                    List<LorvaraTransverseBeam> tranBeams = new List<LorvaraTransverseBeam>();
                    // Equal lengths take the else branch. With old [A, B] and new [A, C], C is
                    // reported as added and B is not reported as removed.
                    if (oldVal.Length > newVal.Length)
                    {
                        // Start from the old array and strike out each beam still present in the
                        // new one.
                        tranBeams.AddRange(oldVal);
                        // List.Remove deletes the first element equal to its argument and does
                        // nothing when none is found. With old [A, B, C] and new [A, C], only B
                        // remains after this loop.
                        for (int i = 0; i < newVal.Length; i++)
                            tranBeams.Remove(newVal[i]);
                        // Each leftover beam gets its own RemoveTransBeam entry, described by its
                        // Mass, Side and Location, in the order of the old array.
                        for (int i = 0; i < tranBeams.Count; i++)
                        {
                            LorvaraChangeEventArgs e3 = new LorvaraChangeEventArgs(e.ClassType, "RemoveTransBeam", String.Format("mass={0} sides={1} location={2}", tranBeams[i].Mass, tranBeams[i].Side, tranBeams[i].Location), "");
                            // The description sits in the old-value position, which is the only
                            // value RemoveItem reads. These entries follow the count entry of the
                            // same category, so they share its container.
                            RemoveItem<LorvaraCellBeamGeneralArrangementLog, LorvaraCellBeamLogRemoveItem>(e3, e3.Name);
                        }
                    }
                    else
                    {
                        // Mirror of the removal branch: start from the new array and strike out
                        // each old beam, so the leftovers are the beams that were added. A growth
                        // from 2 to 4 beams normally leaves two beams here.
                        tranBeams.AddRange(newVal);
                        for (int i = 0; i < oldVal.Length; i++)
                            tranBeams.Remove(oldVal[i]);
                        for (int i = 0; i < tranBeams.Count; i++)
                        {
                            // The description goes in the new-value position because NewItem reads
                            // only e.NewValue.
                            LorvaraChangeEventArgs e3 = new LorvaraChangeEventArgs(e.ClassType, "AddTransBeam", "", String.Format("mass={0} sides={1} location={2}", tranBeams[i].Mass, tranBeams[i].Side, tranBeams[i].Location));
                            NewItem<LorvaraCellBeamGeneralArrangementLog, LorvaraCellBeamLogNewItem>(e3, e3.Name);
                        }
                    }
                }

                else if (e.Name == LorvaraSingleBeamModel.__ImposedOccupancyLoad) //Model: loadings
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.OldValue, 2), LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.NewValue, 2), "ImposedOccupancy");
                else if (e.Name == LorvaraSingleBeamModel.__ImposedPartitionsLoad)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.OldValue, 2), LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.NewValue, 2), "ImposedPartition");
                else if (e.Name == LorvaraSingleBeamModel.__NonStrcturalScreedLoad)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.OldValue, 2), LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.NewValue, 2), "NonStrcturalScreed");
                else if (e.Name == LorvaraSingleBeamModel.__CeilingServiecesFinishesLoad)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.OldValue, 2), LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.NewValue, 2), "CeilingServiecesFinishes");
                else if (e.Name == LorvaraSingleBeamModel.__MinDeadLoad)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.OldValue, 2), LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.NewValue, 2), "MinDeadLoad");
                else if (e.Name == LorvaraSingleBeamModel.__ConstructionLoad)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.OldValue, 2), LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.NewValue, 2), "Construction");
                else if (e.Name == LorvaraSingleBeamModel.__SnowLoad)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.OldValue, 2), LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.NewValue, 2), "Snow");
                else if (e.Name == LorvaraSingleBeamModel.__WindUpLoad)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.OldValue, 2), LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.NewValue, 2), "WindUp");
                else if (e.Name == LorvaraSingleBeamModel.__WindDownLoad)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.OldValue, 2), LorvaraUnitConverter.NOverMM2TokNOverM2((Double)e.NewValue, 2), "WindDown");

                else if (e.Name == LorvaraSingleBeamModel.__SlabDetails) //Model: slabdetails
                {
                    // A slab change replaces the whole slab object. Only its type is logged as a
                    // modification, and both values are cast to LorvaraSlabBase.
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "SlabType", ((LorvaraSlabBase)e.OldValue).SlabType, ((LorvaraSlabBase)e.NewValue).SlabType);
                    // The type entry is written before any deck details, so for a decking slab
                    // both entries go into the same slab-details container.
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e2, e2.Name);

                    // Only a new decking slab gets a deck entry. The old slab's deck is not
                    // described, and a change away from decking adds nothing beyond the type
                    // entry. The cast below assumes any slab reporting ConcreteDecking is a
                    // LorvaraConcreteDeckingSlab; otherwise it throws and the change is logged as
                    // Failed after the type entry.
                    if (((LorvaraSlabBase)e.NewValue).SlabType == LorvaraSlabType.ConcreteDecking)
                    {
                        // Deck must be non-null, since ten of its properties are read for the
                        // summary.
                        LorvaraSteelDeck deckInfo = ((LorvaraConcreteDeckingSlab)e.NewValue).Deck;
                        // Ten deck properties are listed in a fixed key=value order separated by
                        // spaces. Each value takes its default string form, with no unit
                        // conversion.
                        String displayedInfo = string.Format("country={0} profilename={1} thickness={2} grade={3} weight={4} depth={5} depthplusstiff={6} troughspacing={7} crestwidth={8} troughwidth={9}", deckInfo.Country, deckInfo.Name, deckInfo.SheetThickness, deckInfo.YieldingStrength, deckInfo.Weight, deckInfo.OverallDepthExcludingCrestStiffener, deckInfo.OverallDepthIncludingCrestStiffener, deckInfo.TroughSpacing, deckInfo.CrestWidth, deckInfo.TroughWidth);
                        // The summary sits in the new-value position with an empty old value,
                        // which is the form NewItem reads.
                        e2 = new LorvaraChangeEventArgs(e.ClassType, "DeckDetails", "", displayedInfo);
                        NewItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogNewItem>(e2, e2.Name);
                    }
                }
                else if (e.Name == LorvaraConcreteSlabBase.__ConcreteGrade)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "ConcreteGrade");
                else if (e.Name == LorvaraConcreteSlabBase.__CubeStrength)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "CubeStrength");
                else if (e.Name == LorvaraConcreteSlabBase.__CylinderStrength)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "CylinderStrength");
                else if (e.Name == LorvaraConcreteSlabBase.__Depth)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "Depth");
                else if (e.Name == LorvaraConcreteSlabBase.__ConcreteWetDensity)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "ConcreteWetDensity");
                else if (e.Name == LorvaraConcreteSlabBase.__ConcreteDryDensity)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "ConcreteDryDensity");
                else if (e.Name == LorvaraConcreteSlabBase.__AlphaS)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "AlphaS");
                else if (e.Name == LorvaraConcreteSlabBase.__AlphaL)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "AlphaL");
                else if (e.Name == LorvaraConcreteSlabBase.__MeshType)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "MeshType");
                else if (e.Name == LorvaraConcreteSlabBase.__Meshpy)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "Meshpy");
                else if (e.Name == LorvaraConcreteSlabBase.__MeshArea)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "MeshArea");
                else if (e.Name == LorvaraConcreteSlabBase.__ConcreteType)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "ConcreteType");

                else if (e.Name == LorvaraSlabOpening.__Length)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "OpLength");
                else if (e.Name == LorvaraSlabOpening.__Width)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "OpWidth");
                else if (e.Name == LorvaraSlabOpening.__X)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "OpX");
                else if (e.Name == LorvaraSlabOpening.__Y)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "OpY");
                else if (e.Name == LorvaraSlabOpening.__Side)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "OpSide");
                else if (e.Name == LorvaraSlabOpeningImplementation.__SlabOpeningCount)
                {
                    // Same array-difference scheme as for transverse beams. The event carries the
                    // old and new LorvaraSlabOpening arrays, and both must be non-null.
                    LorvaraSlabOpening[] oldVal = (LorvaraSlabOpening[])e.OldValue;
                    LorvaraSlabOpening[] newVal = (LorvaraSlabOpening[])e.NewValue;
                    // The OpeningCount entry records the two lengths, for example 1 and 2 when one
                    // opening is added.
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "OpeningCount", oldVal.Length, newVal.Length);
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e2, e2.Name);

                    List<LorvaraSlabOpening> openings = new List<LorvaraSlabOpening>();
                    // A shorter new array reports removals only. Equal or greater length reports
                    // additions only.
                    if (oldVal.Length > newVal.Length)
                    {
                        openings.AddRange(oldVal);
                        // Matching uses the default equality of LorvaraSlabOpening through
                        // List.Remove, so that type's Equals decides whether an opening in both
                        // arrays counts as the same one.
                        for (int i = 0; i < newVal.Length; i++)
                            openings.Remove(newVal[i]);
                        for (int i = 0; i < openings.Count; i++)
                        {
                            // Each removed opening is described by its Length, Width, X, Y and
                            // Side values, written without unit conversion.
                            LorvaraChangeEventArgs e3 = new LorvaraChangeEventArgs(e.ClassType, "RemoveOpening", String.Format("Length={0} Width={1} X={2} Y={3} Side={4}", openings[i].Length, openings[i].Width, openings[i].X, openings[i].Y, openings[i].Side), "");
                            RemoveItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogRemoveItem>(e3, e3.Name);
                        }
                    }
                    else
                    {
                        // Addition side: new openings minus old ones, each reported as AddOpening
                        // with its description in the new-value position.
                        openings.AddRange(newVal);
                        for (int i = 0; i < oldVal.Length; i++)
                            openings.Remove(oldVal[i]);
                        for (int i = 0; i < openings.Count; i++)
                        {
                            LorvaraChangeEventArgs e3 = new LorvaraChangeEventArgs(e.ClassType, "AddOpening", "", String.Format("Length={0} Width={1} X={2} Y={3} Side={4}", openings[i].Length, openings[i].Width, openings[i].X, openings[i].Y, openings[i].Side));
                            NewItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogNewItem>(e3, e3.Name);
                        }
                    }
                }

                else if (e.Name == LorvaraConcreteDeckingSlab.__Deck) //Model: decks
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "Deck");
                else if (e.Name == LorvaraSteelDeck.__PublicId)
                { } // no op
                else if (e.ClassType.IsSubclassOf(typeof(LorvaraSteelDeck))
                    && e.Name == LorvaraSteelDeck.__Name)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "Name");
                else if (e.Name == LorvaraConcreteDeckingSlab.__StandardDeck)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "StandardDeck");
                else if (e.Name == LorvaraConcreteDeckingSlab.__ProppedDeck)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "ProppedDeck");
                else if (e.Name == LorvaraConcreteDeckingSlab.__DeckVoidsFilled)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "DeckVoidsFilled");

                else if (e.ClassType.IsSubclassOf(typeof(LorvaraSteelDeck))
                    && e.Name == LorvaraSteelDeck.__Country)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "Country");
                else if (e.Name == LorvaraSteelDeck.__SheetThickness)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "SheetThickness");
                else if (e.Name == LorvaraSteelDeck.__YieldingStrength)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "YieldingStrength");
                else if (e.Name == LorvaraSteelDeck.__CrestWidth)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "CrestWidth");
                else if (e.Name == LorvaraSteelDeck.__Continuous)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "Continuous");
                else if (e.Name == LorvaraSteelDeck.__TroughWidth)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "TroughWidth");
                else if (e.Name == LorvaraSteelDeck.__TroughSpacing)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "TroughSpacing");
                else if (e.Name == LorvaraSteelDeck.__OverallDepthExcludingCrestStiffener)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "OverallDepthExcludingCrestStiffener");
                else if (e.Name == LorvaraSteelDeck.__TroughStiffenerCentersDistance)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "TroughStiffenerCentersDistance");
                else if (e.Name == LorvaraSteelDeck.__OverallDepthIncludingCrestStiffener)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "OverallDepthIncludingCrestStiffener");
                else if (e.Name == LorvaraSteelDeck.__Weight)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "Deckweight");
                else if (e.Name == LorvaraSteelDeck.__TroughStiffenerNumber)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "TroughStiffenerNumber");
                else if (e.Name == LorvaraSteelDeck.__TroughStiffenerWidth)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "TroughStiffenerWidth");

                else if (e.Name == LorvaraPUConcreteSlab.__UnitWeight)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "UnitWeight");
                else if (e.Name == LorvaraPUConcreteSlab.__UnitDepth)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "Unitdepth");
                else if (e.Name == LorvaraPUConcreteSlab.__Standard)
                    ModifiedItem<LorvaraCellBeamSlabDetailsLog, LorvaraCellBeamLogModifiedItem>(e, "PCStandard");

                else if (e.Name == LorvaraBeamElement.__StudArrangement) //Model: beams.selectedBeams.studArrangement
                { } // no op
                else if (e.ClassType.IsSubclassOf(typeof(LorvaraStudArrangement))
                    && e.Name == LorvaraStudArrangement.__Name)
                    ModifiedItem<LorvaraCellBeamStudsLog, LorvaraCellBeamLogModifiedItem>(e, "Name");
                else if (e.Name == LorvaraStudArrangement.__Type)
                    ModifiedItem<LorvaraCellBeamStudsLog, LorvaraCellBeamLogModifiedItem>(e, "Type");
                else if (e.Name == LorvaraStudArrangement.__Diameter)
                    ModifiedItem<LorvaraCellBeamStudsLog, LorvaraCellBeamLogModifiedItem>(e, "Diameter");
                else if (e.Name == LorvaraStudArrangement.__Cost)
                    ModifiedItem<LorvaraCellBeamStudsLog, LorvaraCellBeamLogModifiedItem>(e, "Cost");
                else if (e.Name == LorvaraStudArrangement.__UltimateTensileStrength)
                    ModifiedItem<LorvaraCellBeamStudsLog, LorvaraCellBeamLogModifiedItem>(e, "UltimateTensileStrength");
                else if (e.Name == LorvaraStudArrangement.__NumberInTroughOrGroup)
                {
                    // e2 is built from e, and both of its values are then overwritten with
                    // strings, so the helper receives text rather than arrays.
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e);
                    // A null array is treated as empty and yields an empty string. A value of any
                    // type other than double[] throws and is logged as Failed.
                    double[] oldVal = e.OldValue == null ? new double[0] : (double[])e.OldValue;
                    double[] newVal = e.NewValue == null ? new double[0] : (double[])e.NewValue;
                    e2.OldValue = "";
                    e2.NewValue = "";
                    // Joins with commas and no trailing separator: {2, 1, 3} becomes "2,1,3", and
                    // a single value gives just that value.
                    for (int i = 0; i < oldVal.Length; i++)
                        e2.OldValue += oldVal[i] + (i == oldVal.Length - 1 ? "" : ",");
                    for (int i = 0; i < newVal.Length; i++)
                        e2.NewValue += newVal[i] + (i == newVal.Length - 1 ? "" : ",");

                    // The display name is passed explicitly, so the name carried in e2 is not used
                    // for the entry.
                    ModifiedItem<LorvaraCellBeamStudsLog, LorvaraCellBeamLogModifiedItem>(e2, "NumberInTroughOrGroup");
                }
                else if (e.Name == LorvaraStudArrangement.__ZoneLengths)
                {
                    // Same joining as for NumberInTroughOrGroup, applied to zone lengths. For
                    // example, old null and new {1500, 2000} log "" and "1500,2000".
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e);
                    double[] oldVal = e.OldValue == null ? new double[0] : (double[])e.OldValue;
                    double[] newVal = e.NewValue == null ? new double[0] : (double[])e.NewValue;
                    e2.OldValue = "";
                    e2.NewValue = "";
                    for (int i = 0; i < oldVal.Length; i++)
                        e2.OldValue += oldVal[i] + (i == oldVal.Length - 1 ? "" : ",");
                    for (int i = 0; i < newVal.Length; i++)
                        e2.NewValue += newVal[i] + (i == newVal.Length - 1 ? "" : ",");
                    ModifiedItem<LorvaraCellBeamStudsLog, LorvaraCellBeamLogModifiedItem>(e2, "ZoneLengths");
                }
                else if (e.Name == LorvaraStudArrangement.__Height)
                    ModifiedItem<LorvaraCellBeamStudsLog, LorvaraCellBeamLogModifiedItem>(e, "Height");
                else if (e.Name == LorvaraStudArrangement.__Spacings)
                {
                    // Same joining again for stud spacings. Each array is formatted independently,
                    // so the old and new strings can hold different numbers of values.
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e);
                    double[] oldVal = e.OldValue == null ? new double[0] : (double[])e.OldValue;
                    double[] newVal = e.NewValue == null ? new double[0] : (double[])e.NewValue;
                    e2.OldValue = "";
                    e2.NewValue = "";
                    for (int i = 0; i < oldVal.Length; i++)
                        e2.OldValue += oldVal[i] + (i == oldVal.Length - 1 ? "" : ",");
                    for (int i = 0; i < newVal.Length; i++)
                        e2.NewValue += newVal[i] + (i == newVal.Length - 1 ? "" : ",");
                    ModifiedItem<LorvaraCellBeamStudsLog, LorvaraCellBeamLogModifiedItem>(e2, "Spacings");
                }

                else if (e.Name == LorvaraSingleBeamModel.__NaturalFreqLimit) //Model: beam.selectedBeams: misc
                    ModifiedItem<LorvaraCellBeamMiscLog, LorvaraCellBeamLogModifiedItem>(e, "NaturalFreqLimit");
                else if (e.Name == LorvaraSingleBeamModel.__UseOldVierendeelMethod)
                    ModifiedItem<LorvaraCellBeamMiscLog, LorvaraCellBeamLogModifiedItem>(e, "UseOldVierendeelMethod");
                else if (e.Name == LorvaraSingleBeamModel.__BuildingType)
                    ModifiedItem<LorvaraCellBeamMiscLog, LorvaraCellBeamLogModifiedItem>(e, "BuildingType");
                else if (e.Name == LorvaraSingleBeamModel.__Cat)
                    ModifiedItem<LorvaraCellBeamMiscLog, LorvaraCellBeamLogModifiedItem>(e, "Cat");
                else if (e.Name == LorvaraSingleBeamModel.__FireDesign)
                    ModifiedItem<LorvaraCellBeamMiscLog, LorvaraCellBeamLogModifiedItem>(e, "FireDesign");
                else if (e.Name == LorvaraSingleBeamModel.__ImposedAsPermanentRatio)
                    ModifiedItem<LorvaraCellBeamMiscLog, LorvaraCellBeamLogModifiedItem>(e, "ImposedAsPermanentRatio");
                else if (e.Name == LorvaraSingleBeamModel.__ImposedLoadReduction)
                    ModifiedItem<LorvaraCellBeamMiscLog, LorvaraCellBeamLogModifiedItem>(e, "ImposedLoadReduction");
                else if (e.Name == LorvaraSingleBeamModel.__ImposedDeflectionLimit)
                    ModifiedItem<LorvaraCellBeamMiscLog, LorvaraCellBeamLogModifiedItem>(e, "ImposedDeflectionLimit");

                else if (e.Name == LorvaraBeamElement.__CompositeDesign) //Model: beam.selectedBeams: generalbeaminfo
                    ModifiedItem<LorvaraCellBeamGeneralBeamInfoLog, LorvaraCellBeamLogModifiedItem>(e, "CompositeDesign");
                else if (e.Name == LorvaraBeamElement.__Cantilever)
                    ModifiedItem<LorvaraCellBeamGeneralBeamInfoLog, LorvaraCellBeamLogModifiedItem>(e, "Cantilever");
                else if (e.Name == LorvaraBeamElement.__Propped)
                    ModifiedItem<LorvaraCellBeamGeneralBeamInfoLog, LorvaraCellBeamLogModifiedItem>(e, "Propped");
                else if (e.Name == LorvaraCellBeamProfileAutomateOptionsBase.__AutomatedStatus)
                    ModifiedItem<LorvaraCellBeamAutomationLog, LorvaraCellBeamLogModifiedItem>(e, "AutomatedStatus");
                else if (e.Name == LorvaraCellBeamProfileAutomateOptionsBase.__AutomatedDepthOption)
                    ModifiedItem<LorvaraCellBeamAutomationLog, LorvaraCellBeamLogModifiedItem>(e, "AutomatedDepthOption");
                else if (e.Name == LorvaraCellBeamProfileAutomateOptionsBase.__AutomatedDiameterOption)
                    ModifiedItem<LorvaraCellBeamAutomationLog, LorvaraCellBeamLogModifiedItem>(e, "AutomatedDiameterOption");
                else if (e.Name == LorvaraCellBeamProfileAutomateOptionsBase.__AutomatedPitchOption)
                    ModifiedItem<LorvaraCellBeamAutomationLog, LorvaraCellBeamLogModifiedItem>(e, "AutomatedPitchOption");
                else if (e.Name == LorvaraCellBeamProfileAutomateOptionsBase.__CellPitch)
                    ModifiedItem<LorvaraCellBeamAutomationLog, LorvaraCellBeamLogModifiedItem>(e, "CellPitch");
                else if (e.Name == LorvaraCellBeamProfileAutomateOptionsBase.__Depth)
                    ModifiedItem<LorvaraCellBeamAutomationLog, LorvaraCellBeamLogModifiedItem>(e, "Depth");
                else if (e.Name == LorvaraCellBeamProfileAutomateOptionsBase.__Diameter)
                    ModifiedItem<LorvaraCellBeamAutomationLog, LorvaraCellBeamLogModifiedItem>(e, "Diameter");

                else if (e.Name == LorvaraBeamElement.__EndForcesAndMoments) //Model: EndForcesAndMoments
                {
                    // The end forces are passed on unchanged under the name EndForces, so the
                    // entry holds their ToString result, or an empty string for null.
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "EndForces", e.OldValue, e.NewValue);
                    ModifiedItem<LorvaraCellBeamEndForcesAndMomentsLog, LorvaraCellBeamLogModifiedItem>(e2, e2.Name);
                }
                else if (e.Name == LorvaraBeamRestraints.__Top || e.Name == LorvaraBeamRestraints.__Bottom || e.Name == LorvaraBeamRestraints.__Axial)
                { } //no op
                else if (e.Name == LorvaraBeamRestraints.__TopType)
                    ModifiedItem<LorvaraCellBeamRestraintsLog, LorvaraCellBeamLogModifiedItem>(e, "TopType");
                else if (e.Name == LorvaraBeamRestraints.__BottomType)
                    ModifiedItem<LorvaraCellBeamRestraintsLog, LorvaraCellBeamLogModifiedItem>(e, "BottomType");
                else if (e.Name == LorvaraBeamRestraints.__AxialType)
                    ModifiedItem<LorvaraCellBeamRestraintsLog, LorvaraCellBeamLogModifiedItem>(e, "AxialType");
                else if (e.Name == LorvaraBeamRestraints.__Ktop || e.Name == LorvaraBeamRestraints.__Kbot || e.Name == LorvaraBeamRestraints.__Kaxial)
                {
                    // Stiffness changes carry in each value an object array whose first element is
                    // a boxed Int32 index and whose second is the stiffness. Both arrays must be
                    // non-null and hold at least two elements.
                    Object[] oldVal = (Object[])e.OldValue;
                    Object[] newVal = (Object[])e.NewValue;
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e);
                    // Index i is shown as the pair i-(i+1) without one-based shifting: index 0
                    // with k 5 gives "span=0-1, k=5".
                    e2.OldValue = String.Format("span={0}-{1}, k={2}", (Int32)oldVal[0], (Int32)oldVal[0] + 1, oldVal[1]);
                    e2.NewValue = String.Format("span={0}-{1}, k={2}", (Int32)newVal[0], (Int32)newVal[0] + 1, newVal[1]);
                    // The three separate if statements choose the display name. The outer
                    // condition admits only these three names, so one of them always matches.
                    String name = "";
                    if (e.Name == LorvaraBeamRestraints.__Ktop)
                        name = "Ktop";
                    if (e.Name == LorvaraBeamRestraints.__Kbot)
                        name = "Kbot";
                    if (e.Name == LorvaraBeamRestraints.__Kaxial)
                        name = "Kaxial";
                    ModifiedItem<LorvaraCellBeamRestraintsLog, LorvaraCellBeamLogModifiedItem>(e2, name);
                }
                else if (e.Name == LorvaraBeamRestraints.__Distop || e.Name == LorvaraBeamRestraints.__Disbot || e.Name == LorvaraBeamRestraints.__Disaxial)
                {
                    // Distance changes use the same [index, value] layout, but the index is shown
                    // one-based: index 0 with value 1200 gives "index=1, LHS=1200".
                    Object[] oldVal = (Object[])e.OldValue;
                    Object[] newVal = (Object[])e.NewValue;
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e);
                    e2.OldValue = String.Format("index={0}, LHS={1}", (Int32)oldVal[0] + 1, oldVal[1]);
                    e2.NewValue = String.Format("index={0}, LHS={1}", (Int32)newVal[0] + 1, newVal[1]);
                    String name = "";
                    if (e.Name == LorvaraBeamRestraints.__Distop)
                        name = "Distop";
                    if (e.Name == LorvaraBeamRestraints.__Disbot)
                        name = "Disbot";
                    if (e.Name == LorvaraBeamRestraints.__Disaxial)
                        name = "Disaxial";
                    ModifiedItem<LorvaraCellBeamRestraintsLog, LorvaraCellBeamLogModifiedItem>(e2, name);
                }
                else if (e.Name == LorvaraBeamRestraints.__TopNo || e.Name == LorvaraBeamRestraints.__BotNo || e.Name == LorvaraBeamRestraints.__AxialNo)
                {
                    // The restraint counts need no reformatting, so e goes to the helper unchanged
                    // with the chosen display name.
                    String name = "";
                    if (e.Name == LorvaraBeamRestraints.__TopNo)
                        name = "TopNo";
                    if (e.Name == LorvaraBeamRestraints.__BotNo)
                        name = "BotNo";
                    if (e.Name == LorvaraBeamRestraints.__AxialNo)
                        name = "AxialNo";
                    ModifiedItem<LorvaraCellBeamRestraintsLog, LorvaraCellBeamLogModifiedItem>(e, name);
                }

                else if (e.Name == LorvaraBeamElement.__NewAddLoad) //Model: beams.additionalLoad
                {
                    // An entry is made only when the new value is one of the two load types tested
                    // here. Any other value, including null, leaves no entry and no Failed entry.
                    if (e.NewValue is LorvaraPointLoad)
                    {
                        LorvaraPointLoad load = (LorvaraPointLoad)e.NewValue;
                        // Point load: Value goes through NTokN and Location through MMToM, each
                        // with argument 2. The load source is printed as is, and the text sits in
                        // the new-value position for NewItem.
                        String value = String.Format("value={0}, type={1}, loc={2}", LorvaraUnitConverter.NTokN(load.Value, 2), load.LoadSource, LorvaraUnitConverter.MMToM(load.Location, 2));
                        LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "NewAddLoad", "", value);
                        NewItem<LorvaraCellBeamAdditionaLoadsLog, LorvaraCellBeamLogNewItem>(e2, e2.Name);
                    }
                    if (e.NewValue is LorvaraDistributedLoad)
                    {
                        LorvaraDistributedLoad load = (LorvaraDistributedLoad)e.NewValue;
                        // Distributed load: both intensities go through NMMTokNM and both
                        // positions through MMToM, then the load source follows. Fields are
                        // separated by commas without spaces.
                        String value = String.Format("value1={0},loc1={1},value2={2},loc2={3},type={4}", LorvaraUnitConverter.NMMTokNM(load.Value1, 2), LorvaraUnitConverter.MMToM(load.Location1, 2), LorvaraUnitConverter.NMMTokNM(load.Value2, 2), LorvaraUnitConverter.MMToM(load.Location2, 2), load.LoadSource);
                        LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "NewAddLoad", "", value);
                        NewItem<LorvaraCellBeamAdditionaLoadsLog, LorvaraCellBeamLogNewItem>(e2, e2.Name);
                    }
                }
                else if (e.Name == LorvaraBeamElement.__RemoveAddLoad)
                {
                    // The removed load arrives in OldValue as [index, load]. The index is used as
                    // is in the entry name, so index 2 produces RemoveAddLoadNo2.
                    Object[] oldVal = (Object[])e.OldValue;
                    Int32 changedIndex = (Int32)oldVal[0];
                    // As with additions, only point and distributed loads produce an entry. The
                    // load's description is formatted the same way as when it was added.
                    if (oldVal[1] is LorvaraPointLoad)
                    {
                        LorvaraPointLoad load = (LorvaraPointLoad)oldVal[1];
                        String value = String.Format("value={0}, type={1}, loc={2}", LorvaraUnitConverter.NTokN(load.Value, 2), load.LoadSource, LorvaraUnitConverter.MMToM(load.Location, 2));
                        LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "RemoveAddLoadNo" + changedIndex, "", value);
                        RemoveItem<LorvaraCellBeamAdditionaLoadsLog, LorvaraCellBeamLogRemoveItem>(e2, e2.Name);
                    }
                    if (oldVal[1] is LorvaraDistributedLoad)
                    {
                        LorvaraDistributedLoad load = (LorvaraDistributedLoad)oldVal[1];
                        String value = String.Format("value1={0},loc1={1},value2={2},loc2={3},type={4}", LorvaraUnitConverter.NMMTokNM(load.Value1, 2), LorvaraUnitConverter.MMToM(load.Location1, 2), LorvaraUnitConverter.NMMTokNM(load.Value2, 2), LorvaraUnitConverter.MMToM(load.Location2, 2), load.LoadSource);
                        LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "RemoveAddLoadNo" + changedIndex, "", value);
                        RemoveItem<LorvaraCellBeamAdditionaLoadsLog, LorvaraCellBeamLogRemoveItem>(e2, e2.Name);
                    }
                }
                else if (e.Name == LorvaraPointLoad.__Value)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.NTokN((Double)e.OldValue, 2), LorvaraUnitConverter.NTokN((Double)e.NewValue, 2), "ValueOfLoadPointNo" + ((LorvaraCellBeamChangeEventArgs)e).Tag);
                else if (e.Name == LorvaraPointLoad.__Location)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.MMToM((Double)e.OldValue, 2), LorvaraUnitConverter.MMToM((Double)e.NewValue, 2), "LocOfLoadPointNo" + ((LorvaraCellBeamChangeEventArgs)e).Tag);
                else if (e.ClassType.IsSubclassOf(typeof(LorvaraPointLoad)) && e.Name == LorvaraLoadBase.__LoadType)
                    ModifiedItem<LorvaraCellBeamAdditionaLoadsLog, LorvaraCellBeamLogModifiedItem>(e, "TypeOfLoadPointNo" + ((LorvaraCellBeamChangeEventArgs)e).Tag);
                else if (e.Name == LorvaraDistributedLoad.__Value1)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.NMMTokNM((Double)e.OldValue, 2), LorvaraUnitConverter.NMMTokNM((Double)e.NewValue, 2), "Value1OfLoadDisNo" + ((LorvaraCellBeamChangeEventArgs)e).Tag);
                else if (e.Name == LorvaraDistributedLoad.__Value2)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.NMMTokNM((Double)e.OldValue, 2), LorvaraUnitConverter.NMMTokNM((Double)e.NewValue, 2), "Value2OfLoadDisNo" + ((LorvaraCellBeamChangeEventArgs)e).Tag);
                else if (e.Name == LorvaraDistributedLoad.__Location1)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.MMToM((Double)e.OldValue, 2), LorvaraUnitConverter.MMToM((Double)e.NewValue, 2), "Loc1OfLoadDisNo" + ((LorvaraCellBeamChangeEventArgs)e).Tag);
                else if (e.Name == LorvaraDistributedLoad.__Location2)
                    ModifiedItem<LorvaraCellBeamFloorLoadingLog, LorvaraCellBeamLogModifiedItem>(LorvaraUnitConverter.MMToM((Double)e.OldValue, 2), LorvaraUnitConverter.MMToM((Double)e.NewValue, 2), "Loc2OfLoadDisNo" + ((LorvaraCellBeamChangeEventArgs)e).Tag);
                else if (e.ClassType.IsSubclassOf(typeof(LorvaraDistributedLoad)) && e.Name == LorvaraLoadBase.__LoadType)
                    ModifiedItem<LorvaraCellBeamAdditionaLoadsLog, LorvaraCellBeamLogModifiedItem>(e, "TypeOfLoadDisNo" + ((LorvaraCellBeamChangeEventArgs)e).Tag);


                else if (e.Name == LorvaraLoadCombination.__LoadCombNo) //Model: LoadComb
                    ModifiedItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogModifiedItem>(e, "LoadCombNo");
                else if (e.ClassType == typeof(LorvaraLoadCombination))
                {
                    // The combination number comes from the sender, which must be the
                    // LorvaraLoadCombination being edited. A property name not listed below
                    // leaves no entry.
                    Int32 combNo = ((LorvaraLoadCombination)sender).No;
                    // Each combination property gets a display name prefixed with the combination
                    // number. For example, combination 3 changing its limit state logs
                    // CombNo3LimitState.
                    if (e.Name == LorvaraLoadCombination.__LoadCombLimitState)
                        ModifiedItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogModifiedItem>(e, "CombNo" + combNo + "LimitState");
                    else if (e.Name == LorvaraLoadCombination.__LoadCombDesignSituation)
                        ModifiedItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogModifiedItem>(e, "CombNo" + combNo + "DesignSituation");
                    else if (e.Name == LorvaraLoadCombination.__LoadCombDF)
                        ModifiedItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogModifiedItem>(e, "CombNo" + combNo + "DF");
                    else if (e.Name == LorvaraLoadCombination.__LoadCombLF)
                        ModifiedItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogModifiedItem>(e, "CombNo" + combNo + "LF");
                    else if (e.Name == LorvaraLoadCombination.__LoadCombSDF)
                        ModifiedItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogModifiedItem>(e, "CombNo" + combNo + "SDF");
                    else if (e.Name == LorvaraLoadCombination.__LoadCombNSNF)
                        ModifiedItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogModifiedItem>(e, "CombNo" + combNo + "NSNF");
                    else if (e.Name == LorvaraLoadCombination.__LoadCombESNF)
                        ModifiedItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogModifiedItem>(e, "CombNo" + combNo + "ESNF");
                    else if (e.Name == LorvaraLoadCombination.__LoadCombWDF)
                        ModifiedItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogModifiedItem>(e, "CombNo" + combNo + "WDF");
                    else if (e.Name == LorvaraLoadCombination.__LoadCombWUF)
                        ModifiedItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogModifiedItem>(e, "CombNo" + combNo + "WUF");
                    else if (e.Name == LorvaraLoadCombination.__LoadCombMinD)
                        ModifiedItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogModifiedItem>(e, "CombNo" + combNo + "MinD");
                }
                else if (e.ClassType == typeof(LorvaraObjCollectionBase<LorvaraLoadCaseBase>)
                        && e.Name == LorvaraObjCollectionBase<LorvaraLoadCaseBase>.__Clear)
                {
                    // Clearing the load-case collection logs a single RemoveAllComb entry with
                    // empty values, not one entry per removed case. The test needs ClassType to be
                    // exactly this closed generic type.
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "RemoveAllComb", "", "");
                    ModifiedItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogModifiedItem>(e2, e2.Name);
                }
                else if (e.Name == LorvaraSingleBeamModel.__LoadCombCount)
                {
                    // Same count-and-difference scheme as transverse beams and openings. Each
                    // listed case must expose a LorvaraLoadCombination to report its number and
                    // name.
                    LorvaraLoadCaseBase[] oldVal = (LorvaraLoadCaseBase[])e.OldValue;
                    // Both arrays must be non-null LorvaraLoadCaseBase arrays, since their lengths
                    // are read for the count entry.
                    LorvaraLoadCaseBase[] newVal = (LorvaraLoadCaseBase[])e.NewValue;
                    // The count entry holds the two lengths, for example 4 and 5 when one
                    // combination is added.
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "Count", oldVal.Length, newVal.Length);
                    ModifiedItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogModifiedItem>(e2, e2.Name);

                    List<LorvaraLoadCaseBase> combs = new List<LorvaraLoadCaseBase>();
                    // A shorter new array reports removals, otherwise additions. As with
                    // transverse beams, equal lengths with one case swapped report only the new
                    // case.
                    if (oldVal.Length > newVal.Length)
                    {
                        // Start from the old cases and strike out every case still present in the
                        // new array, leaving only the removed ones.
                        combs.AddRange(oldVal);
                        for (int i = 0; i < newVal.Length; i++)
                            combs.Remove(newVal[i]);
                        for (int i = 0; i < combs.Count; i++)
                        {
                            // The cast requires every listed case to carry a
                            // LorvaraLoadCombination; any other type throws and sends the change
                            // to the Failed log.
                            LorvaraLoadCombination comb = (LorvaraLoadCombination)combs[i].LoadCombination;
                            // Each removed combination is described by its No and Name in the
                            // old-value position, which RemoveItem reads.
                            LorvaraChangeEventArgs e3 = new LorvaraChangeEventArgs(e.ClassType, "RemoveLoadComb", String.Format("No={0} Name={1}", comb.No, comb.Name), "");
                            RemoveItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogRemoveItem>(e3, e3.Name);
                        }
                    }
                    else
                    {
                        // Addition side: new cases minus old ones, each reported as AddLoadComb.
                        combs.AddRange(newVal);
                        for (int i = 0; i < oldVal.Length; i++)
                            combs.Remove(oldVal[i]);
                        for (int i = 0; i < combs.Count; i++)
                        {
                            LorvaraLoadCombination comb = (LorvaraLoadCombination)combs[i].LoadCombination;
                            // The description goes in the new-value position, the one NewItem
                            // reads.
                            LorvaraChangeEventArgs e3 = new LorvaraChangeEventArgs(e.ClassType, "AddLoadComb", "", String.Format("No={0} Name={1}", comb.No, comb.Name));
                            NewItem<LorvaraCellBeamLoadCombLog, LorvaraCellBeamLogNewItem>(e3, e3.Name);
                        }
                    }
                }

                else if (e.Name == LorvaraBeamElement.__GeometryProfile) //Model: profile
                {
                    // A profile swap compares only the two controllers' ProfileGeometryType
                    // values. Both old and new values must be non-null controllers of this type.
                    LorvaraCellBeamSingleSegmentGeometryProfileController oldVal = (LorvaraCellBeamSingleSegmentGeometryProfileController)e.OldValue;
                    LorvaraCellBeamSingleSegmentGeometryProfileController newVal = (LorvaraCellBeamSingleSegmentGeometryProfileController)e.NewValue;
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "Type", oldVal.ProfileGeometryType, newVal.ProfileGeometryType);
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e2, e2.Name);
                }
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfileController.__TopLeftSecDepth)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "TopLeftSecDepth");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfileController.__BotLeftSecDepth)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "BotLeftSecDepth");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfileController.__TopRightSecDepth)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "TopRightSecDepth");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfileController.__BotRightSecDepth)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "BotRightSecDepth");
                else if (e.Name == LorvaraCrossSectionBase.__SectionType)
                {
                    // The model's current geometry profile must be a
                    // LorvaraCellBeamSingleSegmentGeometryProfileController, because its top
                    // section decides the label.
                    LorvaraCellBeamSingleSegmentGeometryProfileController controller = (LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile;
                    // sender is typed as Object, so == compares references. Only the exact object
                    // returned by GetTopSec is labelled Top; any other sender, including null, is
                    // labelled Bot.
                    String top = sender == controller.GetTopSec() ? "Top" : "Bot";
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, top+"SecType");
                }
                else if (e.ClassType == typeof(LorvaraUniversalShapeCrossSection)
                    && e.Name == LorvaraUniversalShapeCrossSection.__Name)
                {
                    // Same top/bottom labelling for the section name. The exact-type test excludes
                    // events whose ClassType is a class derived from
                    // LorvaraUniversalShapeCrossSection.
                    LorvaraCellBeamSingleSegmentGeometryProfileController controller = (LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile;
                    String top = sender == controller.GetTopSec() ? "Top" : "Bot";
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, top+"SecName");
                }
                else if (e.Name == LorvaraCrossSectionBase.__TableIndex)
                { } //do nothing. the field redundant with __Name
                else if (e.Name == LorvaraUniversalShapeCrossSection.__Radius)
                {
                    // Radius, flange thickness, web thickness and width are logged only while the
                    // profile's CuttingType is Standard; for any other cutting type these events
                    // leave no entry. The model is read when the event arrives, so the cutting
                    // type in force at that moment decides.
                    if (((LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile).CuttingType == LorvaraCellBeamProfileCuttingType.Standard)
                        ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "Radius");
                }
                else if (e.Name == LorvaraUniversalShapeCrossSection.__ThicknessOfFlange)
                {
                    if (((LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile).CuttingType == LorvaraCellBeamProfileCuttingType.Standard)
                        ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "FlangeThickness");
                }
                else if (e.Name == LorvaraUniversalShapeCrossSection.__ThicknessOfWeb)
                {
                    if (((LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile).CuttingType == LorvaraCellBeamProfileCuttingType.Standard)
                        ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "WebThickness");
                }
                else if (e.Name == LorvaraUniversalShapeCrossSection.__WidthOfSection)
                {
                    if (((LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile).CuttingType == LorvaraCellBeamProfileCuttingType.Standard)
                        ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "Width");
                }
                else if (e.Name == LorvaraUniversalShapeCrossSection.__DepthOfSection)
                { } //do nothing. depth is calculated value, even tho when using catalogue, depth is attribute but it's still calculated value.
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfile.__SupportOffset)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "Offset");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfile.__Diameter)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "Diameter");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfile.__Spacing)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "Spacing");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfile.__RingStiffWidth)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "RingStiffWidth");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfile.__RingStiffThk)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "RingStiffThk");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfile.__InfilStiffThk)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "InfilStiffThk");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfile.__CuttingType)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "CuttingType");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfile.__BotSecGradeType)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "BotSecGradeType");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfile.__TopSecGradeType)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "TopSecGradeType");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfileController.__WebOpeningTotalNumber)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "WebOpeningTotalNumber");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfile.__FirstWebOpeningDistanceToLeftSupport)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "FirstWebOpeningDistanceToLeftSupport");
                else if (e.Name == LorvaraCellBeamCurvedGeometryProfile.__Radius)
                    ModifiedItem<LorvaraCellBeamProfileLog, LorvaraCellBeamLogModifiedItem>(e, "Radius");

                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfile.__InfilStiffGrade)
                    ModifiedItem<LorvaraCellBeamProfileSpecialsLog, LorvaraCellBeamLogModifiedItem>(e, "InfilStiffGrade");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfile.__RingStiffGrade)
                    ModifiedItem<LorvaraCellBeamProfileSpecialsLog, LorvaraCellBeamLogModifiedItem>(e, "RingStiffGrade");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfile.__HorizStiffGrade)
                    ModifiedItem<LorvaraCellBeamProfileSpecialsLog, LorvaraCellBeamLogModifiedItem>(e, "HorizStiffGrade");
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfileController.__WebOpeningType)
                {
                    // Web-opening type changes carry [index, type] in both values. The index is
                    // taken from the old value only and shown one-based, so index 0 becomes
                    // OpeningNo1Type.
                    Object[] oldVal = (Object[])e.OldValue;
                    Int32 no = (Int32)oldVal[0] + 1;
                    LorvaraWebOpeningType t1 = (LorvaraWebOpeningType)oldVal[1];
                    LorvaraWebOpeningType t2 = (LorvaraWebOpeningType)((Object[])e.NewValue)[1];
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "OpeningNo" + no + "Type", t1, t2);
                    ModifiedItem<LorvaraCellBeamProfileSpecialsLog, LorvaraCellBeamLogModifiedItem>(e2, e2.Name);
                }
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfileController.__WebOpeningStiff)
                {
                    // Same [index, value] layout for circular-opening stiffeners. For example,
                    // index 4 gives CircularOpeningNo5Stiff.
                    Object[] oldVal = (Object[])e.OldValue;
                    Int32 no = (Int32)oldVal[0] + 1;
                    LorvaraCellBeamCircularWebOpeningStiffType t1 = (LorvaraCellBeamCircularWebOpeningStiffType)oldVal[1];
                    LorvaraCellBeamCircularWebOpeningStiffType t2 = (LorvaraCellBeamCircularWebOpeningStiffType)((Object[])e.NewValue)[1];
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "CircularOpeningNo" + no + "Stiff", t1, t2);
                    ModifiedItem<LorvaraCellBeamProfileSpecialsLog, LorvaraCellBeamLogModifiedItem>(e2, e2.Name);
                }
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfileController.__RemoveHorizStiff)
                {
                    // A removed horizontal stiffener is summarised from its top and bottom plates
                    // and applied sides. Its one-based position goes into the name, so index 0
                    // gives RemoveHorizStiffAt1.
                    Object[] oldVal = (Object[])e.OldValue;
                    Int32 no = (Int32)oldVal[0] + 1;
                    LorvaraCellBeamHorizStiff stiff = (LorvaraCellBeamHorizStiff)oldVal[1];
                    String old = "top=" + stiff.TopPlate + ",nostiff(" + stiff.TopAppliedSides + ")bot=" + stiff.BtmPlate + ",nostiff(" + stiff.BtmAppliedSides + ")";
                    // The summary sits in the old-value position, the only value RemoveItem reads.
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "RemoveHorizStiffAt" + no, old, "");
                    RemoveItem<LorvaraCellBeamProfileSpecialsLog, LorvaraCellBeamLogRemoveItem>(e2, e2.Name);
                }
                else if (e.Name == LorvaraCellBeamSingleSegmentGeometryProfileController.__HorizStiff)
                {
                    // A changed stiffener at index i is logged as HorizStiffAt(i+1). The old
                    // stiffener may be null, in which case it is shown as None.
                    Object[] oldVal = (Object[])e.OldValue;
                    Int32 no = (Int32)oldVal[0] + 1;
                    LorvaraCellBeamHorizStiff stiff = (LorvaraCellBeamHorizStiff)oldVal[1];
                    String s1 = "None";
                    if (stiff != null)
                        s1 = "top=" + stiff.TopPlate + ",nostiff(" + stiff.TopAppliedSides + ")bot=" + stiff.BtmPlate + ",nostiff(" + stiff.BtmAppliedSides + ")";

                    // The new stiffener's fields are read directly, so it must be non-null. Both
                    // summaries use the same top=...,nostiff(...)bot=...,nostiff(...) layout.
                    stiff = (LorvaraCellBeamHorizStiff)((Object[])e.NewValue)[1];
                    String s2 = "top=" + stiff.TopPlate + ",nostiff(" + stiff.TopAppliedSides + ")bot=" + stiff.BtmPlate + ",nostiff(" + stiff.BtmAppliedSides + ")";
                    LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, "HorizStiffAt" + no, s1, s2);
                    ModifiedItem<LorvaraCellBeamProfileSpecialsLog, LorvaraCellBeamLogModifiedItem>(e2, e2.Name);
                }
                else
                    ModifiedItem<LorvaraCellBeamContainerElement, LorvaraCellBeamLogModifiedItem>(e, e.Name);
            }
            catch{
                // The fallback entry uses e's own name and raw values, with no unit conversion or
                // array joining. It goes through ModifiedItem, so it follows the same container
                // grouping. An exception raised here is not caught and leaves Log.
                LorvaraChangeEventArgs e2 = new LorvaraChangeEventArgs(e.ClassType, e.Name, e.OldValue, e.NewValue);
                ModifiedItem<LorvaraCellBeamFailedLog, LorvaraCellBeamLogModifiedItem>(e2, e2.Name);
            }
        }
    }
}
