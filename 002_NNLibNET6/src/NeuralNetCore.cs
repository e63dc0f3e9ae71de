/*
 * Implements a fully connected feed-forward net whose arrays live in unmanaged memory from Alloc
 * and are released only through FreeLayers and FreeMemory. SetLayers allocates each layer's
 * weights, momentum history, outputs, errors and per-neuron activation pointers.
 * SetInputValuesConvex blends new values into the inputs, and Propagate computes each layer from
 * the outputs of the one before it. TrainSample runs that forward pass, back-propagates errors
 * from the last layer to the first, and then applies the weight changes. Export and Import turn
 * sizes, common activation type and weights into whitespace-separated text and back, and failures
 * go through Fail.
 */
using System;
using System.Globalization;
using System.Runtime.InteropServices;
using System.Text;

namespace NN_Lib_NET6
{
    /// <summary>
    /// Activation of one neuron. Type is one of the codes of CommonSigmoidFuncsType:
    /// 0 x/(1+|x|), 1 tanh(x), 2 1/(1+e^(-x/2)), 3 1/(1+e^(-x)).
    /// </summary>
    public struct NeuronSigmoidFuncsDefinition
    {
        /// <summary>
        /// Read by SigmoidType only for neurons whose pointer to this struct is set; values other
        /// than 0, 1 and 2 fall to the default branches of Activate and Derivative, the logistic
        /// function.
        /// </summary>
        public int Type;
    }

    /// <summary>
    /// One layer of neurons. Each neuron holds inputsCount weights followed by its bias.
    /// </summary>
    public unsafe struct Layer
    {
        public int neuronsCount;
        public int inputsCount;
        /// <summary>
        /// Neuron n's block starts at n * (inputsCount + 1); e.g. with 3 inputs, neuron 1 uses
        /// indices 4 to 6 and its bias sits at 7.
        /// </summary>
        public double* weights;
        /// <summary>
        /// Same layout as weights; holds the change last applied to each weight, which TrainSample
        /// multiplies by momentum.
        /// </summary>
        public double* previousChanges;
        public double* outputs;
        /// <summary>
        /// Per-neuron error already multiplied by the activation slope, written in the backward
        /// pass and read by the previous layer's backward step and by the weight update.
        /// </summary>
        public double* errors;
        /// <summary>
        /// One pointer per neuron, null meaning the net's common type; the caller's pointer is
        /// stored as is, and FreeLayers frees only this pointer array, not the structs.
        /// </summary>
        public NeuronSigmoidFuncsDefinition** sigmoidFuncs;
    }

    /// <summary>
    /// Training variables of a net.
    /// </summary>
    public struct vars_s
    {
        public double learningRate;
        public double momentum;
        /// <summary>
        /// Number of weights Export writes before a line break.
        /// </summary>
        public int rowWidth;
    }

    public partial class NeuralNet
    {
        /// <summary>
        /// Codes stored in netError by Fail.
        /// </summary>
        private const int ErrorNoInputs = 1;
        private const int ErrorIndex = 2;
        private const int ErrorImport = 3;

        /// <summary>
        /// Shared by every NeuralNet instance; only SetRandomWeights draws from it.
        /// </summary>
        private static readonly Random random = new Random();

        protected unsafe void Init()
        {
            layers = null;
            layersCount = 0;
            outputs = null;
            outputsCount = 0;
            inputs = null;
            inputsCount = 0;
            ThrowExceptionOnError = false;
            netError = 0;
            ExportBuffer = null;
            CommonSigmoidFuncsType = 0;
            // The training settings sit in one unmanaged block that FreeMemory releases; the
            // getters and setters below dereference it directly.
            pVARS = (vars_s*)Alloc(sizeof(vars_s));
            pVARS->learningRate = 0.1;
            pVARS->momentum = 0;
            pVARS->rowWidth = 10;
        }

        /// <summary>
        /// Frees every block the net holds.
        /// </summary>
        protected unsafe void FreeMemory()
        {
            FreeLayers();
            // Free skips null, so this runs whether or not Export was ever called.
            Free(ExportBuffer);
            ExportBuffer = null;
            Free(pVARS);
            pVARS = null;
        }

