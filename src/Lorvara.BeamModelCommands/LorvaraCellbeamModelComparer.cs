/*
 * Compares two single beam models one property at a time and reports whether they match, writing
 * each differing property into a text summary. Differences are listed under three section headings
 * in a fixed order: general information, general arrangement, then slab details. Transverse beams
 * and slab details are checked for presence and count before their contents are compared. If
 * nothing differs, the collected text is replaced by a single message. The class keeps no state
 * between calls, so the shared instance can be reused.
 */
using System;
using System.Linq;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.Core.Base;
using Lorvara.CellbeamModel;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Core.Enums;
using Lorvara.CellbeamModel.ModelData.Composite;
namespace Lorvara.BeamModelCommands
{
    public class LorvaraCellbeamModelComparer
    {
        /// <summary>
        /// Compare reads no instance fields, so this one shared object serves every caller.
        /// </summary>
        public static LorvaraCellbeamModelComparer Instance = new LorvaraCellbeamModelComparer();

        /// <summary>
        /// Both models and their CellBeam are dereferenced without null checks, so each must be
        /// non-null. The summary is always assigned, and the result is true only when no compared
        /// property differs.
        /// </summary>
        public bool Compare(LorvaraSingleBeamModel x, LorvaraSingleBeamModel y, out string summary)
        {
            // The label fills {0}. For example, "Span" gives "Span is different. ", and each use
            // adds a newline after it.
            string difText = "{0} is different. ";
            summary = "";
            bool identical = true;

            // The Template check runs before any heading is added, so its line appears above the
            // first section heading.
            if (x.Template != y.Template)
            {
                summary += string.Format(difText, "Template") + "\n";
                identical = false;
            }
            //General Info. Data
            summary += "GENERAL INFO. DATA:\n";
            // The heading above is always added, so a summary with differences still shows every
            // heading, including empty sections.
            if (x.CompanyName != y.CompanyName)
            {
                summary += string.Format(difText, "Company Name") + "\n";
                identical = false;
            }
            if (x.ClientName != y.ClientName)
            {
                summary += string.Format(difText, "Client Name") + "\n";
                identical = false;
            }
            if (x.Reference != y.Reference)
            {
                summary += string.Format(difText, "Reference") + "\n";
                identical = false;
            }
            if (x.ProjectReference != y.ProjectReference)
            {
                summary += string.Format(difText, "Project Reference") + "\n";
                identical = false;
            }
            if (x.Revision != y.Revision)
            {
                summary += string.Format(difText, "Revision") + "\n";
                identical = false;
            }
            if (x.JobNo != y.JobNo)
            {
                summary += string.Format(difText, "Job No") + "\n";
                identical = false;
            }
            if (x.Description != y.Description)
            {
                summary += string.Format(difText, "Description") + "\n";
                identical = false;
            }
            if (x.DesignCode != y.DesignCode)
            {
                summary += string.Format(difText, "Design Code") + "\n";
                identical = false;
            }
            if (x.ECAnnexType != y.ECAnnexType)
            {
                summary += string.Format(difText, "National  Annex") + "\n";
                identical = false;
            }
            //General Arrangement Data
            summary += "GENERAL ARRANGEMENT DATA:\n";
            if (x.ConstructionType != y.ConstructionType)
            {
                summary += string.Format(difText, "Construction Type") + "\n";
                identical = false;
            }
            // The "Location" label reports a difference in CellBeam.EdgeElement, not in a property
            // named Location.
            if (x.CellBeam.EdgeElement != y.CellBeam.EdgeElement)
            {
                summary += string.Format(difText, "Location") + "\n";
                identical = false;
            }
            if (x.CellBeam.Span != y.CellBeam.Span)
            {
                summary += string.Format(difText, "Span") + "\n";
                identical = false;
            }
            if (x.FloorSide1Spacing != y.FloorSide1Spacing)
            {
                summary += string.Format(difText, "Floor Spacing Side1") + "\n";
                identical = false;
            }
            if (x.FloorSide2Spacing != y.FloorSide2Spacing)
            {
                summary += string.Format(difText, "Floor Spacing Side2") + "\n";
                identical = false;
            }
            if (x.Side1Perpendicular != y.Side1Perpendicular)
            {
                summary += string.Format(difText, "Direction Side1") + "\n";
                identical = false;
            }
            if (x.Side2Perpendicular != y.Side2Perpendicular)
            {
                summary += string.Format(difText, "Direction Side2") + "\n";
                identical = false;
            }

            // Flags a count difference when exactly one list is null, or when both exist with
            // different counts. Two null lists count as equal. For example, counts of 3 and 2
            // produce "Transverse Beams Count is different." and skip the per-beam check below.
            if (x.TransverseBeams == null && y.TransverseBeams != null || x.TransverseBeams != null && y.TransverseBeams == null ||
                x.TransverseBeams != null && y.TransverseBeams != null && x.TransverseBeams.Count != y.TransverseBeams.Count)
            {
                summary += string.Format(difText, "Transverse Beams Count") + "\n";
                identical = false;
            }
            //Compare Transverse Beams
            if (x.TransverseBeams != null && y.TransverseBeams != null && x.TransverseBeams.Count == y.TransverseBeams.Count)
            {
                // Beams are paired by index, so the same beams in a different order are reported
                // as different. Labels are 1-based: index 0 appears as "Transverse Beam1".
                for (int temp = 0; temp < x.TransverseBeams.Count; temp++)
                {
                    // Only Location, Side and Mass are compared, and any mismatch among them gives
                    // one line for that beam.
                    if (x.TransverseBeams[temp].Location != y.TransverseBeams[temp].Location ||
                        x.TransverseBeams[temp].Side != y.TransverseBeams[temp].Side ||
                        x.TransverseBeams[temp].Mass != y.TransverseBeams[temp].Mass)
                    {
                        summary += string.Format(difText, "Transverse Beam" + (temp + 1)) + "\n";
                        identical = false;
                    }
                }
            }
            //Slab Details Data
            summary += "SLAB DETAILS DATA:\n";
            // A slab that exists on one side only is flagged. When both are null, they match and
            // no further slab checks run.
            if (x.SlabDetails == null && y.SlabDetails != null || x.SlabDetails != null && y.SlabDetails == null)
            {
                summary += string.Format(difText, "Slab Details") + "\n";
                identical = false;
            }
            if (x.SlabDetails != null && y.SlabDetails != null)
            {
                // A type mismatch is reported on its own, with no property comparison. Detailed
                // checks run only when both slabs have the same type and it is Tightfix or
                // Standard. Other matching types are treated as identical.
                if (x.SlabDetails.SlabType != y.SlabDetails.SlabType)
                {
                    summary += string.Format(difText, "Slab Type") + "\n";
                    identical = false;
                }
                else if (x.SlabDetails.SlabType == LorvaraSlabType.Tightfix || x.SlabDetails.SlabType == LorvaraSlabType.Standard)
                {
                    // The cast assumes Tightfix and Standard slabs derive from
                    // LorvaraConcreteSlabBase. If that ever changes, this throws
                    // InvalidCastException.
                    LorvaraConcreteSlabBase cX = (LorvaraConcreteSlabBase)x.SlabDetails;
                    LorvaraConcreteSlabBase cY = (LorvaraConcreteSlabBase)y.SlabDetails;

                    // Each concrete property is checked on its own, so one slab can add several
                    // difference lines.
                    if (cX.AlphaL != cY.AlphaL)
                    {
                        summary += string.Format(difText, "Modular Long Ratio") + "\n";
                        identical = false;
                    }
                    if (cX.AlphaS != cY.AlphaS)
                    {
                        summary += string.Format(difText, "Modular Short Ratio") + "\n";
                        identical = false;
                    }
                    if (cX.ConcreteDryDensity != cY.ConcreteDryDensity)
                    {
                        summary += string.Format(difText, "Dry Density") + "\n";
                        identical = false;
                    }
                    if (cX.ConcreteGrade != cY.ConcreteGrade)
                    {
                        summary += string.Format(difText, "Grade") + "\n";
                        identical = false;
                    }
                    if (cX.ConcreteType != cY.ConcreteType)
                    {
                        summary += string.Format(difText, "Concrete Type") + "\n";
                        identical = false;
                    }
                    if (cX.ConcreteWetDensity != cY.ConcreteWetDensity)
                    {
                        summary += string.Format(difText, "wet Density") + "\n";
                        identical = false;
                    }
                    if (cX.CubeStrength != cY.CubeStrength)
                    {
                        summary += string.Format(difText, "Cube Strength") + "\n";
                        identical = false;
                    }
                    if (cX.CylinderStrength != cY.CylinderStrength)
                    {
                        summary += string.Format(difText, "Cylinder Strength") + "\n";
                        identical = false;
                    }
                    if (cX.Depth != cY.Depth)
                    {
                        summary += string.Format(difText, "Depth") + "\n";
                        identical = false;
                    }
                }
            }

            // When everything matches, the headings gathered so far are thrown away and replaced
            // by the message. When something differs, the summary keeps the headings and
            // difference lines.
            if (identical)
            {
                summary = "No differences found.";
            }
            // The return value and the summary always agree: true means the summary is "No
            // differences found."
            return identical;
        }
    }
}
