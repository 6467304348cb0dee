/*
 * Builds and updates shear stud arrangements for a beam from stud resource data. CreateNew and
 * Reset fill a new arrangement's type, size, tensile strength and per-zone layout from given
 * template data or from defaults for the model template, beam type, design code and annex.
 * AutoCalcStudZone supplies the zones: one per gap between transverse beams when any are given,
 * otherwise one per span fraction in the template. After a layout is built or rezoned,
 * NumberInTroughOrGroup and Spacings hold one entry per zone, and on decking slabs meeting the
 * side and spacing condition every spacing becomes the deck's trough spacing. The other public
 * methods update a single aspect of an existing arrangement.
 */
using System;
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Core.Enums;

namespace Lorvara.BeamConfigurations
{
   /// <summary>
   /// Has no fields; every member is static.
   /// </summary>
   public class LorvaraCellBeamStudDataFactory
    {
        /// <summary>
        /// Returns null when no template data is given and the provider has no default stud data
        /// for this combination, so callers must allow for a null result. Given template data is
        /// used without checking it against the model template or code.
        /// </summary>
        public static LorvaraStudArrangement CreateNew(LorvaraCellBeamSingleBeamModelTemplate modelTemplate, 
                                                        LorvaraCellBeamSingleBeamModelType beamModelType, 
                                                        LorvaraDesignCodeType designCode,
                                                        LorvaraECAnnexType ecAnnexType,
                                                        double span, 
                                                        double[] TransverseBeamLocations, 
                                                        LorvaraSlabType  slabType, 
                                                        bool Side1Perpendicular, 
                                                        bool Side2Perpendicular, 
                                                        double FloorSide1Spacing, 
                                                        double TroughSpacing, 
                                                        LorvaraCellBeamStudResourceData templateData)
        {

			LorvaraStudArrangement  studarr = null;
            if (templateData != null)
            {
                studarr = new LorvaraStudArrangement();
                Reset(studarr, span, 
                            TransverseBeamLocations, 
                            slabType, 
                            Side1Perpendicular, 
                            Side2Perpendicular, 
                            FloorSide1Spacing, 
                            TroughSpacing, 
                            templateData);
            }
            else
			{
				var data = LorvaraDefaultModelDataProvider.GetStudData(modelTemplate, beamModelType, designCode, ecAnnexType);
				if (data != null)
                {
                    studarr = new LorvaraStudArrangement();
                    Reset(studarr, span, TransverseBeamLocations, slabType, Side1Perpendicular, Side2Perpendicular, FloorSide1Spacing, TroughSpacing, data);
                }
			}
            return studarr;
        }

        /// <summary>
        /// Does nothing for null template data; otherwise it overwrites type, diameter, height,
        /// tensile strength and the whole zone layout.
        /// </summary>
        public static void Reset(LorvaraStudArrangement studArrangement,
                                     double span, 
                                     double[] TransverseBeamLocations, 
                                     LorvaraSlabType  slabType, 
                                     bool Side1Perpendicular, 
                                     bool Side2Perpendicular, 
                                     double FloorSide1Spacing, 
                                     double TroughSpacing, 
                                     LorvaraCellBeamStudResourceData templateData)
        {
            if (templateData == null)
            {
                return;
            }
            ResetStudData(studArrangement,span, TransverseBeamLocations, slabType, Side1Perpendicular, Side2Perpendicular, FloorSide1Spacing, TroughSpacing,templateData);

        }



        /// <summary>
        /// Refreshes only Diameter and Height to suit the arrangement's current Type: the
        /// template's values are used if it has the same Type, else the defaults for that Type.
        /// UltimateTensileStrength and the zone layout stay as they are.
        /// </summary>
        public static void ResetType(LorvaraStudArrangement studArrangement, 
                                        LorvaraCellBeamSingleBeamModelTemplate modelTemplate, 
                                        LorvaraDesignCodeType designCode,
                                        LorvaraECAnnexType ecAnnexType, 
                                        LorvaraCellBeamStudResourceData templateData)
        {
            if (templateData != null && studArrangement.Type == templateData.Type)
            {
                studArrangement.Diameter = templateData.Diameter;
                studArrangement.Height = templateData.Height;
            }
            else
            {
                var val = LorvaraDefaultModelDataProvider.GetDefaultStudDetails(studArrangement.Type, modelTemplate, designCode, ecAnnexType);
                studArrangement.Diameter = val.Diameter;
                studArrangement.Height = val.Height;
            }
		}

