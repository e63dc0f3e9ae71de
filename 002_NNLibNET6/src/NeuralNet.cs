/*
 * Holds a neural network's state as native pointers (layers, input and output buffers, an export
 * buffer and a vars_s block) along with counts, an error code and a flag for throwing on errors.
 * Callers read the sizes and the last error through simple getters. Short overloads forward to
 * fuller overloads with false as the final argument. Dispose(true) frees native memory through
 * FreeMemory and stops finalization.
 */
using System;

namespace NN_Lib_NET6
{
    public partial class NeuralNet : IDisposable
    {
        protected unsafe Layer** layers;
        protected int layersCount;
        protected unsafe double* outputs;
        protected int outputsCount;
        protected unsafe double* inputs;
        protected int inputsCount;
        protected bool ThrowExceptionOnError;
        protected int netError;
        protected unsafe sbyte* ExportBuffer;
        protected int CommonSigmoidFuncsType;
        protected unsafe vars_s* pVARS;

        public NeuralNet() 
        {
            Init();
        }

        public int GetError() 
        {
            return netError;
        }

        public bool SetThrowExceptionOnError(bool throwException) 
        {
            // Returning the old setting lets a caller switch exception behaviour for a while and
            // then restore it.
            bool previous = ThrowExceptionOnError;
            ThrowExceptionOnError = throwException;
            return previous;
        }

        public int GetNumberOfLayers() 
        {
            return layersCount;
        }

        public int GetNumberOfOutputs() 
        {
            return outputsCount;
        }
        
        public int GetNumberOfInputs() 
        {
            return inputsCount;
        }

        /// <summary>
        /// The output-width pair only renames the row-width methods, and passes their results
        /// through unchanged.
        /// </summary>
        public int GetOutputWidth() 
        {
            return GetRowWidth();
        }
        
        public int SetOutputWidth(int width) 
        {
            return SetRowWidth(width);
        }


        /// <summary>
        /// Both SetInputValuesConvex overloads here forward to the three-argument form with false,
        /// so callers who omit the flag get that behaviour.
        /// </summary>
        public unsafe bool SetInputValuesConvex(double* InputValues, double alfa) 
        {
            return SetInputValuesConvex(InputValues, alfa, false);
        }

        public bool SetInputValuesConvex(double[] InputValues, double alfa) 
        {
            return SetInputValuesConvex(InputValues, alfa, false);
        }

        public unsafe NeuronSigmoidFuncsDefinition* SetSigmoidFuncs(NeuronSigmoidFuncsDefinition* newSigmoidFuncs, int layerIndex, int neuronIndex)
        {
            return SetSigmoidFuncs(newSigmoidFuncs, layerIndex, neuronIndex, false);
        }
        /// <summary>
        /// FreeMemory() runs only when disposing is true; the false path does nothing here.
        /// </summary>
        protected virtual void Dispose(bool disposing) 
        {
            if (disposing) 
            {
                FreeMemory();
            }
        }

        public void Dispose() 
        {
            Dispose(true);
            // Memory has already been freed at this point, so the garbage collector is told not to
            // run a finalizer for this object.
            GC.SuppressFinalize(this);
        }
    
    }

};