        public unsafe int GetRowWidth()
        {
            return pVARS->rowWidth;
        }

        /// <summary>
        /// Returns the width set before, so a caller can restore it.
        /// </summary>
        public unsafe int SetRowWidth(int width)
        {
            int previous = pVARS->rowWidth;
            pVARS->rowWidth = width;
            return previous;
        }

        public unsafe void SetLearningRate(double learningRate)
        {
            pVARS->learningRate = learningRate;
        }

        public unsafe void SetMomentum(double momentum)
        {
            pVARS->momentum = momentum;
        }

        public void SetCommonSigmoidFuncsType(int type)
        {
            CommonSigmoidFuncsType = type;
        }

        /// <summary>
        /// Builds a new net: sizes[0] inputs, then the neurons of each layer, the last layer giving
        /// the outputs. The weights start at 0.
        /// </summary>
        public unsafe bool SetLayers(int[] sizes)
        {
            // Releases any earlier net first, so calling SetLayers again discards all previous
            // weights and inputs.
            FreeLayers();
            inputsCount = sizes[0];
            inputs = (double*)Alloc(inputsCount * sizeof(double));
            // sizes[0] counts inputs rather than a layer, so n sizes give n - 1 layers; e.g. {2,
            // 3, 1} gives a hidden layer of 3 and an output layer of 1.
            layersCount = sizes.Length - 1;
            layers = (Layer**)Alloc(layersCount * sizeof(Layer*));
            for (int l = 0; l < layersCount; l++)
            {
                Layer* layer = (Layer*)Alloc(sizeof(Layer));
                layer->neuronsCount = sizes[l + 1];
                layer->inputsCount = sizes[l];
                int weightsCount = WeightsCount(layer);
                layer->weights = (double*)Alloc(weightsCount * sizeof(double));
                layer->previousChanges = (double*)Alloc(weightsCount * sizeof(double));
                layer->outputs = (double*)Alloc(layer->neuronsCount * sizeof(double));
                layer->errors = (double*)Alloc(layer->neuronsCount * sizeof(double));
                // Alloc zeroes each block, so weights, changes and outputs start at 0 and every
                // neuron starts with a null pointer, meaning the common type.
                layer->sigmoidFuncs = (NeuronSigmoidFuncsDefinition**)Alloc(layer->neuronsCount * sizeof(NeuronSigmoidFuncsDefinition*));
                layers[l] = layer;
            }

            // outputs aliases the last layer's output block rather than owning its own, so
            // FreeLayers only clears it.
            outputs = layers[layersCount - 1]->outputs;
            outputsCount = layers[layersCount - 1]->neuronsCount;
            return true;
        }

        /// <summary>
        /// Sets every weight and bias to a random value within plus or minus range.
        /// </summary>
        public unsafe void SetRandomWeights(double range)
        {
            for (int l = 0; l < layersCount; l++)
            {
                Layer* layer = layers[l];
                int weightsCount = WeightsCount(layer);
                for (int w = 0; w < weightsCount; w++)
                {
                    // NextDouble lies in [0, 1), so each value lies in [-range, range).
                    layer->weights[w] = (random.NextDouble() * 2 - 1) * range;
                    // Clearing the stored changes keeps momentum from carrying steps made for the
                    // old weights.
                    layer->previousChanges[w] = 0;
                }
            }
        }

        /// <summary>
        /// Reads inputsCount values, so InputValues must hold at least that many; alfa 1 replaces
        /// the inputs, 0 keeps them, and inputs start at 0 after SetLayers.
        /// </summary>
        public unsafe bool SetInputValuesConvex(double* InputValues, double alfa, bool propagate)
        {
            if (inputsCount == 0)
            {
                return Fail(ErrorNoInputs, "The net has no inputs.");
            }

            for (int i = 0; i < inputsCount; i++)
            {
                // E.g. old input 2, new value 4, alfa 0.5 gives 0.5 * 4 + 0.5 * 2 = 3.
                inputs[i] = alfa * InputValues[i] + (1 - alfa) * inputs[i];
            }

            if (propagate)
            {
                Propagate();
            }

            return true;
        }

