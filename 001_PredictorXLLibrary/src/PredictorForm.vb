' Drives a neural-network predictor from an Excel session. The user picks training and prediction
' ranges in four RefEdit controls, and each range is checked with PredictorXLManager helpers
' before use. ConfigureNeuralNetwork builds or reuses the shared PredictorXLManager.CPredictor,
' and the EpochStart/EpochEnd events stream training progress into a label and a ZedGraph chart of
' real against predicted outputs. The Start button is enabled only by NewNetwork, which configures
' the network before training can run. User settings are loaded into the controls on Load and
' written back on close. The network parameter description is shared through
' PredictorXLManager.ParameterNetwork.
Imports ZedGraph
Public Class PredictorForm

#Region "Member Variables"

    ''' <summary>
    ''' Excel application 
    ''' </summary>
    ''' <remarks></remarks>
    Private mExcel As Microsoft.Office.Interop.Excel.Application
    ''' <summary>
    '''  Format to print weight delta 
    ''' </summary>
    ''' <remarks></remarks>
    Private mFormatMask As String = ""
    ''' <summary>
    ''' graph symbol type
    ''' </summary>
    ''' <remarks></remarks>
    Private mChartSymboltype As SymbolType
    ''' <summary>
    ''' graph interval period ( default every 1 epoch)
    ''' </summary>
    ''' <remarks></remarks>
    Private mIntervalPeriod As Integer = 1
    ''' <summary>
    ''' Last epoch
    ''' </summary>
    ''' <remarks></remarks>
    Private mEpoch As Integer
    ''' <summary>
    ''' Last weigh delta
    ''' </summary>
    ''' <remarks></remarks>
    Private mWeightDelta As Double

#End Region

#Region "Initialize components"

    ''' <summary>
    ''' Initialize components
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The order matters: controls must exist before anything touches them, and InitializeExcel
        ' must set mExcel before InitializeEvents hands it to the RefEdit controls. Any exception
        ' is shown as text and the form is still created.
        Try
            'initialize components
            InitializeComponent()
            'initialize Excel connection
            InitializeExcel()
            'Initialize events
            InitializeEvents()

            ' Resetting the shared predictor's state to NO_NETWORK makes EnableDisablePredict keep
            ' Predict disabled until a network is created or loaded, even if a predictor survives
            ' from an earlier form.
            If PredictorXLManager.CPredictor IsNot Nothing Then PredictorXLManager.CPredictor.State = Predictor.enuNeuralNetworkState.NO_NETWORK

            'help setting
            Dim helpPath As String = System.IO.Path.Combine(
                      System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location),
                                                                  "Manual.chm")
            ' The help file is looked up as Manual.chm in the same folder as the executing
            ' assembly, and it opens on its table of contents.
            Me.HelpProvider.HelpNamespace = helpPath
            Me.HelpProvider.SetHelpNavigator(Me, HelpNavigator.TableOfContents)
            'handler for local language change
            AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
        Catch ex As Exception
            ' The exception is shown in full, including its stack trace, instead of stopping
            ' construction.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Release Excel connection
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReleaseExcelConnection()
        ' The form's reference to Excel is dropped, and a collection plus a wait for finalizers is
        ' forced so the COM wrapper can be finalized now rather than at some later collection.
        Try
            mExcel = Nothing
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub

    ''' <summary>
    ''' Connect to Excel
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeExcel()
        ' The application object comes from MyExcelProperties and is made visible so the user can
        ' pick cells while the RefEdit controls are active.
        mExcel = MyExcelProperties.MyExcel
        mExcel.Visible = True
    End Sub

#End Region

