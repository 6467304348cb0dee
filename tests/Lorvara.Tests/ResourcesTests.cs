using Lorvara.CellbeamResources;
using Xunit;

namespace Lorvara.Tests
{
    public class ResourcesTests
    {
        [Fact]
        public void DesignCodeResourcesGiveTheirWordingThroughTheBase()
        {
            LorvaraCellBeamResources bs = LorvaraCellBeamBSResources.Instance, ec = LorvaraCellBeamECResources.Instance;
            Assert.Equal("Dead", bs.DeadLoadLabel);
            Assert.Equal("Permanent", ec.DeadLoadLabel);
            Assert.Equal("Drifted Snow", bs.ExceptionalSnowLoadLabel);
            Assert.Equal("Exceptional Snow", ec.ExceptionalSnowLoadLabel);
            Assert.Equal("Live Factor", bs.LoadCombinations_Long_LF);
            Assert.Equal("Snow Factor", ec.LoadCombinations_Short_ESF);
            Assert.Equal("Superimposed dead factor.", ec.LoadCombination_SDF_ToolTip);
        }

        [Fact]
        public void ImagesAndIconsLoadFromTheResourceTable()
        {
            Assert.NotNull(LorvaraCellBeamResources.Welcome1_to_Cellbeam_9_0);
            Assert.Equal(16, LorvaraCellBeamResources.CellbeamSoftware.Width);
        }
    }
}
