using DomeMapPoint_Org;
using Xunit;

// DomeMapPoint_Dll turns a telescope Az/Alt into a dome Az/Alt from a map of points.
public class DomeMapPointTests
{
    // Three mapped pairs where the dome leads the telescope by 5 degrees of azimuth.
    static DomeMapPoint_Dll Map()
    {
        var map = new DomeMapPoint_Dll();
        map.init(3, 0);
        map.addPoint(false, 10, 20, 15, 20);
        map.addPoint(false, 50, 20, 55, 20);
        map.addPoint(false, 30, 60, 35, 60);
        return map;
    }

    [Fact]
    public void PositionInsideTheMap_IsInterpolatedFromItsTriangle()
    {
        var p = Map().calculate(false, 30, 30, 0.5, 100);
        Assert.Equal(35, p.D_az, 6);
        Assert.Equal(30, p.D_alt, 6);
    }

    [Fact]
    public void PositionOnAMappedPoint_ReturnsThatPoint()
    {
        var map = Map();
        var p = map.calculate(false, 50.2, 20, 0.5, 100);
        Assert.Equal(55, p.D_az);
        Assert.Equal(50, map.get_T1().T_az);
    }

    [Fact]
    public void PositionOutsideTheRadius_IsACalculationProblem()
    {
        var p = Map().calculate(false, 200, 30, 0.5, 20);
        Assert.Equal(-1, p.D_az);
        Assert.Equal(-1, p.D_alt);
    }

    [Fact]
    public void PositionWithNoTriangleAroundIt_IsACalculationProblem()
    {
        var p = Map().calculate(false, 30, 10, 0.5, 1000);
        Assert.Equal(-1, p.D_az);
        Assert.Equal(-1, p.D_alt);
    }

    // The driver reserves room from its point counts, which can exceed the points it then adds.
    [Fact]
    public void UnfilledReservedRoom_IsNoMappedPoint()
    {
        var map = new DomeMapPoint_Dll();
        map.init(4, 0);
        map.addPoint(false, 10, 20, 15, 20);
        map.addPoint(false, 50, 20, 55, 20);
        map.addPoint(false, 30, 60, 35, 60);
        Assert.Equal(-1, map.calculate(false, 0.2, 0.2, 0.5, 100).D_az);
    }

    [Fact]
    public void EmptyOrClosedMap_IsACalculationProblem()
    {
        var map = Map();
        map.exit();
        Assert.Equal(-1, map.calculate(false, 30, 30, 0.5, 100).D_az);
        Assert.Equal(-1, new DomeMapPoint_Dll().calculate(true, 30, 30, 0.5, 100).D_az);
    }
}
