/*
 * Exercises NeuralNet through its public calls: learning OR, blending inputs, swapping one
 * neuron's activation, error reporting on an empty net, and an Export and Import round trip. Small
 * nets come from Import text so that outputs can be worked out by hand.
 */
using System;
using NN_Lib_NET6;
using Xunit;

public class NeuralNetTests
{
    // Two inputs, one neuron of type 0 with weights 1 and 1 and bias 0.
    private static NeuralNet SumNet()
    {
        NeuralNet net = new NeuralNet();
        Assert.True(net.Import("2 2 1 0\n1 1 0"));
        return net;
    }

    [Fact]
    public void LearnsOr()
    {
        NeuralNet net = new NeuralNet();
        net.SetLayers(new[] { 2, 3, 1 });
        net.SetCommonSigmoidFuncsType(3);
        net.SetRandomWeights(0.5);
        net.SetLearningRate(0.5);
        net.SetMomentum(0.5);
        double[][] inputs = { new[] { 0.0, 0 }, new[] { 0.0, 1 }, new[] { 1.0, 0 }, new[] { 1.0, 1 } };
        double[] targets = { 0, 1, 1, 1 };
        // Training starts from random weights, so reaching 0.2 of each target depends on the draw.
        for (int epoch = 0; epoch < 3000; epoch++)
        {
            for (int s = 0; s < 4; s++)
            {
                net.TrainSample(inputs[s], new[] { targets[s] });
            }
        }

        for (int s = 0; s < 4; s++)
        {
            net.SetInputValuesConvex(inputs[s], 1, true);
            Assert.InRange(net.GetOutputValues()[0], targets[s] - 0.2, targets[s] + 0.2);
        }
    }

    [Fact]
    public void SetInputValuesConvexMixesOldAndNew()
    {
        NeuralNet net = SumNet();
        Assert.True(net.SetInputValuesConvex(new double[] { 2, 4 }, 1, true));
        // Inputs 2 and 4 sum to 6, giving 6/7.
        Assert.Equal(6.0 / 7, net.GetOutputValues()[0], 10);
        // alfa 0.5 blends the inputs to 3 and 6, sum 9, output 9/10.
        Assert.True(net.SetInputValuesConvex(new double[] { 4, 8 }, 0.5, true));
        Assert.Equal(9.0 / 10, net.GetOutputValues()[0], 10);
    }

    [Fact]
    public void SetInputValuesConvexOnEmptyNetFailsOrThrows()
    {
        NeuralNet net = new NeuralNet();
        Assert.False(net.SetInputValuesConvex(new double[] { 1 }, 1, true));
        Assert.NotEqual(0, net.GetError());
        net.SetThrowExceptionOnError(true);
        Assert.Throws<InvalidOperationException>(() => net.SetInputValuesConvex(new double[] { 1 }, 1, true));
    }

    [Fact]
    public unsafe void SetSigmoidFuncsReturnsPreviousAndChangesOutput()
    {
        NeuralNet net = SumNet();
        net.SetInputValuesConvex(new double[] { 3, 6 }, 1, true);
        NeuronSigmoidFuncsDefinition tanh = new NeuronSigmoidFuncsDefinition { Type = 1 };
        Assert.True(net.SetSigmoidFuncs(&tanh, 0, 0, true) == null);
        // Inputs 3 and 6 sum to 9, and tanh now replaces type 0 for this neuron.
        Assert.Equal(Math.Tanh(9), net.GetOutputValues()[0], 10);
        Assert.True(net.SetSigmoidFuncs(null, 0, 0, true) == &tanh);
        // A null pointer returns the neuron to type 0: 9/10.
        Assert.Equal(0.9, net.GetOutputValues()[0], 10);
        // The net has one layer, so index 1 fails, returns null and sets the error.
        Assert.True(net.SetSigmoidFuncs(&tanh, 1, 0, true) == null);
        Assert.NotEqual(0, net.GetError());
    }

    [Fact]
    public void ExportThenImportGivesSameOutputs()
    {
        NeuralNet net = new NeuralNet();
        net.SetLayers(new[] { 3, 4, 2 });
        net.SetCommonSigmoidFuncsType(1);
        net.SetRandomWeights(1);
        net.SetRowWidth(3);
        double[] inputs = { 0.2, -0.7, 0.4 };
        net.SetInputValuesConvex(inputs, 1, true);
        NeuralNet copy = new NeuralNet();
        // Exact equality holds because weights are written in round-trip form; row width 3 spreads
        // the text over several lines.
        Assert.True(copy.Import(net.Export()));
        copy.SetInputValuesConvex(inputs, 1, true);
        Assert.Equal(net.GetOutputValues(), copy.GetOutputValues());
        // The first token is not an integer, so parsing fails and Import returns false.
        Assert.False(copy.Import("no net here"));
    }
}