#Region "Initialize Events "

    ''' <summary>
    ''' Initialize RefEdit controls and their events
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeEvents()
        ' The four RefEdit controls get the same setup: this form as parent, the shared Excel
        ' application, and addresses that include the sheet name, so ranges from other sheets
        ' remain unambiguous.
        With RefEditTrainingInputs
            .RefEditParentForm = Me
            .ExcelConnection = mExcel
            .RangeWithSheetName = True
        End With
        With RefEditTrainingOutputs
            .RefEditParentForm = Me
            .ExcelConnection = mExcel
            .RangeWithSheetName = True
        End With
        With RefEditPredictionInputs
            .RefEditParentForm = Me
            .ExcelConnection = mExcel
            .RangeWithSheetName = True
        End With
        With RefEditPredictionOutputs
            .RefEditParentForm = Me
            .ExcelConnection = mExcel
            .RangeWithSheetName = True
        End With
        ' Focus events clear stale error icons, and text changes re-evaluate whether New and
        ' Predict can be enabled. ReleaseEvents removes exactly these handlers on close.
        AddHandler RefEditTrainingInputs.MyRefEditGotFocus, AddressOf RefEditTrainingInputs_GotFocus
        AddHandler RefEditTrainingOutputs.MyRefEditGotFocus, AddressOf RefEditTrainingOutputs_GotFocus
        AddHandler RefEditTrainingInputs.MyRefEditTextChanged, AddressOf EnableDisableNew
        AddHandler RefEditTrainingOutputs.MyRefEditTextChanged, AddressOf EnableDisableNew
        AddHandler RefEditPredictionInputs.MyRefEditGotFocus, AddressOf RefEditPredictionInputs_GotFocus
        AddHandler RefEditPredictionOutputs.MyRefEditGotFocus, AddressOf RefEditPredictionOutputs_GotFocus
        AddHandler RefEditPredictionInputs.MyRefEditTextChanged, AddressOf EnableDisablePredict
        AddHandler RefEditPredictionOutputs.MyRefEditTextChanged, AddressOf EnableDisablePredict
    End Sub

    ''' <summary>
    ''' Clears the error icon set by CheckRefEditRange once the user returns to the field to correct
    ''' it.
    ''' </summary>
    Private Sub RefEditTrainingInputs_GotFocus(ByVal RefEditTextBox As TextBox)
        ErrorProvider.SetError(RefEditTrainingInputs, String.Empty)
    End Sub

    ''' <summary>
    ''' Clears a previous invalid-address error on the training outputs field when it regains focus.
    ''' </summary>
    Private Sub RefEditTrainingOutputs_GotFocus(ByVal RefEditTextBox As TextBox)
        ErrorProvider.SetError(RefEditTrainingOutputs, String.Empty)
    End Sub

    ''' <summary>
    ''' Clears a previous invalid-address error on the prediction inputs field when it regains
    ''' focus.
    ''' </summary>
    Private Sub RefEditPredictionInputs_GotFocus(ByVal RefEditTextBox As TextBox)
        ErrorProvider.SetError(RefEditPredictionInputs, String.Empty)
    End Sub

    ''' <summary>
    ''' Clears a previous invalid-address error on the prediction outputs field when it regains
    ''' focus.
    ''' </summary>
    Private Sub RefEditPredictionOutputs_GotFocus(ByVal RefEditTextBox As TextBox)
        ErrorProvider.SetError(RefEditPredictionOutputs, String.Empty)
    End Sub

    ''' <summary>
    ''' enable New button when training ranges are set
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EnableDisableNew(ByVal RefEditTextBox As TextBox)
        ' Both training fields must be non-empty. The address is only validated later, in
        ' NewNetwork, so a non-empty but invalid address still enables New.
        If String.IsNullOrEmpty(RefEditTrainingInputs.RefEditValue) = False And String.IsNullOrEmpty(RefEditTrainingOutputs.RefEditValue) = False Then
            ButtonNew.Enabled = True
        Else
            ButtonNew.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' enable Predict button when prediction ranges are set and network is ready
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EnableDisablePredict(ByVal RefEditTextBox As TextBox)
        ' Predict needs both prediction fields filled and the shared predictor in LOADED_NETWORK
        ' or TRAINED_NETWORK state. Because the constructor sets NO_NETWORK, typing ranges alone
        ' never enables it.
        If String.IsNullOrEmpty(RefEditPredictionInputs.RefEditValue) = False And String.IsNullOrEmpty(RefEditPredictionOutputs.RefEditValue) = False And
            (PredictorXLManager.CPredictor.State = Predictor.enuNeuralNetworkState.LOADED_NETWORK Or PredictorXLManager.CPredictor.State = Predictor.enuNeuralNetworkState.TRAINED_NETWORK) Then
            ButtonPredict.Enabled = True
        Else
            ButtonPredict.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Release events
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReleaseEvents()
        ' Mirrors InitializeEvents one for one, so that each AddHandler there has a matching
        ' RemoveHandler here.
        RemoveHandler RefEditTrainingInputs.MyRefEditGotFocus, AddressOf RefEditTrainingInputs_GotFocus
        RemoveHandler RefEditTrainingOutputs.MyRefEditGotFocus, AddressOf RefEditTrainingOutputs_GotFocus
        RemoveHandler RefEditTrainingInputs.MyRefEditTextChanged, AddressOf EnableDisableNew
        RemoveHandler RefEditTrainingOutputs.MyRefEditTextChanged, AddressOf EnableDisableNew
        RemoveHandler RefEditPredictionInputs.MyRefEditGotFocus, AddressOf RefEditPredictionInputs_GotFocus
        RemoveHandler RefEditPredictionOutputs.MyRefEditGotFocus, AddressOf RefEditPredictionOutputs_GotFocus
        RemoveHandler RefEditPredictionInputs.MyRefEditTextChanged, AddressOf EnableDisablePredict
        RemoveHandler RefEditPredictionOutputs.MyRefEditTextChanged, AddressOf EnableDisablePredict
    End Sub

    ''' <summary>
    ''' CheckForSave may set e.Cancel. Only when closing proceeds are the handlers detached, Excel
    ''' released and settings saved, so a cancelled close leaves the form fully working.
    ''' </summary>
    Private Sub PredictorForm_Closing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.CheckForSave(e)
        If e.Cancel = False Then
            ReleaseEvents()
            ReleasePredictorEvents()
            ReleaseExcelConnection()
            SaveSetting()
        End If

    End Sub

    ''' <summary>
    ''' check for save
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckForSave(ByRef e As System.Windows.Forms.FormClosingEventArgs)

        ' The prompt appears only for a network trained in this session (TRAINED_NETWORK) and only
        ' if the user has not turned the message off. Loaded or untrained networks close without
        ' asking.
        If PredictorXLManager.CPredictor.State = Predictor.enuNeuralNetworkState.TRAINED_NETWORK AndAlso
            My.Settings.DoNotShowMessage = False Then
            Dim AskForSave As New CustomMsgBoxForm
            With AskForSave
                ' The dialog is placed 150 pixels below the top-left corner of this form.
                .FormLocationValue = New Point(Me.Location.X, Me.Location.Y + 150)
            End With
            ' TopMost is dropped while the modal dialog is open so the dialog is not hidden behind
            ' this form, then restored afterwards.
            Me.TopMost = False
            Dim AskResult As DialogResult = AskForSave.ShowDialog
            Me.TopMost = True
            Select Case AskResult
                Case Windows.Forms.DialogResult.Yes
                    ' Choosing Yes keeps the close going only if the save dialog returned OK. A
                    ' cancelled save dialog, or a save that threw, makes SaveNetworkBeforeClosing
                    ' return None, which cancels the close.
                    Select Case SaveNetworkBeforeClosing()
                        Case Windows.Forms.DialogResult.OK
                            e.Cancel = False
                        Case Else
                            e.Cancel = True
                    End Select
                Case Windows.Forms.DialogResult.No
                    e.Cancel = False
                ' Any result other than Yes, No or Cancel leaves e.Cancel as it was.
                Case Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

#End Region

#Region "Check ranges"

    ''' <summary>
    ''' check that training ranges have at least two rows
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CheckRangeAlignmentTraining(ByRef Inputs As String, ByRef Outputs As String) As Boolean
        ' Training needs at least two rows in both ranges. For example, "Sheet1!A1:C1" has one
        ' row, so the result is False whatever the outputs range is. The ByRef strings are only
        ' read.
        Dim Result As Boolean = True
        If MyExcelProperties.MyExcel.Range(Inputs).Rows.Count < 2 Or MyExcelProperties.MyExcel.Range(Outputs).Rows.Count < 2 Then
            Result = False
        End If
        Return Result
    End Function

    ''' <summary>
    ''' check RefEdit range address
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CheckRefEditRange(ByRef RefEdit As MyRefEditControl.MyRefEditControl) As Boolean
        ' On an invalid address the first tab is selected so that the RefEdit and its error icon
        ' are visible, and the error text comes from PredictorXLManager.TextErrorAddres.
        Dim Result As Boolean = False
        Dim RangeAddress As String = RefEdit.RefEditValue
        If PredictorXLManager.CheckRangeAddress(RangeAddress) = False Then
            TabPredictor.SelectedIndex = 0
            ErrorProvider.SetError(RefEdit, PredictorXLManager.TextErrorAddres)
        Else
            ErrorProvider.SetError(RefEdit, String.Empty)
            Result = True
        End If
        Return Result
    End Function

    ''' <summary>
    ''' check that inputs and outputs fields are aligned
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CheckRangeAlignment(ByRef RefEditInputs As MyRefEditControl.MyRefEditControl, ByRef RefEditOutputs As MyRefEditControl.MyRefEditControl) As Boolean
        ' The alignment rule itself lives in PredictorXLManager.CheckFieldsAlignment. This method
        ' only switches to the first tab and shows a critical message box when that rule fails.
        Dim Result As Boolean = False
        Dim Inputs As String = RefEditInputs.RefEditValue
        Dim Outputs As String = RefEditOutputs.RefEditValue
        If PredictorXLManager.CheckFieldsAlignment(Inputs, Outputs) = False Then
            TabPredictor.SelectedIndex = 0
            MsgBox(PredictorXLManager.TextErrorAlignment, MsgBoxStyle.Critical, "")
        Else
            Result = True
        End If
        Return Result
    End Function

#End Region

#Region "Form Resize"

    ''' <summary>
    ''' Both buttons share AlignRanges and differ only in the AlignTops flag passed to
    ''' PredictorXLManager.AlignRange.
    ''' </summary>
    Private Sub ButtonAllign_Click(sender As Object, e As EventArgs) Handles ButtonAllign.Click
        AlignRanges(False)
    End Sub

    Private Sub ButtonAllignTops_Click(sender As Object, e As EventArgs) Handles ButtonAllignTops.Click
        AlignRanges(True)
    End Sub

    ''' <summary>
    ''' Alligns training inputs and outputs ranges
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AlignRanges(ByVal AlignTops As Boolean)
        ' The same validation chain as NewNetwork runs before aligning: trim, address check, a
        ' two-row minimum and numeric data in both ranges. Each failure exits after a message.
        RefEditTrainingInputs.RefEditValue = Trim(RefEditTrainingInputs.RefEditValue)
        RefEditTrainingOutputs.RefEditValue = Trim(RefEditTrainingOutputs.RefEditValue)
        Dim TrainingInputs, TrainingOutputs As String
        If CheckRefEditRange(RefEditTrainingInputs) = False Then Exit Sub
        If CheckRefEditRange(RefEditTrainingOutputs) = False Then Exit Sub
        TrainingInputs = RefEditTrainingInputs.RefEditValue
        TrainingOutputs = RefEditTrainingOutputs.RefEditValue
        If CheckRangeAlignmentTraining(TrainingInputs, TrainingOutputs) = False Then
            MsgBox("", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If

        'check that inputs and outputs are numeric
        If PredictorXLManager.CheckNumericData(RefEditTrainingInputs.RefEditValue) = False Then
            ' ErrorNotNumerickAddress is filled by CheckNumericData when it can name the offending
            ' cell. Otherwise only the generic text is shown.
            If PredictorXLManager.ErrorNotNumerickAddress IsNot Nothing Then
                MsgBox(PredictorXLManager.TextErrorDataValue & "" & PredictorXLManager.ErrorNotNumerickAddress, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "")
            Else
                MsgBox(PredictorXLManager.TextErrorDataValue, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "")
            End If
            Exit Sub
        End If

        If PredictorXLManager.CheckNumericData(RefEditTrainingOutputs.RefEditValue) = False Then
            If PredictorXLManager.ErrorNotNumerickAddress IsNot Nothing Then
                MsgBox(PredictorXLManager.TextErrorDataValue & "" & PredictorXLManager.ErrorNotNumerickAddress, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "")
            Else
                MsgBox(PredictorXLManager.TextErrorDataValue, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "")
            End If
            Exit Sub
        End If

        ' A result of 0 writes the two local strings back into the controls. A result of 1 shows a
        ' message box, and any other value leaves the controls untouched.
        Select Case PredictorXLManager.AlignRange(TrainingInputs, TrainingOutputs, AlignTops)
            Case 0
                RefEditTrainingInputs.RefEditValue = TrainingInputs
                RefEditTrainingOutputs.RefEditValue = TrainingOutputs
            Case 1
                MsgBox("", MsgBoxStyle.OkOnly)
        End Select
    End Sub

    ''' <summary>
    ''' Toggling the checkbox resizes the form to show or hide the chart panel.
    ''' </summary>
    Private Sub CheckBoxShowLeatningProcess_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxShowLeatningProcess.CheckedChanged
        ShowHideChart()
    End Sub

    ''' <summary>
    ''' show or hide the learning chart
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowHideChart()
        ' The form is 605 pixels tall with the chart panel and 403 without it. Exceptions are
        ' swallowed, and ResumeLayout in Finally runs on both branches.
        Try
            If CheckBoxShowLeatningProcess.Checked Then
                Me.SuspendLayout()
                Me.Height = 605
                PanelCharting.Visible = True
                Me.Refresh()
            Else
                Me.Height = 403
                PanelCharting.Visible = False
                Me.Refresh()
            End If
        Catch ex As Exception
        Finally
            Me.ResumeLayout()
        End Try
    End Sub

