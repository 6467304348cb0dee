/*
 * Keeps a slab's openings in step with five parallel arrays (left, bottom, length, width, side),
 * one entry per opening, and reads them back in the same form. SetSlabOpenings checks the input
 * and returns early when OpeningsDataChanged finds no difference. Otherwise it overwrites existing
 * openings by index, appends extra ones through AddOpening and trims the surplus tail through
 * RemoveOpening. AddOpening and RemoveOpening both pause the change logger around the list edit,
 * then pass one opening-count change event, with before and after arrays, to the caller's onChange
 * delegate.
 */
using System;
using System.Linq;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;
using Lorvara.Core;
using Lorvara.CellbeamModel.Log;

namespace Lorvara.CellbeamModel.ModelData.Composite
{
    public partial class LorvaraSlabOpening
    {
    }

    internal class LorvaraSlabOpeningImplementation
    {
        /// <summary>
        /// Property name under which AddOpening and RemoveOpening report a change in the number of
        /// openings.
        /// </summary>
        public static readonly string __SlabOpeningCount = "SlabOpeningCount";
        
        /// <summary>
        /// AddOpening and RemoveOpening invoke this handler directly, so it must not be null
        /// whenever openings are added or removed.
        /// </summary>
        public delegate void OnChanged(object sender, LorvaraChangeEventArgs e);
        public static bool SetSlabOpenings(LorvaraSlabBase slab, OnChanged onChange, int openingNo, double[] left, double[] bottom, double[] length, double[] width, LorvaraSlabOpeningSide[] side)
        {
            if (left == null || bottom == null || length == null || width == null)
            {
                throw new Core.Exceptions.LorvaraCellBeamAppException("Invalid input for SetSlabOpenings, Please revise.");
            }

            // openingNo with empty arrays is accepted and removes every existing opening. side is
            // indexed up to openingNo - 1, so it needs at least that many entries.
            if (openingNo < 0 || left.Length != openingNo || bottom.Length != openingNo || length.Length != openingNo || width.Length != openingNo)
            {
                throw new Core.Exceptions.LorvaraCellBeamAppException("Invalid input for SetSlabOpenings, Please revise.");
            }

            // This step is needed because OpeningsDataChanged throws NotSupportedException on a
            // null collection.
            if (slab.SlabOpenings == null)
            {
                slab.SlabOpenings = new Core.Base.LorvaraObjCollectionBase<LorvaraSlabOpening>();
            }

            // Identical input returns here, before any write or event.
            if (!OpeningsDataChanged(slab, openingNo, left, bottom, length, width, side))
            {
                return true;
            }

            // The count is taken before the loop, so openings appended below are not treated as
            // existing. Example: with 3 existing and openingNo 5, indices 0 to 2 are overwritten
            // and 3 and 4 are appended, one event each.
            int currentOpeningNo = slab.SlabOpenings.Count;
            for (int i = 0; i < openingNo; i++)
            {
                // In-place updates raise no count event of their own.
                if (currentOpeningNo - 1 >= i)
                {
                    slab.SlabOpenings[i].X = left[i];
                    slab.SlabOpenings[i].Y = bottom[i];
                    slab.SlabOpenings[i].Length = length[i];
                    slab.SlabOpenings[i].Width = width[i];
                    slab.SlabOpenings[i].Side = side[i];
                }
                else
                {
                    AddOpening(slab, onChange, left[i], bottom[i], length[i], width[i], side[i]);
                }
            }

            // Example: with 5 existing and openingNo 2, the call is RemoveOpening(slab, onChange,
            // 2, 3), which drops indices 2 to 4 in one event.
            if (currentOpeningNo > openingNo)
            {
                RemoveOpening(slab, onChange, openingNo, (currentOpeningNo - openingNo));
            }

            return true;
        }

       