        /// <summary>
        /// Recomputes zone lengths while keeping existing per-zone values where possible. An array
        /// is rebuilt only when its length differs from the new zone count; old entries keep their
        /// index and new ones take the default, so spacings [a, b] become [a, b, s] going to 3
        /// zones, and [a, b, c] become [a, b] going to 2.
        /// </summary>
        public static void ResetStudZoneOnly(LorvaraStudArrangement studArrangement,
                                        LorvaraCellBeamSingleBeamModelTemplate modelTemplate, 
                                        LorvaraDesignCodeType designCode, 
                                        LorvaraECAnnexType ecAnnexType, 
                                        double span, 
                                        double[] TransverseBeamLocations,
                                        LorvaraSlabType  slabType, 
                                        bool Side1Perpendicular, 
                                        bool Side2Perpendicular, 
                                        double FloorSide1Spacing, 
                                        double TroughSpacing, 
                                        LorvaraCellBeamStudResourceData templateData)
        {
            if (studArrangement == null)
            {
                return;
            }


            // Template data that is missing or for another Type is replaced by the defaults for
            // the current Type, so the zone fractions and default values match the stud type in
            // use.
            LorvaraCellBeamStudResourceData tmpdata = templateData;
            if (templateData == null || studArrangement.Type != templateData.Type)
            {
                tmpdata = LorvaraDefaultModelDataProvider.GetDefaultStudDetails(studArrangement.Type, modelTemplate, designCode, ecAnnexType);
            }


            double[] zoneLengths;
            int    numZones;
			AutoCalcStudZone(span, TransverseBeamLocations, tmpdata, out zoneLengths, out numZones);			
			studArrangement.ZoneLengths = zoneLengths;
            // NumberInTroughOrGroup must be non-null here, as must Spacings below.
            double[] numInTroughOrGroup = studArrangement.NumberInTroughOrGroup;
            if (numInTroughOrGroup.Length != numZones)
            {
                double[] numInTrough = new double[numZones];
                for (int index = 0; index < numZones; index++)
                {
                    numInTrough[index] = index < numInTroughOrGroup.Length ? numInTroughOrGroup[index] : tmpdata.DefaultNumberInTroughOrGroup;
                }
                studArrangement.NumberInTroughOrGroup = numInTrough;
            }
            // Only newly added zones take this spacing; existing spacings are not changed to the
            // trough spacing, unlike in ResetStudSpacing. The decking condition matches the one in
            // ReviseStudSpacingtoDeckTrough.
            double spacing = tmpdata.DefaultSpacing;
            if (slabType == LorvaraSlabType.ConcreteDecking)
            {
                if ((Side1Perpendicular && FloorSide1Spacing != 0) || Side2Perpendicular)
                {
                    spacing = TroughSpacing;
                }
            }
            double[] spacings = studArrangement.Spacings;
            if (spacings.Length != numZones)
            {
                double[] nspacings = new double[numZones];
                for (int index = 0; index < numZones; index++)
                {
                    nspacings[index] = index < spacings.Length ? spacings[index] : spacing;
                }
                studArrangement.Spacings = nspacings;
            }
        }

        /// <summary>
        /// Returns quietly for a null arrangement; spacings change only when the decking condition
        /// holds.
        /// </summary>
        public static void ResetStudSpacing(LorvaraStudArrangement studArrangement, 
                                            LorvaraSlabType  slabType, 
                                            bool Side1Perpendicular, 
                                            bool Side2Perpendicular, 
                                            double FloorSide1Spacing, 
                                            double TroughSpacing)
        {
            if (studArrangement == null)
            {
                return;
            }
            ReviseStudSpacingtoDeckTrough( studArrangement, slabType, Side1Perpendicular, Side2Perpendicular, FloorSide1Spacing, TroughSpacing);

        }

		//private methods
        private static void ResetStudData(LorvaraStudArrangement to, 
                                            double span, 
                                            double[] TransverseBeamLocations, 
                                            LorvaraSlabType  slabType, 
                                            bool Side1Perpendicular, 
                                            bool Side2Perpendicular, 
                                            double FloorSide1Spacing, 
                                            double TroughSpacing,
                                            LorvaraCellBeamStudResourceData templateData)
        {
			// Type and its three values come from one template, and the layout is then built from
			// the same template.
			to.Type = templateData.Type;
			to.Diameter = templateData.Diameter;
			to.Height = templateData.Height;
			to.UltimateTensileStrength = templateData.UltimateTensileStrength;
			SetArrangment(to, span, TransverseBeamLocations, slabType, Side1Perpendicular, Side2Perpendicular, FloorSide1Spacing, TroughSpacing, templateData);
        }

