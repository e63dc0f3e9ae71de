Imports System.Globalization
Imports System.IO
Imports NN_Lib_NET6

''' <summary>
''' The network behind the predictor window: reads the training ranges, trains, predicts into the
''' sheet, saves and loads. One row of a range is one sample.
''' </summary>
Public Class Predictor

    Public Enum enuNeuralNetworkState
        NO_NETWORK
        LOADED_NETWORK
        TRAINED_NETWORK
    End Enum

    ''' <summary>
    ''' NeuralNet's activation types 0 to 3.
    ''' </summary>
    Public Enum enuActivationFunction
        FUNC_ZEROT
        FUNC_TANH
        FUNC_EXP05
        FUNC_EXP
    End Enum

    Private Const FileHeader As String = "PredictorNetwork"

    Public Event EpochStart(ByVal Epoch As Int64)
    Public Event EpochEnd(ByVal Epoch As Int64, ByVal WeightDelta As Double)

    ''' <summary>
    ''' The training outputs as read, unscaled: one row a sample.
    ''' </summary>
    Public mOutputsTraningNotMasshab As Double(,)

    Private mNet As NeuralNet
    Private mTrainingInputs As Double()()
    Private mTrainingOutputs As Double()()
    ' Per column the minimum and maximum the values were scaled from; Nothing when not scaled.
    Private mInputRanges As Double(,)
    Private mOutputRanges As Double(,)
    Private mAbort As Boolean

    Public Property State As enuNeuralNetworkState
    Public Property ActivationFunction As enuActivationFunction
    Public Property CellInputs As String
    Public Property CellOutputs As String
    Public Property CellPredictInputs As String
    Public Property CellPredictOutputs As String
    Public Property InitWeight As Double
    Public Property AutoScaleValues As Boolean
    Public Property ErrorMinimumWeightsDelta As Double
    Public Property MaxEpochCount As Int64
    ''' <summary>
    ''' 0: no hidden layer.
    ''' </summary>
    Public Property NeuronsInHiddenLayer As Integer
    Public Property DecimalPlaceFormat As Integer
    Public Property LearningRate As Double
    Public Property Momentum As Double

    ''' <summary>
    ''' Reads the training ranges and builds a net with random weights; State stays NO_NETWORK
    ''' until training.
    ''' </summary>
    Public Sub CreateNetwork()
        Dim inputs As Single(,) = ReadRange(CellInputs)
        Dim outputs As Single(,) = ReadRange(CellOutputs)
        ReDim mOutputsTraningNotMasshab(outputs.GetUpperBound(0), outputs.GetUpperBound(1))
        Array.Copy(outputs, mOutputsTraningNotMasshab, outputs.Length)
        mInputRanges = If(AutoScaleValues, ColumnRanges(inputs), Nothing)
        mOutputRanges = If(AutoScaleValues, ColumnRanges(outputs), Nothing)
        ReDim mTrainingInputs(inputs.GetUpperBound(0))
        ReDim mTrainingOutputs(inputs.GetUpperBound(0))
        For row As Integer = 0 To inputs.GetUpperBound(0)
            mTrainingInputs(row) = ScaleRow(inputs, row, mInputRanges)
            mTrainingOutputs(row) = ScaleRow(outputs, row, mOutputRanges)
        Next

        mNet = New NeuralNet()
        If NeuronsInHiddenLayer > 0 Then
            mNet.SetLayers({inputs.GetLength(1), NeuronsInHiddenLayer, outputs.GetLength(1)})
        Else
            mNet.SetLayers({inputs.GetLength(1), outputs.GetLength(1)})
        End If
        mNet.SetCommonSigmoidFuncsType(ActivationFunction)
        mNet.SetRandomWeights(InitWeight)
        State = enuNeuralNetworkState.NO_NETWORK
    End Sub

    ''' <summary>
    ''' Trains every sample once an epoch until the epoch's largest weight change falls below
    ''' ErrorMinimumWeightsDelta, MaxEpochCount is reached or AbortTraining is called.
    ''' </summary>
    Public Sub TrainNetwork()
        mNet.SetLearningRate(LearningRate)
        mNet.SetMomentum(Momentum)
        mAbort = False
        Dim epoch As Int64 = 0
        Dim delta As Double
        Do
            epoch += 1
            RaiseEvent EpochStart(epoch)
            If mAbort Then Exit Do
            delta = 0
            For sample As Integer = 0 To mTrainingInputs.Length - 1
                delta = Math.Max(delta, mNet.TrainSample(mTrainingInputs(sample), mTrainingOutputs(sample)))
            Next
            RaiseEvent EpochEnd(epoch, delta)
        Loop Until delta < ErrorMinimumWeightsDelta OrElse epoch >= MaxEpochCount OrElse mAbort
        State = enuNeuralNetworkState.TRAINED_NETWORK
    End Sub

    Public Sub AbortTraining()
        mAbort = True
    End Sub

    ''' <summary>
    ''' The net's outputs for the training inputs, unscaled, shaped as mOutputsTraningNotMasshab.
    ''' </summary>
    Public Function GetPredictedOutputs() As Double(,)
        Dim results(mTrainingInputs.Length - 1, mNet.GetNumberOfOutputs() - 1) As Double
        For row As Integer = 0 To mTrainingInputs.Length - 1
            Dim outputs As Double() = Run(mTrainingInputs(row))
            For column As Integer = 0 To outputs.Length - 1
                results(row, column) = outputs(column)
            Next
        Next
        Return results
    End Function

    ''' <summary>
    ''' Writes the outputs for CellPredictInputs, rounded to DecimalPlaceFormat decimals, into the
    ''' block that starts at CellPredictOutputs' top-left cell.
    ''' </summary>
    Public Sub Predict()
        Dim inputs As Single(,) = ReadRange(CellPredictInputs)
        If inputs.GetLength(1) <> mNet.GetNumberOfInputs() Then
            MsgBox(PredictorXLManager.TextErrorInputTraningInputPredictAlignment, MsgBoxStyle.Critical, PredictorXLManager.TitleProject)
            Exit Sub
        End If
        Dim results(inputs.GetUpperBound(0), mNet.GetNumberOfOutputs() - 1) As Double
        For row As Integer = 0 To inputs.GetUpperBound(0)
            Dim outputs As Double() = Run(ScaleRow(inputs, row, mInputRanges))
            For column As Integer = 0 To outputs.Length - 1
                results(row, column) = Math.Round(outputs(column), Math.Min(DecimalPlaceFormat, 15))
            Next
        Next
        MyExcelProperties.MyExcel.Range(CellPredictOutputs).Cells(1, 1).Resize(results.GetLength(0), results.GetLength(1)).Value = results
    End Sub

    ''' <summary>
    ''' Writes the net, its activation, its scaling ranges and PredictorXLManager.ParameterNetwork,
    ''' which follows the line FindSymbolsEnd.
    ''' </summary>
    Public Sub SaveNetwork(ByVal FileName As String)
        File.WriteAllText(FileName, String.Join(vbLf, FileHeader, CInt(ActivationFunction), RangesText(mInputRanges),
                                                RangesText(mOutputRanges), mNet.Export(), PredictorXLManager.FindSymbolsEnd,
                                                PredictorXLManager.ParameterNetwork))
    End Sub

    ''' <summary>
    ''' Reads a file SaveNetwork wrote; any other file throws.
    ''' </summary>
    Public Sub LoadNetwork(ByVal FileName As String)
        Dim text As String = File.ReadAllText(FileName).Replace(vbCrLf, vbLf)
        Dim marker As String = vbLf & PredictorXLManager.FindSymbolsEnd & vbLf
        Dim endNet As Integer = text.IndexOf(marker)
        Dim net As New NeuralNet()
        Try
            ' Header, activation, input ranges, output ranges, then the net.
            Dim lines As String() = text.Substring(0, Math.Max(endNet, 0)).Split({vbLf}, 5, StringSplitOptions.None)
            If endNet < 0 OrElse lines(0) <> FileHeader OrElse Not net.Import(lines(4)) Then Throw New FormatException()
            ActivationFunction = CType(Integer.Parse(lines(1), CultureInfo.InvariantCulture), enuActivationFunction)
            mInputRanges = ParseRanges(lines(2))
            mOutputRanges = ParseRanges(lines(3))
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is IndexOutOfRangeException OrElse TypeOf ex Is OverflowException
            Throw New InvalidDataException(FileName & " holds no saved network.")
        End Try
        mNet = net
        Dim parameters As String = text.Substring(endNet + marker.Length)
        PredictorXLManager.ParameterNetwork = If(parameters = "", Nothing, parameters)
        State = enuNeuralNetworkState.LOADED_NETWORK
    End Sub

    Private Shared Function ReadRange(ByVal address As String) As Single(,)
        Return PredictorXLManager.Range2ArraySingle(MyExcelProperties.MyExcel.Range(address))
    End Function

    ''' <summary>
    ''' The scaled values lie in the activation's range: 0..1 for the logistic types, -1..1 for the others.
    ''' </summary>
    Private ReadOnly Property ScaledMinimum As Double
        Get
            If ActivationFunction = enuActivationFunction.FUNC_EXP05 OrElse ActivationFunction = enuActivationFunction.FUNC_EXP Then Return 0
            Return -1
        End Get
    End Property

    Private Shared Function ColumnRanges(ByVal values As Single(,)) As Double(,)
        Dim ranges(values.GetUpperBound(1), 1) As Double
        For column As Integer = 0 To values.GetUpperBound(1)
            Dim columnValues(values.GetUpperBound(0)) As Double
            For row As Integer = 0 To values.GetUpperBound(0)
                columnValues(row) = values(row, column)
            Next
            Scale.GetScaleRange(columnValues, ranges(column, 0), ranges(column, 1))
        Next
        Return ranges
    End Function

    Private Function ScaleRow(ByVal values As Single(,), ByVal row As Integer, ByVal ranges As Double(,)) As Double()
        Dim scaled(values.GetUpperBound(1)) As Double
        For column As Integer = 0 To values.GetUpperBound(1)
            scaled(column) = values(row, column)
            If ranges IsNot Nothing Then scaled(column) = Scale.ScaleValue(scaled(column), ranges(column, 0), ranges(column, 1), ScaledMinimum, 1)
        Next
        Return scaled
    End Function

    ''' <summary>
    ''' The net's unscaled outputs for scaled inputs.
    ''' </summary>
    Private Function Run(ByVal inputs As Double()) As Double()
        mNet.SetInputValuesConvex(inputs, 1, True)
        Dim outputs As Double() = mNet.GetOutputValues()
        If mOutputRanges IsNot Nothing Then
            For column As Integer = 0 To outputs.Length - 1
                outputs(column) = Scale.ScaleValue(outputs(column), ScaledMinimum, 1, mOutputRanges(column, 0), mOutputRanges(column, 1))
            Next
        End If
        Return outputs
    End Function

    Private Shared Function RangesText(ByVal ranges As Double(,)) As String
        If ranges Is Nothing Then Return ""
        Dim values As New List(Of String)
        For Each value As Double In ranges
            values.Add(value.ToString("R", CultureInfo.InvariantCulture))
        Next
        Return String.Join(" ", values)
    End Function

    Private Shared Function ParseRanges(ByVal text As String) As Double(,)
        If text = "" Then Return Nothing
        Dim values As String() = text.Split(" "c)
        Dim ranges(values.Length \ 2 - 1, 1) As Double
        For i As Integer = 0 To values.Length - 1
            ranges(i \ 2, i Mod 2) = Double.Parse(values(i), CultureInfo.InvariantCulture)
        Next
        Return ranges
    End Function
End Class
