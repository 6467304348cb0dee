/*
 * Declares a geometry profile whose openings are restricted to cell beam web openings.
 */
using System.Collections.Generic;
using Lorvara.Core.Model;

namespace Lorvara.CellbeamModel.ModelData.Profiles.Types
{
    public interface ILorvaraCellBeamProfile : ILorvaraGeometryProfile
    {
        /// <summary>
        /// The new modifier hides the inherited Openings member with this typed list.
        /// </summary>
        new List<LorvaraCellBeamWebOpeningBase> Openings { get; set; }
    }
}