        public unsafe bool SetInputValuesConvex(double[] InputValues, double alfa, bool propagate)
        {
            // Pins the array so the pointer stays valid while the values are read.
            fixed (double* values = InputValues)
            {
                return SetInputValuesConvex(values, alfa, propagate);
            }
        }

        /// <summary>
        /// Gives one neuron its own activation and returns the one it had; null stands for the
        /// net's common type.
        /// </summary>
        public unsafe NeuronSigmoidFuncsDefinition* SetSigmoidFuncs(NeuronSigmoidFuncsDefinition* newSigmoidFuncs, int layerIndex, int neuronIndex, bool propagate)
        {
            // The layer index is checked before layers[layerIndex] is read for its neuron count.
            if (layerIndex < 0 || layerIndex >= layersCount || neuronIndex < 0 || neuronIndex >= layers[layerIndex]->neuronsCount)
            {
                Fail(ErrorIndex, "The layer or neuron index is out of range.");
                return null;
            }

            NeuronSigmoidFuncsDefinition* old = layers[layerIndex]->sigmoidFuncs[neuronIndex];
            // The struct behind this pointer must stay at its address for as long as the net may
            // compute this neuron.
            layers[layerIndex]->sigmoidFuncs[neuronIndex] = newSigmoidFuncs;
            if (propagate)
            {
                Propagate();
            }

            return old;
        }

        public unsafe double[] GetOutputValues()
        {
            // A managed copy, so later propagation does not change arrays already handed out.
            double[] values = new double[outputsCount];
            for (int i = 0; i < outputsCount; i++)
            {
                values[i] = outputs[i];
            }

            return values;
        }

        /// <summary>
        /// Trains one sample by back-propagation with momentum and returns the largest absolute
        /// weight change made.
        /// </summary>
        public unsafe double TrainSample(double[] InputValues, double[] targets)
        {
            // The forward pass leaves every layer's outputs in place for the error and update
            // steps; on failure 0 is returned with netError set.
            if (!SetInputValuesConvex(InputValues, 1, true))
            {
                return 0;
            }

            // Runs from the last layer back, because a hidden neuron's error needs the next
            // layer's errors already computed.
            for (int l = layersCount - 1; l >= 0; l--)
            {
                Layer* layer = layers[l];
                for (int n = 0; n < layer->neuronsCount; n++)
                {
                    double error;
                    if (l == layersCount - 1)
                    {
                        error = targets[n] - layer->outputs[n];
                    }
                    else
                    {
                        Layer* next = layers[l + 1];
                        error = 0;
                        for (int k = 0; k < next->neuronsCount; k++)
                        {
                            // The weight from neuron n of this layer into neuron k of the next
                            // sits at offset n in k's block.
                            error += next->weights[k * (next->inputsCount + 1) + n] * next->errors[k];
                        }
                    }

                    // Derivative takes the output rather than the sum, since each slope here can
                    // be written from the output.
                    layer->errors[n] = error * Derivative(SigmoidType(layer, n), layer->outputs[n]);
                }
            }

            double maxChange = 0;
            // Weights change only after every error is known, so the backward pass used the
            // weights of the forward pass.
            for (int l = 0; l < layersCount; l++)
            {
                Layer* layer = layers[l];
                double* layerInputs = LayerInputs(l);
                for (int n = 0; n < layer->neuronsCount; n++)
                {
                    double* weights = layer->weights + n * (layer->inputsCount + 1);
                    double* changes = layer->previousChanges + n * (layer->inputsCount + 1);
                    for (int i = 0; i <= layer->inputsCount; i++)
                    {
                        // Index inputsCount is the bias, whose input is the constant 1.
                        double input = i < layer->inputsCount ? layerInputs[i] : 1;
                        // E.g. rate 0.5, error 0.2, input 1, momentum 0.5 and previous change 0.1
                        // give 0.1 + 0.05 = 0.15.
                        double change = pVARS->learningRate * layer->errors[n] * input + pVARS->momentum * changes[i];
                        weights[i] += change;
                        changes[i] = change;
                        maxChange = Math.Max(maxChange, Math.Abs(change));
                    }
                }
            }

            return maxChange;
        }

