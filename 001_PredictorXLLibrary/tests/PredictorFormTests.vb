Imports System.IO
Imports Microsoft.Office.Interop
Imports PredictorXLLibrary

''' <summary>
''' PredictorXLManager.CPredictor is shared, so every test starts from a fresh workbook, reset
''' settings and a new Predictor.
''' </summary>
Public Class PredictorFormTests

    <Fact>
    Public Sub NewRefusesABadAddressAndAcceptsAGoodPair()
        TrainingSheet()
        Using form As PredictorForm = OpenPredictor()
            ' A0 names no cell, so New must flag the inputs field with TextErrorAddres and keep
            ' Start disabled.
            form.RefEditTrainingInputs.RefEditValue = "A0:B10"
            form.RefEditTrainingOutputs.RefEditValue = "C1:C10"
            form.ButtonNew.PerformClick()
            Assert.Equal(PredictorXLManager.TextErrorAddres, form.ErrorProvider.GetError(form.RefEditTrainingInputs))
            Assert.False(form.ButtonStartStop.Enabled)
            ' A1:B10 and C1:C10 both hold ten rows, so New builds the network, clears the error
            ' and enables Start.
            form.RefEditTrainingInputs.RefEditValue = "A1:B10"
            form.ButtonNew.PerformClick()
            Assert.Equal("", form.ErrorProvider.GetError(form.RefEditTrainingInputs))
            Assert.True(form.ButtonStartStop.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub StartTrainsAndPredictWritesRoundedValuesNearTheTargets()
        Dim sheet As Excel.Application = TrainingSheet()
        Using form As PredictorForm = TrainedPredictor()
            Assert.Equal(Predictor.enuNeuralNetworkState.TRAINED_NETWORK, PredictorXLManager.CPredictor.State)
            ' Comparing with string 19 rather than literal text keeps the check independent of the
            ' interface language.
            Assert.Equal(ml.ml_string(19, ""), form.ButtonStartStop.Text)
            form.NumericUpDownPredictionDecimalPlaces.Value = 2
            ' Predict rounds to Math.Min(DecimalPlaceFormat, 15) places, so each written value
            ' must equal its own two-place rounding.
            PredictInto(form, "E1")
            Dim written As Object(,) = sheet.Range("E1:F11").Value
            For row As Integer = 1 To 10
                Dim target As Double = sheet.Range("C1").Cells(row, 1).Value
                ' The targets are i + i Mod 3; row 1, for example, expects 2, so the written value
                ' must lie between 1 and 3.
                Assert.InRange(CDbl(written(row, 1)), target - 1, target + 1)
                Assert.Equal(Math.Round(CDbl(written(row, 1)), 2), CDbl(written(row, 1)))
                ' Column F stays empty because the output range C1:C10 is one column wide, so the
                ' net has one output.
                Assert.Null(written(row, 2))
            Next
            ' Row 11 stays empty because ten input rows produce exactly ten result rows.
            Assert.Null(written(11, 1))
        End Using
    End Sub

    <Fact>
    Public Sub StopClickedAsAnEpochStartsTrainsNoFurtherEpoch()
        TrainingSheet()
        Using form As PredictorForm = NewNetworkPredictor()
            Dim ended As New List(Of Long)
            ' TrainNetwork tests mAbort right after raising EpochStart and leaves the loop. A Stop
            ' clicked at epoch 5 therefore trains nothing more, and EpochEnd last fires for epoch
            ' 4.
            AddHandler PredictorXLManager.CPredictor.EpochStart, Sub(epoch) If epoch = 5 Then form.ButtonStartStop.PerformClick()
            AddHandler PredictorXLManager.CPredictor.EpochEnd, Sub(epoch, delta) ended.Add(epoch)
            form.ButtonStartStop.PerformClick()
            Assert.Equal(4L, ended.Last())
            Assert.StartsWith(ml.ml_string(56, "") & "4", form.lblEpochsError.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PredictRefusesInputsOfAnotherColumnCount()
        Dim sheet As Excel.Application = TrainingSheet()
        Using form As PredictorForm = TrainedPredictor()
            ' A1:A10 is one column while the net takes two inputs, so Predict shows the alignment
            ' message and exits before writing.
            form.RefEditPredictionInputs.RefEditValue = "A1:A10"
            form.RefEditPredictionOutputs.RefEditValue = "E1"
            Dim seen As List(Of String) = Answering(AddressOf form.ButtonPredict.PerformClick, "OK")
            Assert.Contains(PredictorXLManager.TextErrorInputTraningInputPredictAlignment, seen.Single())
            ' The message box exits Predict before the write to the sheet, so E1 must still be
            ' empty.
            Assert.Null(sheet.Range("E1").Value)
        End Using
    End Sub

    <Fact>
    Public Sub AlignAndAlignTopsRewriteTheTrainingAddresses()
        ' Twelve filled rows make every address this test uses fall on cells that hold numbers.
        NewSheet(Enumerable.Range(1, 12).Select(Function(i) New Object() {1.0, 2.0, 3.0}).ToArray())
        Using form As PredictorForm = OpenPredictor()
            form.RefEditTrainingInputs.RefEditValue = "A2:B10"
            form.RefEditTrainingOutputs.RefEditValue = "C5:C7"
            ' Align keeps the inputs and stretches the outputs to the inputs' nine rows from their
            ' own top, so C5:C7 becomes C5:C13 with the sheet name added.
            form.ButtonAllign.PerformClick()
            Assert.Equal("A2:B10", form.RefEditTrainingInputs.RefEditValue)
            Assert.Equal("Sheet1!C5:C13", form.RefEditTrainingOutputs.RefEditValue)
            form.RefEditTrainingOutputs.RefEditValue = "C5:C8"
            ' AlignTops moves the outputs to the inputs' top row and row count, so C5:C8 becomes
            ' C2:C10. Both addresses now carry the sheet name.
            form.ButtonAllignTops.PerformClick()
            Assert.Equal("Sheet1!A2:B10", form.RefEditTrainingInputs.RefEditValue)
            Assert.Equal("Sheet1!C2:C10", form.RefEditTrainingOutputs.RefEditValue)
        End Using
    End Sub

    <Fact>
    Public Sub ASavedNetworkLoadsAgainWithItsParameters()
        Dim sheet As Excel.Application = TrainingSheet()
        ' A fresh GUID name keeps runs from reading each other's saved files.
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".pnn")
        Using form As PredictorForm = TrainedPredictor()
            ' For a file dialog, Answering types the path into the name box and clicks Save.
            Answering(AddressOf form.ButtonSave.PerformClick, file)
            Dim parameters As String = PredictorXLManager.ParameterNetwork
            Assert.NotNull(parameters)
            PredictInto(form, "E1")
            ' New and clearing ParameterNetwork ensure that what Load yields comes only from the
            ' file.
            form.ButtonNew.PerformClick()
            PredictorXLManager.ParameterNetwork = Nothing
            Answering(AddressOf form.ButtonLoad.PerformClick, file)
            Assert.Equal(Predictor.enuNeuralNetworkState.LOADED_NETWORK, PredictorXLManager.CPredictor.State)
            Assert.Equal(parameters, PredictorXLManager.ParameterNetwork)
            Assert.True(form.ButtonView.Visible)
            PredictInto(form, "F1")
            ' The weights, activation and scaling ranges (written in round-trip format) all
            ' reload, so both predictions must match.
            Assert.Equal(sheet.Range("E1:E10").Value, sheet.Range("F1:F10").Value)
        End Using
        System.IO.File.WriteAllText(file, "no network")
        ' The text has no header and no end marker, so LoadNetwork must throw
        ' InvalidDataException.
        Assert.Throws(Of InvalidDataException)(Sub() PredictorXLManager.CPredictor.LoadNetwork(file))
    End Sub

    <Fact>
    Public Sub ClosingATrainedNetworkAsksToSaveIt()
        TrainingSheet()
        Dim form As PredictorForm = TrainedPredictor()
        ' Closing a trained network asks about saving with string 53; answering Cancel must keep
        ' the window open.
        Dim seen As List(Of String) = Answering(AddressOf form.Close, "Cancel")
        Assert.Contains(ml.ml_string(53, ""), seen.Single())
        Assert.False(form.IsDisposed)
        ' Answering No closes without saving, and closing a window opened with Show disposes it.
        Answering(AddressOf form.Close, "No")
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub RestoreDefaultsPutsTheSettingsBack()
        TrainingSheet()
        Using form As PredictorForm = OpenPredictor()
            form.NumericUpDownLearningRate.Value = 0.9D
            ' PerformClick acts only on a control that can be selected, so the third tab page is
            ' shown before its button is clicked.
            form.TabPredictor.SelectedIndex = 2
            Answering(AddressOf form.btnRestoreDefaultSettings.PerformClick, "Yes")
            ' After Yes is answered, the learning rate must be back at its default of 0.3.
            Assert.Equal(0.3D, form.NumericUpDownLearningRate.Value)
        End Using
    End Sub
End Class