#End Region

#Region "Configure Neural Network parameters"

    ''' <summary>
    ''' Handle New button click
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ButtonNew_Click(sender As Object, e As EventArgs) Handles ButtonNew.Click
        ' Starts the configure-and-create path that Start depends on.
        NewNetwork()
    End Sub

    ''' <summary>
    ''' Create new neural network from training ranges
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub NewNetwork()
        'check inputs and Outputs RefEdit if any reference has changed
        RefEditTrainingInputs.RefEditValue = Trim(RefEditTrainingInputs.RefEditValue)
        ' Values are trimmed first so the address checks and the stored CellInputs/CellOutputs see
        ' the same text.
        RefEditTrainingOutputs.RefEditValue = Trim(RefEditTrainingOutputs.RefEditValue)
        Dim TrainingInputs, TrainingOutputs As String
        If CheckRefEditRange(RefEditTrainingInputs) = False Then Exit Sub
        If CheckRefEditRange(RefEditTrainingOutputs) = False Then Exit Sub
        ' Unlike AlignRanges, this path also requires inputs and outputs to be aligned, so
        ' misaligned ranges never reach CreateNetwork.
        If CheckRangeAlignment(RefEditTrainingInputs, RefEditTrainingOutputs) = False Then Exit Sub
        TrainingInputs = RefEditTrainingInputs.RefEditValue
        TrainingOutputs = RefEditTrainingOutputs.RefEditValue
        ' A single training row is rejected here, before any network is built.
        If CheckRangeAlignmentTraining(TrainingInputs, TrainingOutputs) = False Then
            MsgBox("", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If

        'check that inputs and outputs are numeric
        If PredictorXLManager.CheckNumericData(RefEditTrainingInputs.RefEditValue) = False Then
            If PredictorXLManager.ErrorNotNumerickAddress IsNot Nothing Then
                MsgBox(PredictorXLManager.TextErrorDataValue & "" & PredictorXLManager.ErrorNotNumerickAddress, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "")
            Else
                MsgBox(PredictorXLManager.TextErrorDataValue, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "")
            End If
            Exit Sub
        End If

        If PredictorXLManager.CheckNumericData(RefEditTrainingOutputs.RefEditValue) = False Then
            If PredictorXLManager.ErrorNotNumerickAddress IsNot Nothing Then
                MsgBox(PredictorXLManager.TextErrorDataValue & "" & PredictorXLManager.ErrorNotNumerickAddress, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "")
            Else
                MsgBox(PredictorXLManager.TextErrorDataValue, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "")
            End If
            Exit Sub
        End If

        ' The View button describes a saved network, so it is hidden once a new one replaces it.
        ' It reappears after SaveNetwork.
        With ButtonView
            .Visible = False
            .Enabled = False
        End With
        ' Start becomes usable only here, which enforces that a network is configured and created
        ' before TrainNetwork can be called.
        ButtonLoad.Enabled = True
        'enable start button
        ButtonStartStop.Enabled = True
        'update button text and tooltips
        ButtonStartStop.Text = ml.ml_string(19, "")
        ' StartStopTraining decides start versus stop by comparing the button text with
        ' ml_string(19), so the text must be set to that string here.
        ToolTip.SetToolTip(ButtonStartStop, ml.ml_string(54, ""))
        'configure neural network parameters
        ConfigureNeuralNetwork()

        ' The real outputs replace the curves of an earlier network even while the chart is hidden, so
        ' the predicted curve drawn during training is always the second one.
        DrawPredictorChart(PredictorChart, PredictorXLManager.CPredictor.mOutputsTraningNotMasshab)
        ' Resetting mIntervalPeriod to 1 makes the first chart redraw happen after the configured
        ' number of epochs. DoEvents lets the chart paint before training begins.
        If CheckBoxShowLeatningProcess.Checked Then
            PredictorChart.Refresh()
            mIntervalPeriod = 1
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Release predictor events
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReleasePredictorEvents()
        ' Guarded because the predictor does not exist until the first ConfigureNeuralNetwork.
        ' Removing before adding keeps each handler attached once when New is pressed repeatedly.
        If PredictorXLManager.CPredictor IsNot Nothing Then
            RemoveHandler PredictorXLManager.CPredictor.EpochStart, AddressOf Me.UpdateProgress_EpochStart
            RemoveHandler PredictorXLManager.CPredictor.EpochEnd, AddressOf Me.UpdateProgress_EpochEnd
        End If
    End Sub

    ''' <summary>
    ''' Configure neural network parameters
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ConfigureNeuralNetwork()
        ' An existing predictor is reused rather than replaced, so state such as ParameterNetwork
        ' in PredictorXLManager and the handlers stay tied to one object.
        ReleasePredictorEvents()
        If PredictorXLManager.CPredictor IsNot Nothing Then
        Else
            PredictorXLManager.CPredictor = New Predictor()
        End If
        AddPredictorEvents()
        With PredictorXLManager.CPredictor
            .CellInputs = RefEditTrainingInputs.RefEditValue
            .CellOutputs = RefEditTrainingOutputs.RefEditValue
            ' Combo index 0 to 3 maps to ZEROT, TANH, EXP05 and EXP. Any other index, such as -1
            ' with nothing selected, leaves ActivationFunction as it was.
            Select Case ComboBoxActivationFunction.SelectedIndex
                Case 0
                    .ActivationFunction = Predictor.enuActivationFunction.FUNC_ZEROT
                Case 1
                    .ActivationFunction = Predictor.enuActivationFunction.FUNC_TANH
                Case 2
                    .ActivationFunction = Predictor.enuActivationFunction.FUNC_EXP05
                Case 3
                    .ActivationFunction = Predictor.enuActivationFunction.FUNC_EXP
            End Select
            ' NumericUpDown values are Decimal and are converted to the Double and integer types
            ' the predictor properties take.
            .InitWeight = Convert.ToDouble(NumericUpDownInitialWeights.Value)
            .LearningRate = Convert.ToDouble(NumericUpDownLearningRate.Value)
            .Momentum = Convert.ToDouble(NumericUpDownMomentum.Value)
            .AutoScaleValues = CheckBoxScaleInputsAndOutputsValues.Checked
            .ErrorMinimumWeightsDelta = Convert.ToDouble(NumericUpDownMinimumWeightDelta.Value)
            .MaxEpochCount = Convert.ToInt64(NumericUpDownLimitOfEpochs.Value)
            .NeuronsInHiddenLayer = Convert.ToInt32(NumericUpDownNeuronsInHiddenLayer.Value)

            ' CreateNetwork is called last so that it sees every parameter set above.
            .CreateNetwork()
        End With
    End Sub

#End Region

#Region "Handle buttons"

    ''' <summary>
    ''' Handle Start or stop training button click
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ButtonStartStop_Click(sender As Object, e As EventArgs) Handles ButtonStartStop.Click
        ' The mask is built before training starts because EpochEnd formats every delta with it.
        ' For a minimum delta of 0.001 the decimal part "001" gives four zeros, so the mask is
        ' "0.0000".
        Dim AccurancyLen As String = FindWeightFormat(NumericUpDownMinimumWeightDelta.Value)
        mFormatMask = "0." & AccurancyLen
        StartStopTraining()
    End Sub

    ''' <summary>
    ''' finds minimal number of decimal places to print number
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FindWeightFormat(ByVal Value As Decimal) As String

        ' Returns a string of zeros, one more than the decimal digits up to and including the last
        ' non-zero one. Trailing zeros after it each count as well.
        Dim ZerosNumber As String
        Dim i, ZerosLen As Integer
        Dim valueStr As String

        Try
            ZerosNumber = ""
            'get decimal value as string
            valueStr = Value.ToString.Split(CChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator))(1)

            ' The loop scans from the last decimal digit down to index 1, so index 0 is never
            ' tested. For the one-digit decimal part "5" the loop does not run, ZerosLen stays 0,
            ' and the result is empty.
            For i = valueStr.Length - 1 To 1 Step -1
                If valueStr(i) <> "0" Then
                    ' For "0025" the scan stops at i = 3 on '5', giving 3 + 2 = 5 zeros. For
                    ' "0020" it passes i = 3, then stops at i = 2 on '2', again giving 4 zeros.
                    ZerosLen = i + 2
                    Exit For
                Else
                    ZerosLen = i + 1
                End If
            Next

            'format
            ZerosNumber = New String("0"c, ZerosLen)
        Catch ex As Exception
            ZerosNumber = ""
        End Try

        Return ZerosNumber
    End Function

    ''' <summary>
    ''' start or stop training based on the current button state
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub StartStopTraining()
        ' The same button starts and stops training. DisableStartButton changes its text away from
        ' ml_string(19), so a click arriving during training, processed through DoEvents in the
        ' epoch handlers, takes the Else branch.
        If ButtonStartStop.Text = ml.ml_string(19, "") Then
            DisableStartButton()
            ToolTip.SetToolTip(ButtonStartStop, ml.ml_string(55, ""))
            ' The chart checkbox is locked while training so the redraw schedule in
            ' UpdateProgress_EpochEnd does not change mid-run.
            CheckBoxShowLeatningProcess.Enabled = False
            With PredictorXLManager.CPredictor
                .TrainNetwork()
                ' Buttons are restored as soon as TrainNetwork returns, and Predict is
                ' re-evaluated against both prediction fields.
                UpdateButtonTraining()
                CheckBoxShowLeatningProcess.Enabled = True
                If String.IsNullOrEmpty(RefEditPredictionInputs.RefEditValue) = False And String.IsNullOrEmpty(RefEditPredictionOutputs.RefEditValue) = False Then
                    ButtonPredict.Enabled = True
                Else
                    ButtonPredict.Enabled = False
                End If
            End With
        Else
            ' After aborting, the label shows the last epoch and delta recorded by
            ' UpdateProgress_EpochEnd, formatted with the current mask.
            StopTraining()
            UpdateButtonTraining()
            ToolTip.SetToolTip(ButtonStartStop, ml.ml_string(54, ""))
            'Set current itteration for print
            Me.lblEpochsError.Text = ml.ml_string(56, "") & CStr(mEpoch) & "" & Format(mWeightDelta, mFormatMask)
        End If
    End Sub

    ''' <summary>
    ''' disable buttons during training
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DisableStartButton()
        ' The other actions are disabled so the network cannot be replaced, saved, loaded or used
        ' for prediction while the epoch loop runs.
        ButtonStartStop.Text = ml.ml_string(57, "")
        ButtonNew.Enabled = False
        ButtonSave.Enabled = False
        ButtonLoad.Enabled = False
        ButtonPredict.Enabled = False
    End Sub

    ''' <summary>
    ''' restore buttons after training
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateButtonTraining()
        ' Restoring ml_string(19) returns the button to its start state for the next click. Here
        ' Predict depends only on the prediction inputs field being filled.
        ButtonStartStop.Text = ml.ml_string(19, "")
        ButtonNew.Enabled = True
        ButtonSave.Enabled = True
        ButtonLoad.Enabled = True
        If String.IsNullOrEmpty(RefEditPredictionInputs.RefEditValue) = False Then
            ButtonPredict.Enabled = True
        Else
            ButtonPredict.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' stop Predictor training
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub StopTraining()
        'stop training
        PredictorXLManager.CPredictor.AbortTraining()
        ' AbortTraining is called first, then the chart checkbox is unlocked and Predict is
        ' re-evaluated against both prediction fields.
        CheckBoxShowLeatningProcess.Enabled = True
        If String.IsNullOrEmpty(RefEditPredictionInputs.RefEditValue) = False And String.IsNullOrEmpty(RefEditPredictionOutputs.RefEditValue) = False Then
            ButtonPredict.Enabled = True
        Else
            ButtonPredict.Enabled = False
        End If
    End Sub