        /// <summary>
        /// Exports sizes, activation and weights as text, GetRowWidth() values to a line, through
        /// ExportBuffer.
        /// </summary>
        public unsafe string Export()
        {
            StringBuilder text = new StringBuilder();
            // The header holds the count of sizes (layers plus one), the input count, each layer's
            // neuron count, then the common type, e.g. 2 2 1 0.
            text.Append(layersCount + 1).Append(' ').Append(inputsCount);
            for (int l = 0; l < layersCount; l++)
            {
                text.Append(' ').Append(layers[l]->neuronsCount);
            }

            text.Append(' ').Append(CommonSigmoidFuncsType).Append('\n');
            int column = 0;
            for (int l = 0; l < layersCount; l++)
            {
                int weightsCount = WeightsCount(layers[l]);
                for (int w = 0; w < weightsCount; w++)
                {
                    // The "R" format with the invariant culture writes a dot as decimal mark and a
                    // value double.Parse reads back unchanged.
                    text.Append(layers[l]->weights[w].ToString("R", CultureInfo.InvariantCulture));
                    // The column count runs across layers; a line break follows every rowWidth-th
                    // value and a space every other, so the text may end with a space.
                    text.Append(++column % pVARS->rowWidth == 0 ? '\n' : ' ');
                }
            }

            byte[] bytes = Encoding.ASCII.GetBytes(text.ToString());
            Free(ExportBuffer);
            // One extra byte holds the terminating zero; the buffer stays held until the next
            // Export or FreeMemory.
            ExportBuffer = (sbyte*)Alloc(bytes.Length + 1);
            Marshal.Copy(bytes, 0, (IntPtr)ExportBuffer, bytes.Length);
            ExportBuffer[bytes.Length] = 0;
            return new string(ExportBuffer);
        }