        /// <summary>
        /// The event sends oldOpenings as the list before the add and a fresh array after it.
        /// </summary>
        public static void AddOpening(LorvaraSlabBase slab, OnChanged onChange, double left, double bottom, double length, double width, LorvaraSlabOpeningSide side)
        {
            // Preserve old data
            var oldOpenings = slab.SlabOpenings.ToArray();

            // add new data
            LorvaraSlabOpening newData = new LorvaraSlabOpening();
            newData.X = left;
            newData.Y = bottom;
            newData.Length = length;
            newData.Width = width;
            newData.Side = side;

            // Stopping the logging
            LorvaraCellBeamChangesLogger.PauseLogging = true;
            // Logging is paused only around the Add, and the event is raised after logging
            // resumes.
            slab.SlabOpenings.Add(newData);
            LorvaraCellBeamChangesLogger.PauseLogging = false;
            
            // Raise event

            var e = new LorvaraCellBeamChangeEventArgs(slab.GetType(), __SlabOpeningCount, oldOpenings, slab.SlabOpenings.ToArray(), true);
            onChange(slab, e);
        }

        /// <summary>
        /// Removes count openings starting at index, so index + count must not exceed the list's
        /// count.
        /// </summary>
        public static void RemoveOpening(LorvaraSlabBase slab, OnChanged onChange, int index, int count)
        {
            // Preserve old data
            var oldOpenings = slab.SlabOpenings.ToArray();

            // Stoping the logging
            LorvaraCellBeamChangesLogger.PauseLogging = true;
            // Update opening
            
            slab.SlabOpenings.RemoveRange(index, count);
           
            // Starting the logging
           LorvaraCellBeamChangesLogger.PauseLogging = false;
            
            // Raise event
            var e = new LorvaraCellBeamChangeEventArgs(slab.GetType(), __SlabOpeningCount, oldOpenings, slab.SlabOpenings.ToArray(), true);
            onChange(slab, e);
        }

        public static bool GetSlabOpenings(LorvaraSlabBase slab, out int openingNo, out double[] left, out double[] bottom, out double[] length, out double[] width, out LorvaraSlabOpeningSide[] side)
        {
            // A missing collection yields zero and null arrays, not empty arrays, so callers must
            // check for null.
            if (slab.SlabOpenings == null)
            {
                openingNo = 0;
                left = null;
                bottom = null;
                length = null;
                width = null;
                side = null;
                return true;
            }
            openingNo = slab.SlabOpenings.Count;

            left = new double[openingNo];
            bottom = new double[openingNo];
            length = new double[openingNo];
            width = new double[openingNo];
            side = new LorvaraSlabOpeningSide[openingNo];

            for (int i = 0; i < openingNo; i++)
            {
                left[i] = slab.SlabOpenings[i].X;
                bottom[i] = slab.SlabOpenings[i].Y;
                length[i] = slab.SlabOpenings[i].Length;
                width[i] = slab.SlabOpenings[i].Width;
                side[i] = slab.SlabOpenings[i].Side;
            }

            return true;
        }

        private static bool OpeningsDataChanged(LorvaraSlabBase slab, int openingNo, double[] left, double[] bottom, double[] length, double[] width, LorvaraSlabOpeningSide[] side)
        {
            // Only concrete slabs are supported; any other slab type throws.
            var s = slab as LorvaraConcreteSlabBase;
            if (s == null)
            {
                throw new NotSupportedException();
            }
            if (s.SlabOpenings == null)
            {
                throw new NotSupportedException();
            }
            // A different count is always treated as a change, so the position-by-position
            // comparison runs only on lists of equal length.
            if (s.SlabOpenings.Count != openingNo)
            {
                return true;
            }
            for (int i = 0; i < openingNo; i++)
            {
                // Doubles are compared exactly, so any difference in value, however small, counts
                // as a change.
                if (left[i] != s.SlabOpenings[i].X || bottom[i] != s.SlabOpenings[i].Y || length[i] != s.SlabOpenings[i].Length || width[i] != s.SlabOpenings[i].Width || side[i] != s.SlabOpenings[i].Side)
                {
                    return true;
                }
            }

            return false;
        }



    }
}
