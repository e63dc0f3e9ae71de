Imports PredictorXLLibrary

''' <summary>
''' The clusterizer window: groups the rows of the input range into clusters and writes each row's
''' cluster number into the output range's first column.
''' </summary>
Public Class ClusterizerForm
    Private Const Epochs As Integer = 100

    Public Sub New()
        InitializeComponent()
        For Each refEdit As MyRefEditControl.MyRefEditControl In {RefEditInputs, RefEditOutputs}
            refEdit.RefEditParentForm = Me
            refEdit.ExcelConnection = MyExcelProperties.MyExcel
            refEdit.RangeWithSheetName = True
        Next
        ' The last ranges and cluster count come back.
        RefEditInputs.RefEditValue = PredictorXLManager.ClusterCellInputs
        RefEditOutputs.RefEditValue = PredictorXLManager.ClusterCellOutputs
        If PredictorXLManager.ClusterNeuroClusterizer > 0 Then NumericUpDownClusters.Value = PredictorXLManager.ClusterNeuroClusterizer
    End Sub

    Private Sub ButtonRun_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRun.Click
        Dim inputs As String = Trim(RefEditInputs.RefEditValue)
        Dim outputs As String = Trim(RefEditOutputs.RefEditValue)
        Dim message As String = Nothing
        If Not PredictorXLManager.CheckRangeAddress(inputs) OrElse Not PredictorXLManager.CheckRangeAddress(outputs) Then
            message = PredictorXLManager.TextErrorAddres
        ElseIf Not PredictorXLManager.CheckNumericData(inputs) Then
            message = PredictorXLManager.TextErrorDataValue & " " & PredictorXLManager.ErrorNotNumerickAddress
        ElseIf Not PredictorXLManager.CheckFieldsAlignment(inputs, outputs) Then
            message = PredictorXLManager.TextErrorAlignment
        ElseIf Not PredictorXLManager.CheckFieldsIntersect(inputs, outputs) Then
            message = PredictorXLManager.TextIntersectRange
        End If
        If message IsNot Nothing Then
            MsgBox(message, MsgBoxStyle.Critical, String.Empty)
            Exit Sub
        End If

        PredictorXLManager.ClusterCellInputs = inputs
        PredictorXLManager.ClusterCellOutputs = outputs
        PredictorXLManager.ClusterNeuroClusterizer = CLng(NumericUpDownClusters.Value)
        Dim clusters As Double(,) = Clusterize(ScaledRows(inputs), CInt(NumericUpDownClusters.Value))
        MyExcelProperties.MyExcel.Range(outputs).Cells(1, 1).Resize(clusters.GetLength(0), 1).Value = clusters
    End Sub

    ''' <summary>
    ''' The input rows, each column scaled from its own minimum and maximum to 0..1.
    ''' </summary>
    Private Shared Function ScaledRows(ByVal address As String) As Double()()
        Dim values As Single(,) = PredictorXLManager.Range2ArraySingle(MyExcelProperties.MyExcel.Range(address))
        Dim rows(values.GetUpperBound(0))() As Double
        For row As Integer = 0 To values.GetUpperBound(0)
            rows(row) = New Double(values.GetUpperBound(1)) {}
        Next
        For column As Integer = 0 To values.GetUpperBound(1)
            Dim columnValues(values.GetUpperBound(0)) As Double
            For row As Integer = 0 To values.GetUpperBound(0)
                columnValues(row) = values(row, column)
            Next
            NN_Lib_NET6.Scale.ScaleArray(columnValues, 0, 1)
            For row As Integer = 0 To values.GetUpperBound(0)
                rows(row)(column) = columnValues(row)
            Next
        Next
        Return rows
    End Function

    ''' <summary>
    ''' A self-organising (Kohonen) layer of one neuron a cluster, trained winner-take-all with a falling
    ''' learning rate. Each row's cluster is the number, from 1, of the neuron nearest to it.
    ''' </summary>
    Private Shared Function Clusterize(ByVal rows As Double()(), ByVal count As Integer) As Double(,)
        ' The neurons start on rows far apart: the first row, then each time the row farthest from
        ' the neurons so far.
        Dim neurons As New List(Of Double()) From {CType(rows(0).Clone(), Double())}
        While neurons.Count < count
            neurons.Add(CType(rows.OrderByDescending(Function(r) Distance(r, neurons(Winner(neurons, r)))).First().Clone(), Double()))
        End While
        For epoch As Integer = 0 To Epochs - 1
            Dim rate As Double = 0.5 * (1 - epoch / Epochs)
            For Each row As Double() In rows
                Dim neuron As Double() = neurons(Winner(neurons, row))
                For i As Integer = 0 To row.Length - 1
                    neuron(i) += rate * (row(i) - neuron(i))
                Next
            Next
        Next
        Dim clusters(rows.Length - 1, 0) As Double
        For row As Integer = 0 To rows.Length - 1
            clusters(row, 0) = Winner(neurons, rows(row)) + 1
        Next
        Return clusters
    End Function

    Private Shared Function Winner(ByVal neurons As List(Of Double()), ByVal row As Double()) As Integer
        Dim best As Integer = 0
        For neuron As Integer = 1 To neurons.Count - 1
            If Distance(neurons(neuron), row) < Distance(neurons(best), row) Then best = neuron
        Next
        Return best
    End Function

    Private Shared Function Distance(ByVal a As Double(), ByVal b As Double()) As Double
        Dim sum As Double = 0
        For i As Integer = 0 To a.Length - 1
            sum += (a(i) - b(i)) ^ 2
        Next
        Return sum
    End Function
End Class
