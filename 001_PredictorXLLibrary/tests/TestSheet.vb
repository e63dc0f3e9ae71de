Imports Microsoft.Office.Interop
Imports PredictorXLLibrary

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A stand-in workbook given to the library as the host's Excel, and the predictor window opened on
''' it as RunManager opens it behind the licence check.
''' </summary>
Public Module TestSheet

    ''' <summary>
    ''' A blank workbook whose sheet holds the given rows from A1.
    ''' </summary>
    Public Function NewSheet(ByVal ParamArray rows As Object()()) As Excel.Application
        Dim application As New Excel.Application
        application.Workbooks.Add()
        For row As Integer = 0 To rows.Length - 1
            For column As Integer = 0 To rows(row).Length - 1
                application.Range("A1").Cells(row + 1, column + 1).Value = rows(row)(column)
            Next
        Next
        MyExcelProperties.MyExcel = application
        Return application
    End Function

    ''' <summary>
    ''' Ten samples: inputs in A1:B10, their sum as output in C1:C10.
    ''' </summary>
    Public Function TrainingSheet() As Excel.Application
        Return NewSheet(Enumerable.Range(1, 10).Select(Function(i) New Object() {CDbl(i), CDbl(i Mod 3), CDbl(i + i Mod 3)}).ToArray())
    End Function

    Public Function OpenPredictor() As PredictorForm
        Global.PredictorXLLibrary.My.MySettings.Default.Reset()
        PredictorXLManager.LoadAllConstantLanguage()
        ' A window closed by a user lets go of the shared predictor; one disposed by a test does not.
        PredictorXLManager.CPredictor = New Predictor()
        Dim form As New PredictorForm
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' The predictor window after New on TrainingSheet's ranges, 1000 epochs at most.
    ''' </summary>
    Public Function NewNetworkPredictor() As PredictorForm
        Dim form As PredictorForm = OpenPredictor()
        form.RefEditTrainingInputs.RefEditValue = "A1:B10"
        form.RefEditTrainingOutputs.RefEditValue = "C1:C10"
        form.NumericUpDownLimitOfEpochs.Value = 1000
        form.ButtonNew.PerformClick()
        Return form
    End Function

    ''' <summary>
    ''' The predictor window after New and Start on TrainingSheet's ranges.
    ''' </summary>
    Public Function TrainedPredictor() As PredictorForm
        Dim form As PredictorForm = NewNetworkPredictor()
        form.ButtonStartStop.PerformClick()
        Return form
    End Function

    ''' <summary>
    ''' Predicts for the training inputs into the block from the given cell.
    ''' </summary>
    Public Sub PredictInto(ByVal form As PredictorForm, ByVal cell As String)
        form.RefEditPredictionInputs.RefEditValue = "A1:B10"
        form.RefEditPredictionOutputs.RefEditValue = cell
        form.ButtonPredict.PerformClick()
    End Sub
End Module
