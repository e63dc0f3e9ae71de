/*
 * Checks Scale by results: 5 in [0, 10] maps to 0 in [-1, 1], out-of-range values come back
 * unchanged, equal bounds give the lower target, empty arrays are refused, and ScaleArray stops at
 * the first out-of-range value.
 */
using NN_Lib_NET6;
using Xunit;

public class ScaleTests
{
    [Fact]
    public void ScaleValueCases()
    {
        Assert.Equal(0, Scale.ScaleValue(5, 0, 10, -1, 1));
        Assert.Equal(11, Scale.ScaleValue(11, 0, 10, -1, 1));
        Assert.Equal(-1, Scale.ScaleValue(5, 5, 5, -1, 1));
    }

    [Fact]
    public void EmptyArrayIsRefused()
    {
        double min = 7, max = 8;
        Assert.False(Scale.GetScaleRange(new double[0], ref min, ref max));
        Assert.Equal(7, min);
        Assert.False(Scale.ScaleArray(new double[0], 0, 1));
    }

    [Fact]
    public void ScaleArrayStopsAtFirstOutOfRangeValue()
    {
        double[] values = { 0, 5, 20, 10 };
        Assert.False(Scale.ScaleArray(values, 0, 10, 0, 1));
        Assert.Equal(new double[] { 0, 0.5, 20, 10 }, values);
    }
}