#End Region

#Region "Delegate training progress"

    ''' <summary>
    ''' add handlers for training progress
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddPredictorEvents()
        ' ConfigureNeuralNetwork always calls ReleasePredictorEvents before this, so each event
        ' has one subscription from this form.
        AddHandler PredictorXLManager.CPredictor.EpochStart, AddressOf UpdateProgress_EpochStart
        AddHandler PredictorXLManager.CPredictor.EpochEnd, AddressOf UpdateProgress_EpochEnd
    End Sub

    ''' <summary>
    ''' show progress label
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateProgress_EpochStart(ByVal Epoch As Int64)
        ' DoEvents lets the label repaint and lets queued clicks, including Stop, run between
        ' epochs.
        Me.lblEpochsError.Text = ml.ml_string(58, "") & CStr(Epoch)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' show progress label
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateProgress_EpochEnd(ByVal Epoch As Int64, ByVal WeightDelta As Double)
        ' The delta is printed with mFormatMask, which ButtonStartStop_Click set before training
        ' began.
        Me.lblEpochsError.Text = ml.ml_string(58, "") & CStr(Epoch) & "" & ml.ml_string(73, "") & Format(WeightDelta, mFormatMask)
        'set data for progress chart
        mEpoch = CInt(Epoch)
        mWeightDelta = WeightDelta

        'update chart
        If CheckBoxShowLeatningProcess.Checked Then
            ' The counter redraws once every NumericUpDownChartInterval epochs. With an interval
            ' of 3 it goes 1 to 2, then 2 to 3, and on the third epoch it equals 3, redraws and
            ' resets to 1.
            If mIntervalPeriod = NumericUpDownChartInterval.Value Then
                ' Only the predicted curve is redrawn here. DrawPredictedChart replaces the points
                ' of curve 1 and leaves the real outputs curve untouched.
                DrawPredictedChart(PredictorChart, PredictorXLManager.CPredictor.GetPredictedOutputs())
                PredictorChart.Refresh()
                mIntervalPeriod = 1
            Else
                mIntervalPeriod = mIntervalPeriod + 1
            End If

        End If

        ' DoEvents runs on every epoch, whether or not the chart redrew, so the UI stays
        ' responsive throughout training.
        Application.DoEvents()
    End Sub

