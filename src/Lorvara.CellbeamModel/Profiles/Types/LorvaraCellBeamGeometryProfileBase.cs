/*
 * Data object shared by the cell beam profile types, holding span, sections, web openings and the
 * uniform spacing flag. Openings starts as an empty list and UniformSpacing as true, while
 * Sections stays null until assigned.
 */
using System;
using System.Collections.Generic;
using Lorvara.Core;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.CellbeamModel.ModelData.Profiles;

namespace Lorvara.CellbeamModel.ModelData.Profiles.Types
{
    [LorvaraObjectVersion("1.0", "")]
    public abstract class LorvaraCellBeamGeometryProfileBase : ILorvaraCellBeamProfile
    {
        public bool UniformSpacing { get; set; } = true;
        public LorvaraCellBeamGeometryProfileBase()
        {
            this.Openings = new List<LorvaraCellBeamWebOpeningBase>();
        }
        public List<LorvaraCellBeamWebOpeningBase> Openings { get; set; }

        public List<LorvaraProfileSection> Sections { get; set; }

        public double Span { get; set; }
    }
}