		/// <summary>
		/// Builds a fresh layout. Counts per zone come from the template array by index, falling
		/// back to DefaultNumberInTroughOrGroup past its end. Spacings alternate, even-indexed
		/// zones at DefaultSpacing and odd ones at twice that, so DefaultSpacing 150 over 3 zones
		/// gives [150, 300, 150]. The trough revision runs last and may replace every spacing.
		/// </summary>
		private static void SetArrangment(LorvaraStudArrangement studArrangement, 
												double span, 
                                                double[] TransverseBeamLocations, 
                                                LorvaraSlabType  slabType, 
                                                bool Side1Perpendicular, 
                                                bool Side2Perpendicular, 
                                                double FloorSide1Spacing, 
                                                double TroughSpacing,
												LorvaraCellBeamStudResourceData templateData)
        {
            double[] zoneLengths;
            int    numZones;
			AutoCalcStudZone(span, TransverseBeamLocations, templateData, out zoneLengths, out numZones);			
			studArrangement.ZoneLengths = zoneLengths;
            double[] numInTrough = new double[numZones];
            for (int index = 0; index < numZones; index++)
            {
                numInTrough[index] = index < templateData.NumberInTroughOrGroup.Length ? templateData.NumberInTroughOrGroup[index] : templateData.DefaultNumberInTroughOrGroup;
            }
            studArrangement.NumberInTroughOrGroup = numInTrough;
            double[] spacings = new double[numZones];
            for (int index = 0; index < numZones; index++)
            {
                spacings[index] = templateData.DefaultSpacing*2;
            }
            for(int index = 0; index < numZones; index += 2)
            {
                spacings[index] = templateData.DefaultSpacing;
            }
            studArrangement.Spacings = spacings;
            ReviseStudSpacingtoDeckTrough(studArrangement, slabType, Side1Perpendicular, Side2Perpendicular, FloorSide1Spacing, TroughSpacing);
        }

        /// <summary>
        /// The zone count is the number of transverse beams plus one when any are given, else the
        /// length of ZoneLengthsOverSpan. Without beams each zone is span times its fraction: span
        /// 12000 with [0.25, 0.5, 0.25] gives [3000, 6000, 3000]. With beams the locations are read
        /// in order as positions along the span: span 12000 with beams at 4000 and 9000 gives
        /// [4000, 5000, 3000]. In that case the lengths always add up to span, and they are all
        /// positive when the locations ascend inside the span.
        /// </summary>
        private static void AutoCalcStudZone(double span, 
            double[] TransverseBeamLocations, 
            LorvaraCellBeamStudResourceData templateData, 
            out double[] zoneLengths, 
            out int numZones)
        {
            int beamcnt = 0;
            if (TransverseBeamLocations != null)
            {
                if (TransverseBeamLocations.Length > 0)
                {
                    beamcnt = TransverseBeamLocations.Length;
                }
            }
            numZones = templateData.ZoneLengthsOverSpan.Length;
            if (beamcnt > 0)
            {
                numZones = beamcnt + 1;
            }
            zoneLengths = new double[numZones];
            if (beamcnt == 0 || TransverseBeamLocations == null)
            {
                for (int zn = 0; zn < numZones; zn++)
                {
                    zoneLengths[zn] = span * templateData.ZoneLengthsOverSpan[zn];
                }
            }
            else
            {
                for (int zn = 0; zn < numZones; zn++)
                {
                    // zn == 0 is tested first, so with a single beam zone 0 is its location and
                    // zone 1 is the rest of the span.
                    if (zn == 0)
                    {
                        zoneLengths[zn] = TransverseBeamLocations[zn];
                    }
                    else if (zn == numZones - 1)
                    {
                        zoneLengths[zn] = span - TransverseBeamLocations[zn - 1];
                    }
                    else
                    {
                        zoneLengths[zn] = TransverseBeamLocations[zn] - TransverseBeamLocations[zn - 1];
                    }
                }
            }
        }

        /// <summary>
        /// Acts only on decking slabs, and only when side 1 is perpendicular with a non-zero
        /// FloorSide1Spacing or side 2 is perpendicular at all; then each entry of Spacings becomes
        /// TroughSpacing. For example, Side1Perpendicular true with FloorSide1Spacing 0 and
        /// Side2Perpendicular false leaves the spacings unchanged.
        /// </summary>
        private static void ReviseStudSpacingtoDeckTrough(LorvaraStudArrangement studArrangement, 
                                                              LorvaraSlabType  slabType, 
                                                              bool Side1Perpendicular, 
                                                              bool Side2Perpendicular, 
                                                              double FloorSide1Spacing, 
                                                              double TroughSpacing)
        {
			if (slabType == LorvaraSlabType.ConcreteDecking)
            {
                if ((Side1Perpendicular && FloorSide1Spacing != 0) || Side2Perpendicular)
                {
                    double spacing = TroughSpacing;
                    for (int index = 0; index < studArrangement.Spacings.Length; index++)
                    {
                        studArrangement.Spacings[index] = spacing;
                    }
                }
            }
		}


    }

}
