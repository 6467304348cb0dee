/*
 * Reinforcement kinds Bar 0 and Mesh 1; every alias except PCUMeshandBar equals Bar.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraPCUReinfType

    {
        Bar, Mesh
        , Bars = Bar, PCUBars = Bar, PCUMeshandBar = Mesh, Punched = Bar
        , crControlled = Bar
    }
}