#End Region

#Region "Reset User Settings "

    ''' <summary>
    ''' Restore User Settings configuration
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RestoreDefaultSettings()
        ' Every persisted value is pushed into its control. NumericUpDown and ComboBox setters
        ' throw if a stored value falls outside the control's allowed range.
        With My.Settings
            NumericUpDownMinimumWeightDelta.Value = CDec(.MinimumWeightDelta)
            NumericUpDownLimitOfEpochs.Value = CDec(.EpochsLimit)
            CheckBoxScaleInputsAndOutputsValues.Checked = .ScaleInputsOutputsValues
            NumericUpDownInitialWeights.Value = CDec(.InitialWeights)
            NumericUpDownLearningRate.Value = CDec(.LearningRate)
            NumericUpDownMomentum.Value = CDec(.Momentum)
            NumericUpDownNeuronsInHiddenLayer.Value = CDec(.NeuronsInHiddenLayer)
            ' The activation function is stored under ArrayClusterizerFunction as a combo index
            ' and read back the same way.
            ComboBoxActivationFunction.SelectedIndex = .ArrayClusterizerFunction
            Me.Location = .PredictorFormLocation
            chboxSaveSettings.Checked = .SaveSettings
            NumericUpDownChartInterval.Value = CDec(.ChartUpdatePeriod)
            NumericUpDownPredictionDecimalPlaces.Value = CDec(.PredictionDecimalPlaces)
            chboxSaveRangeValues.Checked = .SaveRangeValues
            ' Saved range addresses are restored into the RefEdit controls, and they are empty
            ' when range saving was off.
            RefEditTrainingInputs.RefEditValue = .TrainingInputRange
            RefEditTrainingOutputs.RefEditValue = .TrainingOutputRange
            RefEditPredictionInputs.RefEditValue = .PredictionInputRange
            RefEditPredictionOutputs.RefEditValue = .PredictionOutputRange
        End With

        ' No saved network description belongs to a freshly restored form, so View starts hidden.
        With ButtonView
            .Visible = False
            .Enabled = False
        End With
        ToolTip.SetToolTip(ButtonView, ml.ml_string(79, ""))

    End Sub

    ''' <summary>
    ''' save user setting configuration
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveSetting()
        ' The SaveSettings flag is always written and Save is always called, so unticking the
        ' checkbox is itself persisted while every other value keeps its previous stored state.
        With My.Settings
            .SaveSettings = chboxSaveSettings.Checked

            ' The flag was just assigned from the checkbox, so this test mirrors
            ' chboxSaveSettings.Checked.
            If .SaveSettings = True Then
                .SaveSettings = chboxSaveSettings.Checked
                .PredictorFormLocation = Location
                .ChartUpdatePeriod = CInt(NumericUpDownChartInterval.Value)
                .PredictionDecimalPlaces = CInt(NumericUpDownPredictionDecimalPlaces.Value)
                SaveParameterSetting()
                SaveParameterNetworkSetting()
                If chboxSaveRangeValues.Checked = True Then
                    ' Only addresses that pass CheckRangeAddress are saved. An invalid field keeps
                    ' whatever address was stored before.
                    If PredictorXLManager.CheckRangeAddress(RefEditTrainingInputs.RefEditValue) = True Then
                        .TrainingInputRange = RefEditTrainingInputs.RefEditValue
                    End If
                    If PredictorXLManager.CheckRangeAddress(RefEditTrainingOutputs.RefEditValue) = True Then
                        .TrainingOutputRange = RefEditTrainingOutputs.RefEditValue
                    End If
                    If PredictorXLManager.CheckRangeAddress(RefEditPredictionInputs.RefEditValue) = True Then
                        .PredictionInputRange = RefEditPredictionInputs.RefEditValue
                    End If
                    If PredictorXLManager.CheckRangeAddress(RefEditPredictionOutputs.RefEditValue) = True Then
                        .PredictionOutputRange = RefEditPredictionOutputs.RefEditValue
                    End If
                Else
                    ' With range saving off, stored ranges are cleared so RestoreDefaultSettings
                    ' brings back empty fields.
                    .TrainingInputRange = String.Empty
                    .TrainingOutputRange = String.Empty
                    .PredictionInputRange = String.Empty
                    .PredictionOutputRange = String.Empty
                End If

                ' A language chosen through PredictorXLManager takes priority over the combo
                ' selection.
                If PredictorXLManager.GlobalLanguage IsNot Nothing Then
                    .Language = PredictorXLManager.GlobalLanguage
                Else
                    .Language = DirectCast(cboxLanguage.SelectedItem, System.Globalization.CultureInfo)
                End If

                .SaveRangeValues = chboxSaveRangeValues.Checked
            End If
            .Save()

        End With
    End Sub

    ''' <summary>
    ''' save Neural Network parameters setting
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveParameterSetting()
        ' Saves the stopping criteria and the scaling flag.
        With My.Settings
            .MinimumWeightDelta = Convert.ToDouble(NumericUpDownMinimumWeightDelta.Value)
            .ScaleInputsOutputsValues = CheckBoxScaleInputsAndOutputsValues.Checked
            .EpochsLimit = Convert.ToInt64(NumericUpDownLimitOfEpochs.Value)
        End With

    End Sub

    ''' <summary>
    ''' save Neural Network parameters
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveParameterNetworkSetting()
        ' Saves the network shape and learning parameters, including the activation function as a
        ' combo index.
        With My.Settings
            .InitialWeights = Convert.ToDouble(NumericUpDownInitialWeights.Value)
            .LearningRate = Convert.ToDouble(NumericUpDownLearningRate.Value)
            .Momentum = Convert.ToDouble(NumericUpDownMomentum.Value)
            .NeuronsInHiddenLayer = Convert.ToInt32(NumericUpDownNeuronsInHiddenLayer.Value)
            .ArrayClusterizerFunction = ComboBoxActivationFunction.SelectedIndex
        End With
    End Sub

    ''' <summary>
    ''' start reset settings
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetSettings()
        ' Settings are reset only after a Yes answer. The controls are then reloaded from the
        ' default values.
        Dim msgresult As MsgBoxResult = MsgBox(ml.ml_string(59, ""), MsgBoxStyle.YesNo, "")

        If msgresult = MsgBoxResult.Yes Then
            'reset user settings
            My.Settings.Reset()
            'restore default values
            RestoreDefaultSettings()
        End If
    End Sub

    ''' <summary>
    ''' Controls must hold restored values before anything reads them. The chart is styled with the
    ''' default symbol because ShowVisualBoxes is False.
    ''' </summary>
    Private Sub PredictorForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        RestoreDefaultSettings()
        DrawPredictorChart(PredictorChart, False)
    End Sub

    ''' <summary>
    ''' Goes through the confirmation in ResetSettings before any setting changes.
    ''' </summary>
    Private Sub btnRestoreDefaultSettings_Click(sender As Object, e As EventArgs) Handles btnRestoreDefaultSettings.Click
        ResetSettings()
    End Sub

#End Region

#Region "Draw chart"

    ''' <summary>
    ''' Draws Predictor Chart
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DrawPredictorChart(ByRef zgPredictorChart As ZedGraphControl, ByVal ShowVisualBoxes As Boolean)
        ' Get a reference to the GraphPane
        Dim myPane As GraphPane
        ' Only the pane's appearance and the symbol type for later curves are set here. Curves are
        ' added by the two drawing methods below.
        myPane = zgPredictorChart.GraphPane
        ' Fonts for the legend and axis scales are set to size 20.
        myPane.Legend.FontSpec.Size = 20
        'set Title
        myPane.Title.IsVisible = False
        'set Axis text
        myPane.XAxis.Title.IsVisible = False
        myPane.YAxis.Title.IsVisible = False
        'set Axis values
        myPane.XAxis.Scale.FontSpec.Size = 20
        myPane.YAxis.Scale.FontSpec.Size = 20
        'set background color
        myPane.Chart.Fill.Color = Color.NavajoWhite
        'set ChartBorder color
        myPane.Chart.Border.Color = Color.Gray

        myPane.YAxis.Scale.FontSpec.FontColor = Color.Gray
        myPane.XAxis.Scale.FontSpec.FontColor = Color.Gray
        myPane.Legend.Border.Color = Color.Gray
        ' mChartSymboltype is read by both curve-drawing methods, so it must be set before they
        ' run.
        If ShowVisualBoxes Then
            mChartSymboltype = SymbolType.TriangleDown
        Else
            mChartSymboltype = SymbolType.Default
        End If

    End Sub

    ''' <summary>
    ''' create chart of outputsTraningValue
    ''' </summary>
    ''' <param name="OutputsTraningValue"></param>
    ''' <remarks></remarks>
    Private Sub DrawPredictorChart(ByRef zgPredictorChart As ZedGraphControl, ByRef OutputsTraningValue(,) As Double)
        ' Draws the real training outputs as curve 0. The x value is the row index, and every
        ' column of a row adds a point at that same x, so a two-column output gives two points per
        ' x.
        Dim list1 As PointPairList
        Dim Myline As LineItem
        Dim myPane As GraphPane = zgPredictorChart.GraphPane
        list1 = New PointPairList()
        For graphX As Integer = LBound(OutputsTraningValue, 1) To UBound(OutputsTraningValue, 1)
            For column As Integer = LBound(OutputsTraningValue, 2) To UBound(OutputsTraningValue, 2)
                'set x,y values
                list1.Add(graphX, OutputsTraningValue(graphX, column))
            Next
        Next

        ' Existing curves are cleared first so the real outputs are always curve 0, which
        ' DrawPredictedChart relies on when it updates curve 1.
        myPane.CurveList.Clear()
        ' Add a curve to graph
        Myline = myPane.AddCurve(ml.ml_string(74, ""), list1, Color.CornflowerBlue, mChartSymboltype)
        'Set line width
        Myline.Line.Width = 2
        'Set symbole size
        Myline.Symbol.Size = 10

        'Draw chart
        zgPredictorChart.AxisChange()

    End Sub

    ''' <summary>
    ''' Draw chart predicted values
    ''' </summary>
    ''' <param name="outputsPredict"></param>
    ''' <remarks></remarks>
    Private Sub DrawPredictedChart(ByRef zgPredictorChart As ZedGraphControl, ByRef outputsPredict(,) As Double)
        ' Points are built the same way as for the real outputs, from row index and every column,
        ' so the two curves line up on x.
        Dim list1 As PointPairList
        Dim Myline As LineItem
        Dim myPane As GraphPane = zgPredictorChart.GraphPane
        list1 = New PointPairList()
        For graphX As Integer = LBound(outputsPredict, 1) To UBound(outputsPredict, 1)
            For column As Integer = LBound(outputsPredict, 2) To UBound(outputsPredict, 2)
                'set x,y values
                list1.Add(graphX, outputsPredict(graphX, column))
            Next
        Next
        ' The first call adds the predicted curve as curve 1. Later calls replace only its points,
        ' so legend and styling are set once per network.
        If myPane.CurveList.Count < 2 Then
            Myline = myPane.AddCurve(ml.ml_string(75, ""), list1, Color.ForestGreen, mChartSymboltype)
            'Set line width
            Myline.Line.Width = 2
            'Set symbole size
            Myline.Symbol.Size = 10
        Else
            ' Replace the current data
            myPane.CurveList(1).Points = list1
        End If
        ' Draw the chart
        zgPredictorChart.AxisChange()

    End Sub

#End Region

#Region "Predict Event"

    ''' <summary>
    ''' Handle Predict button click
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ButtonPredict_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPredict.Click
        'check inputs and Outputs RefEdit if any reference has changed
        RefEditPredictionInputs.RefEditValue = Trim(RefEditPredictionInputs.RefEditValue)
        ' Trimming keeps the address check and the stored CellPredictInputs/CellPredictOutputs
        ' consistent.
        RefEditPredictionOutputs.RefEditValue = Trim(RefEditPredictionOutputs.RefEditValue)

        ' Both prediction addresses must be valid, but only the inputs are checked for numeric
        ' data. The outputs range is passed on as an address.
        If CheckRefEditRange(RefEditPredictionInputs) = False Then Exit Sub
        If CheckRefEditRange(RefEditPredictionOutputs) = False Then Exit Sub

        'check that inputs are numeric
        If PredictorXLManager.CheckNumericData(RefEditPredictionInputs.RefEditValue) = False Then
            If PredictorXLManager.ErrorNotNumerickAddress IsNot Nothing Then
                MsgBox(PredictorXLManager.TextErrorDataValue & "" & PredictorXLManager.ErrorNotNumerickAddress, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "")
            Else
                MsgBox(PredictorXLManager.TextErrorDataValue, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "")
            End If
            Exit Sub
        End If

        Predict()
    End Sub

    ''' <summary>
    ''' Predict outputs for the prediction inputs
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Predict()
        ' Addresses and the decimal-place setting must be assigned before Predict is called,
        ' because Predict reads them from the predictor.
        With PredictorXLManager.CPredictor
            .CellPredictInputs = RefEditPredictionInputs.RefEditValue
            .CellPredictOutputs = RefEditPredictionOutputs.RefEditValue
            .DecimalPlaceFormat = Convert.ToInt32(NumericUpDownPredictionDecimalPlaces.Value)
            .Predict()
        End With
    End Sub

#End Region

#Region "Handle Save/Load Network"

    ''' <summary>
    ''' Handle Save button click
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        ' Delegates to SaveNetwork, which also publishes the parameter description.
        SaveNetwork()
    End Sub

    ''' <summary>
    ''' Save network and its parameters
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveNetwork()
        Dim DialogResult As DialogResult
        Dim SaveFileName As String
        Try
            'show Save File Dialog
            DialogResult = SaveFileDialog.ShowDialog
            If DialogResult = Windows.Forms.DialogResult.OK Then
                With SaveFileDialog
                    SaveFileName = .FileName
                End With

                ' The description is built before the file is saved. It uses the last epoch and
                ' delta from the latest training run and the current control values.
                PredictorXLManager.ParameterNetwork = CStr(ParameterNetwork())

                PredictorXLManager.CPredictor.SaveNetwork(SaveFileName)

                ' The label shows the full path of the saved file. View becomes available once a
                ' description exists.
                Me.lblEpochsError.Text = ml.ml_string(60, "") & SaveFileDialog.FileName & vbNewLine
                If PredictorXLManager.ParameterNetwork IsNot Nothing Then
                    With ButtonView
                        .Visible = True
                        .Enabled = True
                    End With
                End If
            End If

        Catch ex As Exception
            ' A cancelled dialog does nothing, and failures from building the description or
            ' saving are shown as messages.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub

    ''' <summary>
    ''' Build network parameters description
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ParameterNetwork() As Object
        ' The description is one concatenated string holding the active workbook's full path and
        ' active sheet name, the column count and address of each training range, the last epoch
        ' and delta, the scaling choice, and each network parameter.
        Dim Result As Object
        Dim Outputs, Inputs As String
        Dim SheetName, WorkbookFullName As String
        ' The workbook and sheet are taken from whatever is active in Excel at save time, not from
        ' the training range addresses.
        Dim WorkBook As Microsoft.Office.Interop.Excel.Workbook = MyExcelProperties.MyExcel.ActiveWorkbook
        WorkbookFullName = WorkBook.FullName
        SheetName = WorkBook.ActiveSheet.Name.ToString
        WorkBook = Nothing
        Dim ResultLine As String = "" & WorkbookFullName & "" & "" & SheetName & "" & ""
        Inputs = RefEditTrainingInputs.RefEditValue.ToString()
        ' RangeColumnsCount supplies the number of input columns in front of the inputs address.
        Dim ResultLineInput As String = ResultLine & PredictorXLManager.RangeColumnsCount(Inputs) & "" & "" &
                         RefEditTrainingInputs.RefEditValue.ToString() & "" & ""
        Outputs = RefEditTrainingOutputs.RefEditValue.ToString()
        ' The delta is formatted with mFormatMask so it matches the precision shown during
        ' training.
        Result = ResultLineInput & PredictorXLManager.RangeColumnsCount(Outputs) & "" & "" &
                 RefEditTrainingOutputs.RefEditValue.ToString() & "" & "" &
                 mEpoch.ToString & "" & "" & Format(mWeightDelta, mFormatMask) & "" & "" &
                 IIf(CheckBoxScaleInputsAndOutputsValues.Checked, "", "") & "" & "" &
                 NumericUpDownInitialWeights.Value.ToString & "" & "" &
                 NumericUpDownLearningRate.Value.ToString & "" & "" &
                 NumericUpDownMomentum.Value.ToString & "" & "" &
                 NumericUpDownNeuronsInHiddenLayer.Value.ToString & "" & "" &
                 ComboBoxActivationFunction.Text & "" & "" & ""

        Return Result
    End Function

    ''' <summary>
    ''' Save network before closing
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SaveNetworkBeforeClosing() As DialogResult
        ' The result is OK only when the user chose a file and the save completed. A cancelled
        ' dialog or an exception returns None.
        Dim DialogResult As DialogResult
        Dim SaveFileName As String
        Try
            'show Save File Dialog
            DialogResult = SaveFileDialog.ShowDialog
            If DialogResult = Windows.Forms.DialogResult.OK Then
                With SaveFileDialog
                    SaveFileName = .FileName
                End With

                ' Unlike SaveNetwork, no parameter description is built here and the View button
                ' is left as is.
                PredictorXLManager.CPredictor.SaveNetwork(SaveFileName)
                Return DialogResult
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
            DialogResult = Windows.Forms.DialogResult.None
        End Try
        DialogResult = Windows.Forms.DialogResult.None
        Return DialogResult
    End Function

    ''' <summary>
    ''' Handle Load button click
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ButtonLoad_Click(sender As Object, e As EventArgs) Handles ButtonLoad.Click
        ' A failing LoadNetwork is reported by message, and the buttons and label stay as they
        ' were before the attempt.
        Try
            'show Open File Dialog
            Dim DialogResult As DialogResult
            DialogResult = OpenFileDialog.ShowDialog
            Dim LoadFileName As String = Nothing
            Dim LoadFileSafeName As String = Nothing
            If DialogResult = Windows.Forms.DialogResult.OK Then
                With OpenFileDialog
                    LoadFileName = .FileName
                    LoadFileSafeName = .SafeFileName
                End With
                'try to load network
                PredictorXLManager.CPredictor.LoadNetwork(LoadFileName)
                ' SafeFileName is the file name without its folder, so the label shows only the
                ' name of the loaded file.
                Me.lblEpochsError.Text = ml.ml_string(61, "") & LoadFileSafeName & vbNewLine
                ButtonSave.Enabled = True
                ' View is shown whenever PredictorXLManager holds a parameter description, which
                ' may come from an earlier save in the same session.
                If PredictorXLManager.ParameterNetwork IsNot Nothing Then
                    With ButtonView
                        .Visible = True
                        .Enabled = True
                    End With
                End If
                ' Predict is enabled by filled fields alone. The network state is not checked on
                ' this path.
                If String.IsNullOrEmpty(RefEditPredictionInputs.RefEditValue) = False And String.IsNullOrEmpty(RefEditPredictionOutputs.RefEditValue) = False Then
                    ButtonPredict.Enabled = True
                Else
                    ButtonPredict.Enabled = False
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub

#End Region

#Region "Local language"

    ''' <summary>
    ''' update controls text for the local language
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub ml_UpdateControls()
        ' Runs on every LanguageChanged event and reapplies each caption and tooltip from the ml
        ' string table.
        btnRestoreDefaultSettings.Text = ml.ml_string(48, "")
        ToolTip.SetToolTip(ButtonAllign, ml.ml_string(15, ""))
        ToolTip.SetToolTip(ButtonAllignTops, ml.ml_string(14, ""))
        ButtonLoad.Text = ml.ml_string(23, "")
        ToolTip.SetToolTip(ButtonLoad, ml.ml_string(24, ""))
        ButtonNew.Text = ml.ml_string(17, "")
        ToolTip.SetToolTip(ButtonNew, ml.ml_string(18, ""))
        ButtonPredict.Text = ml.ml_string(12, "")
        ToolTip.SetToolTip(ButtonPredict, ml.ml_string(13, ""))
        ButtonSave.Text = ml.ml_string(21, "")
        ToolTip.SetToolTip(ButtonSave, ml.ml_string(22, ""))
        ' The start caption is reset to ml_string(19) under the new language, which keeps
        ' StartStopTraining's text comparison consistent.
        ButtonStartStop.Text = ml.ml_string(19, "")
        ToolTip.SetToolTip(ButtonStartStop, ml.ml_string(20, ""))
        chboxSaveRangeValues.Text = ml.ml_string(47, "")
        chboxSaveSettings.Text = ml.ml_string(49, "")
        CheckBoxScaleInputsAndOutputsValues.Text = ml.ml_string(30, "")
        CheckBoxShowLeatningProcess.Text = ml.ml_string(16, "")
        GroupBoxNeuralNetworkParameters.Text = ml.ml_string(33, "")
        GroupBoxPredict.Text = ml.ml_string(9, "")
        GroupBoxTradingParameters.Text = ml.ml_string(29, "")
        GroupBoxTraning.Text = ml.ml_string(25, "")
        LabelActivationFunction.Text = ml.ml_string(39, "")
        LabelInitialWeights.Text = ml.ml_string(41, "")
        LabelLearningRate.Text = ml.ml_string(40, "")
        LabelLimitOfEpochs.Text = ml.ml_string(32, "")
        LabelMinimumWeightDelta.Text = ml.ml_string(31, "")
        LabelMomentum.Text = ml.ml_string(43, "")
        LabelNeuronsInHiddenLayer.Text = ml.ml_string(42, "")
        LabelPredictionInputs.Text = ml.ml_string(11, "")
        LabelPredictionOutputs.Text = ml.ml_string(10, "")
        LabelTrainingOutputs.Text = ml.ml_string(26, "")
        LabelTraningInputs.Text = ml.ml_string(27, "")
        lblChartInterval.Text = ml.ml_string(46, "")
        lblDecimalPlaces.Text = ml.ml_string(45, "")
        lblEpochsError.Text = ml.ml_string(8, "")
        lblLanguage.Text = ml.ml_string(50, "")
        TabPage1.Text = ml.ml_string(7, "")
        TabPage2.Text = ml.ml_string(28, "")
        TabPage3.Text = ml.ml_string(44, "")
    End Sub

    ''' <summary>
    ''' unsusbscribe form local language update
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PredictorForm_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        ' LanguageChanged is a shared event, so its delegate would keep this disposed form
        ' reachable and still receive updates unless removed here.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

#End Region

#Region "Print network parameters"

    ''' <summary>
    ''' Show network parameters
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ButtonView_Click(sender As Object, e As EventArgs) Handles ButtonView.Click
        ' Opens a modal window that displays the stored parameter description.
        Dim frmParameterNetwork As ParametersNetworkForm
        frmParameterNetwork = New ParametersNetworkForm()

        ' This form's top-left corner is stored in PredictorXLManager before the dialog opens.
        PredictorXLManager.LocationParameterNetworkForm = New Point(Me.Location.X, Me.Location.Y)
        With frmParameterNetwork
            ' The text shown is the string most recently stored in
            ' PredictorXLManager.ParameterNetwork.
            .RichTextBoxParameters.Text = PredictorXLManager.ParameterNetwork
            .ShowDialog()
        End With

        frmParameterNetwork = Nothing

    End Sub

#End Region

End Class