        /// <summary>
        /// Rebuilds the net from text that Export wrote; text of another form is an error.
        /// </summary>
        public unsafe bool Import(string text)
        {
            // Any run of spaces, tabs or line breaks separates tokens, so the line layout Export
            // chose does not matter.
            string[] tokens = text.Split(new[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
            try
            {
                // The first token counts the sizes that follow; a missing token raises
                // IndexOutOfRangeException, caught below.
                int[] sizes = new int[int.Parse(tokens[0], CultureInfo.InvariantCulture)];
                int position = 1;
                for (int s = 0; s < sizes.Length; s++)
                {
                    sizes[s] = int.Parse(tokens[position++], CultureInfo.InvariantCulture);
                }

                int type = int.Parse(tokens[position++], CultureInfo.InvariantCulture);
                int weightsTotal = 0;
                for (int s = 1; s < sizes.Length; s++)
                {
                    // E.g. sizes {2, 1} need 1 * (2 + 1) = 3 weights.
                    weightsTotal += sizes[s] * (sizes[s - 1] + 1);
                }

                // The count must match exactly, so text with extra or missing numbers is refused
                // before the current net is replaced; 2 2 1 0 1 1 0 has 4 header tokens and 3
                // weights.
                if (sizes.Length < 2 || tokens.Length != position + weightsTotal)
                {
                    return Fail(ErrorImport, "The text holds no exported net.");
                }

                // SetLayers frees the old net, and weights then fill in the order Export wrote
                // them.
                SetLayers(sizes);
                CommonSigmoidFuncsType = type;
                for (int l = 0; l < layersCount; l++)
                {
                    int weightsCount = WeightsCount(layers[l]);
                    for (int w = 0; w < weightsCount; w++)
                    {
                        layers[l]->weights[w] = double.Parse(tokens[position++], CultureInfo.InvariantCulture);
                    }
                }
            }
            catch (Exception ex) when (ex is FormatException || ex is OverflowException || ex is IndexOutOfRangeException)
            {
                return Fail(ErrorImport, "The text holds no exported net.");
            }

            return true;
        }

        /// <summary>
        /// Layers are computed in order, since each reads the outputs of the one before it.
        /// </summary>
        private unsafe void Propagate()
        {
            for (int l = 0; l < layersCount; l++)
            {
                Layer* layer = layers[l];
                double* layerInputs = LayerInputs(l);
                for (int n = 0; n < layer->neuronsCount; n++)
                {
                    double* weights = layer->weights + n * (layer->inputsCount + 1);
                    // The sum starts from the bias stored after the neuron's input weights.
                    double sum = weights[layer->inputsCount];
                    for (int i = 0; i < layer->inputsCount; i++)
                    {
                        sum += weights[i] * layerInputs[i];
                    }

                    layer->outputs[n] = Activate(SigmoidType(layer, n), sum);
                }
            }
        }

        /// <summary>
        /// Each neuron holds a weight for every input of its layer and a bias.
        /// </summary>
        private static unsafe int WeightsCount(Layer* layer)
        {
            return layer->neuronsCount * (layer->inputsCount + 1);
        }

        /// <summary>
        /// The first layer reads the net's inputs, every other the outputs of the layer before it.
        /// </summary>
        private unsafe double* LayerInputs(int layerIndex)
        {
            return layerIndex == 0 ? inputs : layers[layerIndex - 1]->outputs;
        }

        private unsafe int SigmoidType(Layer* layer, int neuron)
        {
            // A neuron's own definition overrides the common type, e.g. a Type 1 struct gives it
            // tanh while the others keep CommonSigmoidFuncsType.
            NeuronSigmoidFuncsDefinition* definition = layer->sigmoidFuncs[neuron];
            return definition == null ? CommonSigmoidFuncsType : definition->Type;
        }

        private static double Activate(int type, double x)
        {
            switch (type)
            {
                case 0: return x / (1 + Math.Abs(x));
                case 1: return Math.Tanh(x);
                case 2: return 1 / (1 + Math.Exp(-x / 2));
                default: return 1 / (1 + Math.Exp(-x));
            }
        }

        /// <summary>
        /// The derivative of each activation, from its output y.
        /// </summary>
        private static double Derivative(int type, double y)
        {
            switch (type)
            {
                // For y = x/(1+|x|), 1 - |y| equals 1/(1+|x|), whose square is the slope.
                case 0: return (1 - Math.Abs(y)) * (1 - Math.Abs(y));
                case 1: return 1 - y * y;
                // Type 2 is the logistic of x/2, so the chain rule adds the factor 0.5.
                case 2: return 0.5 * y * (1 - y);
                default: return y * (1 - y);
            }
        }

        /// <summary>
        /// Records the code in netError, then throws InvalidOperationException when
        /// ThrowExceptionOnError is set, else returns false so callers can return its result
        /// directly.
        /// </summary>
        private bool Fail(int error, string message)
        {
            netError = error;
            if (ThrowExceptionOnError)
            {
                throw new InvalidOperationException(message);
            }

            return false;
        }

        private unsafe void FreeLayers()
        {
            // On an empty net the loop does nothing and Free skips the null pointers.
            for (int l = 0; l < layersCount; l++)
            {
                Free(layers[l]->weights);
                Free(layers[l]->previousChanges);
                Free(layers[l]->outputs);
                Free(layers[l]->errors);
                Free(layers[l]->sigmoidFuncs);
                Free(layers[l]);
            }

            Free(layers);
            Free(inputs);
            layers = null;
            inputs = null;
            outputs = null;
            layersCount = inputsCount = outputsCount = 0;
        }

        /// <summary>
        /// Allocates a zeroed block.
        /// </summary>
        private static unsafe void* Alloc(int size)
        {
            // At least one byte is requested so a zero size still yields a block; only the
            // requested bytes are zeroed.
            byte* block = (byte*)Marshal.AllocHGlobal(Math.Max(size, 1));
            for (int i = 0; i < size; i++)
            {
                block[i] = 0;
            }

            return block;
        }

        private static unsafe void Free(void* block)
        {
            if (block != null)
            {
                Marshal.FreeHGlobal((IntPtr)block);
            }
        }
    }
}
