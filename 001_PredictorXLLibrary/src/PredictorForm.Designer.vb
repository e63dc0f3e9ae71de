<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PredictorForm
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PredictorForm))
        Me.TabPredictor = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ButtonView = New System.Windows.Forms.Button()
        Me.lblEpochsError = New System.Windows.Forms.Label()
        Me.PanelCharting = New System.Windows.Forms.Panel()
        Me.PredictorChart = New ZedGraph.ZedGraphControl()
        Me.PanelPredictParameters = New System.Windows.Forms.Panel()
        Me.GroupBoxPredict = New System.Windows.Forms.GroupBox()
        Me.RefEditPredictionOutputs = New MyRefEditControl.MyRefEditControl()
        Me.RefEditPredictionInputs = New MyRefEditControl.MyRefEditControl()
        Me.LabelPredictionOutputs = New System.Windows.Forms.Label()
        Me.LabelPredictionInputs = New System.Windows.Forms.Label()
        Me.ButtonPredict = New System.Windows.Forms.Button()
        Me.PanelTrainingInputs = New System.Windows.Forms.Panel()
        Me.ButtonAllignTops = New System.Windows.Forms.Button()
        Me.ButtonAllign = New System.Windows.Forms.Button()
        Me.CheckBoxShowLeatningProcess = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanelButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonNew = New System.Windows.Forms.Button()
        Me.ButtonStartStop = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonLoad = New System.Windows.Forms.Button()
        Me.GroupBoxTraning = New System.Windows.Forms.GroupBox()
        Me.RefEditTrainingOutputs = New MyRefEditControl.MyRefEditControl()
        Me.RefEditTrainingInputs = New MyRefEditControl.MyRefEditControl()
        Me.LabelTrainingOutputs = New System.Windows.Forms.Label()
        Me.LabelTraningInputs = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBoxTradingParameters = New System.Windows.Forms.GroupBox()
        Me.CheckBoxScaleInputsAndOutputsValues = New System.Windows.Forms.CheckBox()
        Me.LabelMinimumWeightDelta = New System.Windows.Forms.Label()
        Me.NumericUpDownMinimumWeightDelta = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownLimitOfEpochs = New System.Windows.Forms.NumericUpDown()
        Me.LabelLimitOfEpochs = New System.Windows.Forms.Label()
        Me.GroupBoxNeuralNetworkParameters = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ComboBoxActivationFunction = New System.Windows.Forms.ComboBox()
        Me.LabelActivationFunction = New System.Windows.Forms.Label()
        Me.LabelLearningRate = New System.Windows.Forms.Label()
        Me.NumericUpDownLearningRate = New System.Windows.Forms.NumericUpDown()
        Me.LabelInitialWeights = New System.Windows.Forms.Label()
        Me.NumericUpDownInitialWeights = New System.Windows.Forms.NumericUpDown()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.NumericUpDownNeuronsInHiddenLayer = New System.Windows.Forms.NumericUpDown()
        Me.LabelNeuronsInHiddenLayer = New System.Windows.Forms.Label()
        Me.LabelMomentum = New System.Windows.Forms.Label()
        Me.NumericUpDownMomentum = New System.Windows.Forms.NumericUpDown()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lblDecimalPlaces = New System.Windows.Forms.Label()
        Me.NumericUpDownPredictionDecimalPlaces = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownChartInterval = New System.Windows.Forms.NumericUpDown()
        Me.lblChartInterval = New System.Windows.Forms.Label()
        Me.chboxSaveRangeValues = New System.Windows.Forms.CheckBox()
        Me.btnRestoreDefaultSettings = New System.Windows.Forms.Button()
        Me.chboxSaveSettings = New System.Windows.Forms.CheckBox()
        Me.lblLanguage = New System.Windows.Forms.Label()
        Me.cboxLanguage = New System.Windows.Forms.ComboBox()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.TabPredictor.SuspendLayout
        Me.TabPage1.SuspendLayout
        Me.PanelCharting.SuspendLayout
        Me.PanelPredictParameters.SuspendLayout
        Me.GroupBoxPredict.SuspendLayout
        Me.PanelTrainingInputs.SuspendLayout
        Me.TableLayoutPanelButtons.SuspendLayout
        Me.GroupBoxTraning.SuspendLayout
        Me.TabPage2.SuspendLayout
        Me.GroupBoxTradingParameters.SuspendLayout
        CType(Me.NumericUpDownMinimumWeightDelta,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NumericUpDownLimitOfEpochs,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBoxNeuralNetworkParameters.SuspendLayout
        Me.TableLayoutPanel1.SuspendLayout
        Me.Panel4.SuspendLayout
        CType(Me.NumericUpDownLearningRate,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NumericUpDownInitialWeights,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Panel5.SuspendLayout
        CType(Me.NumericUpDownNeuronsInHiddenLayer,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NumericUpDownMomentum,System.ComponentModel.ISupportInitialize).BeginInit
        Me.TabPage3.SuspendLayout
        CType(Me.NumericUpDownPredictionDecimalPlaces,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NumericUpDownChartInterval,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.ErrorProvider,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'TabPredictor
        '
        resources.ApplyResources(Me.TabPredictor, "TabPredictor")
        Me.TabPredictor.Controls.Add(Me.TabPage1)
        Me.TabPredictor.Controls.Add(Me.TabPage2)
        Me.TabPredictor.Controls.Add(Me.TabPage3)
        Me.TabPredictor.Name = "TabPredictor"
        Me.TabPredictor.SelectedIndex = 0
        Me.HelpProvider.SetShowHelp(Me.TabPredictor, CType(resources.GetObject("TabPredictor.ShowHelp"),Boolean))
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.ButtonView)
        Me.TabPage1.Controls.Add(Me.lblEpochsError)
        Me.TabPage1.Controls.Add(Me.PanelCharting)
        Me.TabPage1.Controls.Add(Me.PanelPredictParameters)
        Me.TabPage1.Controls.Add(Me.PanelTrainingInputs)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.HelpProvider.SetShowHelp(Me.TabPage1, CType(resources.GetObject("TabPage1.ShowHelp"),Boolean))
        '
        'ButtonView
        '
        resources.ApplyResources(Me.ButtonView, "ButtonView")
        Me.ButtonView.Image = My.Resources.Resources.MagnifierNew
        Me.ButtonView.Name = "ButtonView"
        Me.HelpProvider.SetShowHelp(Me.ButtonView, CType(resources.GetObject("ButtonView.ShowHelp"),Boolean))
        Me.ButtonView.UseVisualStyleBackColor = true
        '
        'lblEpochsError
        '
        resources.ApplyResources(Me.lblEpochsError, "lblEpochsError")
        Me.lblEpochsError.Name = "lblEpochsError"
        Me.HelpProvider.SetShowHelp(Me.lblEpochsError, CType(resources.GetObject("lblEpochsError.ShowHelp"),Boolean))
        '
        'PanelCharting
        '
        resources.ApplyResources(Me.PanelCharting, "PanelCharting")
        Me.PanelCharting.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelCharting.Controls.Add(Me.PredictorChart)
        Me.PanelCharting.Name = "PanelCharting"
        Me.HelpProvider.SetShowHelp(Me.PanelCharting, CType(resources.GetObject("PanelCharting.ShowHelp"),Boolean))
        '
        'PredictorChart
        '
        Me.PredictorChart.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.PredictorChart, "PredictorChart")
        Me.PredictorChart.EditModifierKeys = System.Windows.Forms.Keys.None
        Me.PredictorChart.IsEnableHZoom = false
        Me.PredictorChart.IsEnableVZoom = false
        Me.PredictorChart.LinkModifierKeys = System.Windows.Forms.Keys.None
        Me.PredictorChart.Name = "PredictorChart"
        Me.PredictorChart.ScrollGrace = 0R
        Me.PredictorChart.ScrollMaxX = 0R
        Me.PredictorChart.ScrollMaxY = Double.NaN
        Me.PredictorChart.ScrollMaxY2 = Double.NaN
        Me.PredictorChart.ScrollMinX = 0R
        Me.PredictorChart.ScrollMinY = Double.NaN
        Me.PredictorChart.ScrollMinY2 = Double.NaN
        Me.HelpProvider.SetShowHelp(Me.PredictorChart, CType(resources.GetObject("PredictorChart.ShowHelp"),Boolean))
        '
        'PanelPredictParameters
        '
        resources.ApplyResources(Me.PanelPredictParameters, "PanelPredictParameters")
        Me.PanelPredictParameters.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelPredictParameters.Controls.Add(Me.GroupBoxPredict)
        Me.PanelPredictParameters.Controls.Add(Me.ButtonPredict)
        Me.PanelPredictParameters.Name = "PanelPredictParameters"
        Me.HelpProvider.SetShowHelp(Me.PanelPredictParameters, CType(resources.GetObject("PanelPredictParameters.ShowHelp"),Boolean))
        '
        'GroupBoxPredict
        '
        Me.GroupBoxPredict.Controls.Add(Me.RefEditPredictionOutputs)
        Me.GroupBoxPredict.Controls.Add(Me.RefEditPredictionInputs)
        Me.GroupBoxPredict.Controls.Add(Me.LabelPredictionOutputs)
        Me.GroupBoxPredict.Controls.Add(Me.LabelPredictionInputs)
        Me.GroupBoxPredict.ForeColor = System.Drawing.Color.SteelBlue
        resources.ApplyResources(Me.GroupBoxPredict, "GroupBoxPredict")
        Me.GroupBoxPredict.Name = "GroupBoxPredict"
        Me.HelpProvider.SetShowHelp(Me.GroupBoxPredict, CType(resources.GetObject("GroupBoxPredict.ShowHelp"),Boolean))
        Me.GroupBoxPredict.TabStop = false
        '
        'RefEditPredictionOutputs
        '
        Me.RefEditPredictionOutputs.ExcelConnection = Nothing
        resources.ApplyResources(Me.RefEditPredictionOutputs, "RefEditPredictionOutputs")
        Me.RefEditPredictionOutputs.Name = "RefEditPredictionOutputs"
        Me.RefEditPredictionOutputs.RangeWithSheetName = false
        Me.RefEditPredictionOutputs.RefEditParentForm = Nothing
        Me.RefEditPredictionOutputs.RefEditValue = String.Empty
        '
        'RefEditPredictionInputs
        '
        Me.RefEditPredictionInputs.ExcelConnection = Nothing
        resources.ApplyResources(Me.RefEditPredictionInputs, "RefEditPredictionInputs")
        Me.RefEditPredictionInputs.Name = "RefEditPredictionInputs"
        Me.RefEditPredictionInputs.RangeWithSheetName = false
        Me.RefEditPredictionInputs.RefEditParentForm = Nothing
        Me.RefEditPredictionInputs.RefEditValue = String.Empty
        '
        'LabelPredictionOutputs
        '
        resources.ApplyResources(Me.LabelPredictionOutputs, "LabelPredictionOutputs")
        Me.LabelPredictionOutputs.ForeColor = System.Drawing.Color.Black
        Me.LabelPredictionOutputs.Name = "LabelPredictionOutputs"
        Me.HelpProvider.SetShowHelp(Me.LabelPredictionOutputs, CType(resources.GetObject("LabelPredictionOutputs.ShowHelp"),Boolean))
        '
        'LabelPredictionInputs
        '
        resources.ApplyResources(Me.LabelPredictionInputs, "LabelPredictionInputs")
        Me.LabelPredictionInputs.ForeColor = System.Drawing.Color.Black
        Me.LabelPredictionInputs.Name = "LabelPredictionInputs"
        Me.HelpProvider.SetShowHelp(Me.LabelPredictionInputs, CType(resources.GetObject("LabelPredictionInputs.ShowHelp"),Boolean))
        '
        'ButtonPredict
        '
        resources.ApplyResources(Me.ButtonPredict, "ButtonPredict")
        Me.ButtonPredict.Name = "ButtonPredict"
        Me.HelpProvider.SetShowHelp(Me.ButtonPredict, CType(resources.GetObject("ButtonPredict.ShowHelp"),Boolean))
        Me.ToolTip.SetToolTip(Me.ButtonPredict, resources.GetString("ButtonPredict.ToolTip"))
        Me.ButtonPredict.UseVisualStyleBackColor = true
        '
        'PanelTrainingInputs
        '
        resources.ApplyResources(Me.PanelTrainingInputs, "PanelTrainingInputs")
        Me.PanelTrainingInputs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelTrainingInputs.Controls.Add(Me.ButtonAllignTops)
        Me.PanelTrainingInputs.Controls.Add(Me.ButtonAllign)
        Me.PanelTrainingInputs.Controls.Add(Me.CheckBoxShowLeatningProcess)
        Me.PanelTrainingInputs.Controls.Add(Me.TableLayoutPanelButtons)
        Me.PanelTrainingInputs.Controls.Add(Me.GroupBoxTraning)
        Me.PanelTrainingInputs.Name = "PanelTrainingInputs"
        Me.HelpProvider.SetShowHelp(Me.PanelTrainingInputs, CType(resources.GetObject("PanelTrainingInputs.ShowHelp"),Boolean))
        '
        'ButtonAllignTops
        '
        Me.ButtonAllignTops.Image = My.Resources.Resources.AlignTops
        resources.ApplyResources(Me.ButtonAllignTops, "ButtonAllignTops")
        Me.ButtonAllignTops.Name = "ButtonAllignTops"
        Me.HelpProvider.SetShowHelp(Me.ButtonAllignTops, CType(resources.GetObject("ButtonAllignTops.ShowHelp"),Boolean))
        Me.ToolTip.SetToolTip(Me.ButtonAllignTops, resources.GetString("ButtonAllignTops.ToolTip"))
        Me.ButtonAllignTops.UseVisualStyleBackColor = true
        '
        'ButtonAllign
        '
        Me.ButtonAllign.Image = My.Resources.Resources.Align
        resources.ApplyResources(Me.ButtonAllign, "ButtonAllign")
        Me.ButtonAllign.Name = "ButtonAllign"
        Me.HelpProvider.SetShowHelp(Me.ButtonAllign, CType(resources.GetObject("ButtonAllign.ShowHelp"),Boolean))
        Me.ToolTip.SetToolTip(Me.ButtonAllign, resources.GetString("ButtonAllign.ToolTip"))
        Me.ButtonAllign.UseVisualStyleBackColor = true
        '
        'CheckBoxShowLeatningProcess
        '
        resources.ApplyResources(Me.CheckBoxShowLeatningProcess, "CheckBoxShowLeatningProcess")
        Me.CheckBoxShowLeatningProcess.Checked = true
        Me.CheckBoxShowLeatningProcess.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxShowLeatningProcess.Name = "CheckBoxShowLeatningProcess"
        Me.HelpProvider.SetShowHelp(Me.CheckBoxShowLeatningProcess, CType(resources.GetObject("CheckBoxShowLeatningProcess.ShowHelp"),Boolean))
        Me.CheckBoxShowLeatningProcess.UseVisualStyleBackColor = true
        '
        'TableLayoutPanelButtons
        '
        resources.ApplyResources(Me.TableLayoutPanelButtons, "TableLayoutPanelButtons")
        Me.TableLayoutPanelButtons.Controls.Add(Me.ButtonNew, 0, 0)
        Me.TableLayoutPanelButtons.Controls.Add(Me.ButtonStartStop, 1, 0)
        Me.TableLayoutPanelButtons.Controls.Add(Me.ButtonSave, 2, 0)
        Me.TableLayoutPanelButtons.Controls.Add(Me.ButtonLoad, 3, 0)
        Me.TableLayoutPanelButtons.Name = "TableLayoutPanelButtons"
        Me.HelpProvider.SetShowHelp(Me.TableLayoutPanelButtons, CType(resources.GetObject("TableLayoutPanelButtons.ShowHelp"),Boolean))
        '
        'ButtonNew
        '
        resources.ApplyResources(Me.ButtonNew, "ButtonNew")
        Me.ButtonNew.Name = "ButtonNew"
        Me.HelpProvider.SetShowHelp(Me.ButtonNew, CType(resources.GetObject("ButtonNew.ShowHelp"),Boolean))
        Me.ToolTip.SetToolTip(Me.ButtonNew, resources.GetString("ButtonNew.ToolTip"))
        Me.ButtonNew.UseVisualStyleBackColor = true
        '
        'ButtonStartStop
        '
        resources.ApplyResources(Me.ButtonStartStop, "ButtonStartStop")
        Me.ButtonStartStop.Name = "ButtonStartStop"
        Me.HelpProvider.SetShowHelp(Me.ButtonStartStop, CType(resources.GetObject("ButtonStartStop.ShowHelp"),Boolean))
        Me.ToolTip.SetToolTip(Me.ButtonStartStop, resources.GetString("ButtonStartStop.ToolTip"))
        Me.ButtonStartStop.UseVisualStyleBackColor = true
        '
        'ButtonSave
        '
        resources.ApplyResources(Me.ButtonSave, "ButtonSave")
        Me.ButtonSave.Name = "ButtonSave"
        Me.HelpProvider.SetShowHelp(Me.ButtonSave, CType(resources.GetObject("ButtonSave.ShowHelp"),Boolean))
        Me.ToolTip.SetToolTip(Me.ButtonSave, resources.GetString("ButtonSave.ToolTip"))
        Me.ButtonSave.UseVisualStyleBackColor = true
        '
        'ButtonLoad
        '
        resources.ApplyResources(Me.ButtonLoad, "ButtonLoad")
        Me.ButtonLoad.Name = "ButtonLoad"
        Me.HelpProvider.SetShowHelp(Me.ButtonLoad, CType(resources.GetObject("ButtonLoad.ShowHelp"),Boolean))
        Me.ToolTip.SetToolTip(Me.ButtonLoad, resources.GetString("ButtonLoad.ToolTip"))
        Me.ButtonLoad.UseVisualStyleBackColor = true
        '
        'GroupBoxTraning
        '
        Me.GroupBoxTraning.Controls.Add(Me.RefEditTrainingOutputs)
        Me.GroupBoxTraning.Controls.Add(Me.RefEditTrainingInputs)
        Me.GroupBoxTraning.Controls.Add(Me.LabelTrainingOutputs)
        Me.GroupBoxTraning.Controls.Add(Me.LabelTraningInputs)
        Me.GroupBoxTraning.ForeColor = System.Drawing.Color.SteelBlue
        resources.ApplyResources(Me.GroupBoxTraning, "GroupBoxTraning")
        Me.GroupBoxTraning.Name = "GroupBoxTraning"
        Me.HelpProvider.SetShowHelp(Me.GroupBoxTraning, CType(resources.GetObject("GroupBoxTraning.ShowHelp"),Boolean))
        Me.GroupBoxTraning.TabStop = false
        '
        'RefEditTrainingOutputs
        '
        Me.RefEditTrainingOutputs.ExcelConnection = Nothing
        resources.ApplyResources(Me.RefEditTrainingOutputs, "RefEditTrainingOutputs")
        Me.RefEditTrainingOutputs.Name = "RefEditTrainingOutputs"
        Me.RefEditTrainingOutputs.RangeWithSheetName = false
        Me.RefEditTrainingOutputs.RefEditParentForm = Nothing
        Me.RefEditTrainingOutputs.RefEditValue = String.Empty
        '
        'RefEditTrainingInputs
        '
        Me.RefEditTrainingInputs.ExcelConnection = Nothing
        resources.ApplyResources(Me.RefEditTrainingInputs, "RefEditTrainingInputs")
        Me.RefEditTrainingInputs.Name = "RefEditTrainingInputs"
        Me.RefEditTrainingInputs.RangeWithSheetName = false
        Me.RefEditTrainingInputs.RefEditParentForm = Nothing
        Me.RefEditTrainingInputs.RefEditValue = String.Empty
        Me.HelpProvider.SetShowHelp(Me.RefEditTrainingInputs, CType(resources.GetObject("RefEditTrainingInputs.ShowHelp"),Boolean))
        '
        'LabelTrainingOutputs
        '
        resources.ApplyResources(Me.LabelTrainingOutputs, "LabelTrainingOutputs")
        Me.LabelTrainingOutputs.ForeColor = System.Drawing.Color.Black
        Me.LabelTrainingOutputs.Name = "LabelTrainingOutputs"
        Me.HelpProvider.SetShowHelp(Me.LabelTrainingOutputs, CType(resources.GetObject("LabelTrainingOutputs.ShowHelp"),Boolean))
        '
        'LabelTraningInputs
        '
        resources.ApplyResources(Me.LabelTraningInputs, "LabelTraningInputs")
        Me.LabelTraningInputs.ForeColor = System.Drawing.Color.Black
        Me.LabelTraningInputs.Name = "LabelTraningInputs"
        Me.HelpProvider.SetShowHelp(Me.LabelTraningInputs, CType(resources.GetObject("LabelTraningInputs.ShowHelp"),Boolean))
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.GroupBoxTradingParameters)
        Me.TabPage2.Controls.Add(Me.GroupBoxNeuralNetworkParameters)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.HelpProvider.SetShowHelp(Me.TabPage2, CType(resources.GetObject("TabPage2.ShowHelp"),Boolean))
        '
        'GroupBoxTradingParameters
        '
        resources.ApplyResources(Me.GroupBoxTradingParameters, "GroupBoxTradingParameters")
        Me.GroupBoxTradingParameters.Controls.Add(Me.CheckBoxScaleInputsAndOutputsValues)
        Me.GroupBoxTradingParameters.Controls.Add(Me.LabelMinimumWeightDelta)
        Me.GroupBoxTradingParameters.Controls.Add(Me.NumericUpDownMinimumWeightDelta)
        Me.GroupBoxTradingParameters.Controls.Add(Me.NumericUpDownLimitOfEpochs)
        Me.GroupBoxTradingParameters.Controls.Add(Me.LabelLimitOfEpochs)
        Me.GroupBoxTradingParameters.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBoxTradingParameters.Name = "GroupBoxTradingParameters"
        Me.HelpProvider.SetShowHelp(Me.GroupBoxTradingParameters, CType(resources.GetObject("GroupBoxTradingParameters.ShowHelp"),Boolean))
        Me.GroupBoxTradingParameters.TabStop = false
        '
        'CheckBoxScaleInputsAndOutputsValues
        '
        resources.ApplyResources(Me.CheckBoxScaleInputsAndOutputsValues, "CheckBoxScaleInputsAndOutputsValues")
        Me.CheckBoxScaleInputsAndOutputsValues.Checked = true
        Me.CheckBoxScaleInputsAndOutputsValues.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxScaleInputsAndOutputsValues.ForeColor = System.Drawing.Color.Black
        Me.CheckBoxScaleInputsAndOutputsValues.Name = "CheckBoxScaleInputsAndOutputsValues"
        Me.HelpProvider.SetShowHelp(Me.CheckBoxScaleInputsAndOutputsValues, CType(resources.GetObject("CheckBoxScaleInputsAndOutputsValues.ShowHelp"),Boolean))
        Me.CheckBoxScaleInputsAndOutputsValues.UseVisualStyleBackColor = true
        '
        'LabelMinimumWeightDelta
        '
        resources.ApplyResources(Me.LabelMinimumWeightDelta, "LabelMinimumWeightDelta")
        Me.LabelMinimumWeightDelta.ForeColor = System.Drawing.Color.Black
        Me.LabelMinimumWeightDelta.Name = "LabelMinimumWeightDelta"
        Me.HelpProvider.SetShowHelp(Me.LabelMinimumWeightDelta, CType(resources.GetObject("LabelMinimumWeightDelta.ShowHelp"),Boolean))
        '
        'NumericUpDownMinimumWeightDelta
        '
        resources.ApplyResources(Me.NumericUpDownMinimumWeightDelta, "NumericUpDownMinimumWeightDelta")
        Me.NumericUpDownMinimumWeightDelta.DecimalPlaces = 6
        Me.NumericUpDownMinimumWeightDelta.ForeColor = System.Drawing.Color.Black
        Me.NumericUpDownMinimumWeightDelta.Increment = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.NumericUpDownMinimumWeightDelta.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownMinimumWeightDelta.Minimum = New Decimal(New Integer() {1, 0, 0, 393216})
        Me.NumericUpDownMinimumWeightDelta.Name = "NumericUpDownMinimumWeightDelta"
        Me.HelpProvider.SetShowHelp(Me.NumericUpDownMinimumWeightDelta, CType(resources.GetObject("NumericUpDownMinimumWeightDelta.ShowHelp"),Boolean))
        Me.NumericUpDownMinimumWeightDelta.Value = New Decimal(New Integer() {1, 0, 0, 262144})
        '
        'NumericUpDownLimitOfEpochs
        '
        resources.ApplyResources(Me.NumericUpDownLimitOfEpochs, "NumericUpDownLimitOfEpochs")
        Me.NumericUpDownLimitOfEpochs.ForeColor = System.Drawing.Color.Black
        Me.NumericUpDownLimitOfEpochs.Increment = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDownLimitOfEpochs.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.NumericUpDownLimitOfEpochs.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDownLimitOfEpochs.Name = "NumericUpDownLimitOfEpochs"
        Me.HelpProvider.SetShowHelp(Me.NumericUpDownLimitOfEpochs, CType(resources.GetObject("NumericUpDownLimitOfEpochs.ShowHelp"),Boolean))
        Me.NumericUpDownLimitOfEpochs.Value = New Decimal(New Integer() {3000, 0, 0, 0})
        '
        'LabelLimitOfEpochs
        '
        resources.ApplyResources(Me.LabelLimitOfEpochs, "LabelLimitOfEpochs")
        Me.LabelLimitOfEpochs.ForeColor = System.Drawing.Color.Black
        Me.LabelLimitOfEpochs.Name = "LabelLimitOfEpochs"
        Me.HelpProvider.SetShowHelp(Me.LabelLimitOfEpochs, CType(resources.GetObject("LabelLimitOfEpochs.ShowHelp"),Boolean))
        '
        'GroupBoxNeuralNetworkParameters
        '
        resources.ApplyResources(Me.GroupBoxNeuralNetworkParameters, "GroupBoxNeuralNetworkParameters")
        Me.GroupBoxNeuralNetworkParameters.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBoxNeuralNetworkParameters.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBoxNeuralNetworkParameters.Name = "GroupBoxNeuralNetworkParameters"
        Me.HelpProvider.SetShowHelp(Me.GroupBoxNeuralNetworkParameters, CType(resources.GetObject("GroupBoxNeuralNetworkParameters.ShowHelp"),Boolean))
        Me.GroupBoxNeuralNetworkParameters.TabStop = false
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel5, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.HelpProvider.SetShowHelp(Me.TableLayoutPanel1, CType(resources.GetObject("TableLayoutPanel1.ShowHelp"),Boolean))
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.ComboBoxActivationFunction)
        Me.Panel4.Controls.Add(Me.LabelActivationFunction)
        Me.Panel4.Controls.Add(Me.LabelLearningRate)
        Me.Panel4.Controls.Add(Me.NumericUpDownLearningRate)
        Me.Panel4.Controls.Add(Me.LabelInitialWeights)
        Me.Panel4.Controls.Add(Me.NumericUpDownInitialWeights)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        Me.HelpProvider.SetShowHelp(Me.Panel4, CType(resources.GetObject("Panel4.ShowHelp"),Boolean))
        '
        'ComboBoxActivationFunction
        '
        resources.ApplyResources(Me.ComboBoxActivationFunction, "ComboBoxActivationFunction")
        Me.ComboBoxActivationFunction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxActivationFunction.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxActivationFunction.FormattingEnabled = true
        Me.ComboBoxActivationFunction.Items.AddRange(New Object() {resources.GetString("ComboBoxActivationFunction.Items"), resources.GetString("ComboBoxActivationFunction.Items1"), resources.GetString("ComboBoxActivationFunction.Items2"), resources.GetString("ComboBoxActivationFunction.Items3")})
        Me.ComboBoxActivationFunction.Name = "ComboBoxActivationFunction"
        Me.HelpProvider.SetShowHelp(Me.ComboBoxActivationFunction, CType(resources.GetObject("ComboBoxActivationFunction.ShowHelp"),Boolean))
        '
        'LabelActivationFunction
        '
        resources.ApplyResources(Me.LabelActivationFunction, "LabelActivationFunction")
        Me.LabelActivationFunction.ForeColor = System.Drawing.Color.Black
        Me.LabelActivationFunction.Name = "LabelActivationFunction"
        Me.HelpProvider.SetShowHelp(Me.LabelActivationFunction, CType(resources.GetObject("LabelActivationFunction.ShowHelp"),Boolean))
        '
        'LabelLearningRate
        '
        resources.ApplyResources(Me.LabelLearningRate, "LabelLearningRate")
        Me.LabelLearningRate.ForeColor = System.Drawing.Color.Black
        Me.LabelLearningRate.Name = "LabelLearningRate"
        Me.HelpProvider.SetShowHelp(Me.LabelLearningRate, CType(resources.GetObject("LabelLearningRate.ShowHelp"),Boolean))
        '
        'NumericUpDownLearningRate
        '
        resources.ApplyResources(Me.NumericUpDownLearningRate, "NumericUpDownLearningRate")
        Me.NumericUpDownLearningRate.DecimalPlaces = 2
        Me.NumericUpDownLearningRate.ForeColor = System.Drawing.Color.Black
        Me.NumericUpDownLearningRate.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDownLearningRate.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownLearningRate.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDownLearningRate.Name = "NumericUpDownLearningRate"
        Me.HelpProvider.SetShowHelp(Me.NumericUpDownLearningRate, CType(resources.GetObject("NumericUpDownLearningRate.ShowHelp"),Boolean))
        Me.NumericUpDownLearningRate.Value = New Decimal(New Integer() {3, 0, 0, 65536})
        '
        'LabelInitialWeights
        '
        resources.ApplyResources(Me.LabelInitialWeights, "LabelInitialWeights")
        Me.LabelInitialWeights.ForeColor = System.Drawing.Color.Black
        Me.LabelInitialWeights.Name = "LabelInitialWeights"
        Me.HelpProvider.SetShowHelp(Me.LabelInitialWeights, CType(resources.GetObject("LabelInitialWeights.ShowHelp"),Boolean))
        '
        'NumericUpDownInitialWeights
        '
        resources.ApplyResources(Me.NumericUpDownInitialWeights, "NumericUpDownInitialWeights")
        Me.NumericUpDownInitialWeights.DecimalPlaces = 2
        Me.NumericUpDownInitialWeights.ForeColor = System.Drawing.Color.Black
        Me.NumericUpDownInitialWeights.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDownInitialWeights.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownInitialWeights.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDownInitialWeights.Name = "NumericUpDownInitialWeights"
        Me.HelpProvider.SetShowHelp(Me.NumericUpDownInitialWeights, CType(resources.GetObject("NumericUpDownInitialWeights.ShowHelp"),Boolean))
        Me.NumericUpDownInitialWeights.Value = New Decimal(New Integer() {3, 0, 0, 65536})
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.NumericUpDownNeuronsInHiddenLayer)
        Me.Panel5.Controls.Add(Me.LabelNeuronsInHiddenLayer)
        Me.Panel5.Controls.Add(Me.LabelMomentum)
        Me.Panel5.Controls.Add(Me.NumericUpDownMomentum)
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        Me.HelpProvider.SetShowHelp(Me.Panel5, CType(resources.GetObject("Panel5.ShowHelp"),Boolean))
        '
        'NumericUpDownNeuronsInHiddenLayer
        '
        resources.ApplyResources(Me.NumericUpDownNeuronsInHiddenLayer, "NumericUpDownNeuronsInHiddenLayer")
        Me.NumericUpDownNeuronsInHiddenLayer.ForeColor = System.Drawing.Color.Black
        Me.NumericUpDownNeuronsInHiddenLayer.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.NumericUpDownNeuronsInHiddenLayer.Name = "NumericUpDownNeuronsInHiddenLayer"
        Me.HelpProvider.SetShowHelp(Me.NumericUpDownNeuronsInHiddenLayer, CType(resources.GetObject("NumericUpDownNeuronsInHiddenLayer.ShowHelp"),Boolean))
        '
        'LabelNeuronsInHiddenLayer
        '
        resources.ApplyResources(Me.LabelNeuronsInHiddenLayer, "LabelNeuronsInHiddenLayer")
        Me.LabelNeuronsInHiddenLayer.ForeColor = System.Drawing.Color.Black
        Me.LabelNeuronsInHiddenLayer.Name = "LabelNeuronsInHiddenLayer"
        Me.HelpProvider.SetShowHelp(Me.LabelNeuronsInHiddenLayer, CType(resources.GetObject("LabelNeuronsInHiddenLayer.ShowHelp"),Boolean))
        '
        'LabelMomentum
        '
        resources.ApplyResources(Me.LabelMomentum, "LabelMomentum")
        Me.LabelMomentum.ForeColor = System.Drawing.Color.Black
        Me.LabelMomentum.Name = "LabelMomentum"
        Me.HelpProvider.SetShowHelp(Me.LabelMomentum, CType(resources.GetObject("LabelMomentum.ShowHelp"),Boolean))
        '
        'NumericUpDownMomentum
        '
        resources.ApplyResources(Me.NumericUpDownMomentum, "NumericUpDownMomentum")
        Me.NumericUpDownMomentum.DecimalPlaces = 2
        Me.NumericUpDownMomentum.ForeColor = System.Drawing.Color.Black
        Me.NumericUpDownMomentum.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDownMomentum.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownMomentum.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDownMomentum.Name = "NumericUpDownMomentum"
        Me.HelpProvider.SetShowHelp(Me.NumericUpDownMomentum, CType(resources.GetObject("NumericUpDownMomentum.ShowHelp"),Boolean))
        Me.NumericUpDownMomentum.Value = New Decimal(New Integer() {6, 0, 0, 65536})
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.lblDecimalPlaces)
        Me.TabPage3.Controls.Add(Me.NumericUpDownPredictionDecimalPlaces)
        Me.TabPage3.Controls.Add(Me.NumericUpDownChartInterval)
        Me.TabPage3.Controls.Add(Me.lblChartInterval)
        Me.TabPage3.Controls.Add(Me.chboxSaveRangeValues)
        Me.TabPage3.Controls.Add(Me.btnRestoreDefaultSettings)
        Me.TabPage3.Controls.Add(Me.chboxSaveSettings)
        Me.TabPage3.Controls.Add(Me.lblLanguage)
        Me.TabPage3.Controls.Add(Me.cboxLanguage)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.HelpProvider.SetShowHelp(Me.TabPage3, CType(resources.GetObject("TabPage3.ShowHelp"),Boolean))
        '
        'lblDecimalPlaces
        '
        resources.ApplyResources(Me.lblDecimalPlaces, "lblDecimalPlaces")
        Me.lblDecimalPlaces.Name = "lblDecimalPlaces"
        Me.HelpProvider.SetShowHelp(Me.lblDecimalPlaces, CType(resources.GetObject("lblDecimalPlaces.ShowHelp"),Boolean))
        '
        'NumericUpDownPredictionDecimalPlaces
        '
        resources.ApplyResources(Me.NumericUpDownPredictionDecimalPlaces, "NumericUpDownPredictionDecimalPlaces")
        Me.NumericUpDownPredictionDecimalPlaces.Name = "NumericUpDownPredictionDecimalPlaces"
        Me.HelpProvider.SetShowHelp(Me.NumericUpDownPredictionDecimalPlaces, CType(resources.GetObject("NumericUpDownPredictionDecimalPlaces.ShowHelp"),Boolean))
        '
        'NumericUpDownChartInterval
        '
        Me.NumericUpDownChartInterval.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        resources.ApplyResources(Me.NumericUpDownChartInterval, "NumericUpDownChartInterval")
        Me.NumericUpDownChartInterval.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDownChartInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownChartInterval.Name = "NumericUpDownChartInterval"
        Me.HelpProvider.SetShowHelp(Me.NumericUpDownChartInterval, CType(resources.GetObject("NumericUpDownChartInterval.ShowHelp"),Boolean))
        Me.NumericUpDownChartInterval.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'lblChartInterval
        '
        resources.ApplyResources(Me.lblChartInterval, "lblChartInterval")
        Me.lblChartInterval.Name = "lblChartInterval"
        Me.HelpProvider.SetShowHelp(Me.lblChartInterval, CType(resources.GetObject("lblChartInterval.ShowHelp"),Boolean))
        '
        'chboxSaveRangeValues
        '
        resources.ApplyResources(Me.chboxSaveRangeValues, "chboxSaveRangeValues")
        Me.chboxSaveRangeValues.Name = "chboxSaveRangeValues"
        Me.HelpProvider.SetShowHelp(Me.chboxSaveRangeValues, CType(resources.GetObject("chboxSaveRangeValues.ShowHelp"),Boolean))
        Me.chboxSaveRangeValues.UseVisualStyleBackColor = true
        '
        'btnRestoreDefaultSettings
        '
        resources.ApplyResources(Me.btnRestoreDefaultSettings, "btnRestoreDefaultSettings")
        Me.btnRestoreDefaultSettings.Name = "btnRestoreDefaultSettings"
        Me.HelpProvider.SetShowHelp(Me.btnRestoreDefaultSettings, CType(resources.GetObject("btnRestoreDefaultSettings.ShowHelp"),Boolean))
        Me.btnRestoreDefaultSettings.UseVisualStyleBackColor = true
        '
        'chboxSaveSettings
        '
        resources.ApplyResources(Me.chboxSaveSettings, "chboxSaveSettings")
        Me.chboxSaveSettings.Name = "chboxSaveSettings"
        Me.HelpProvider.SetShowHelp(Me.chboxSaveSettings, CType(resources.GetObject("chboxSaveSettings.ShowHelp"),Boolean))
        Me.chboxSaveSettings.UseVisualStyleBackColor = true
        '
        'lblLanguage
        '
        resources.ApplyResources(Me.lblLanguage, "lblLanguage")
        Me.lblLanguage.Name = "lblLanguage"
        Me.HelpProvider.SetShowHelp(Me.lblLanguage, CType(resources.GetObject("lblLanguage.ShowHelp"),Boolean))
        '
        'cboxLanguage
        '
        resources.ApplyResources(Me.cboxLanguage, "cboxLanguage")
        Me.cboxLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxLanguage.FormattingEnabled = true
        Me.cboxLanguage.Name = "cboxLanguage"
        Me.HelpProvider.SetShowHelp(Me.cboxLanguage, CType(resources.GetObject("cboxLanguage.ShowHelp"),Boolean))
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'OpenFileDialog
        '
        resources.ApplyResources(Me.OpenFileDialog, "OpenFileDialog")
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.FileName = "Predictor.pnn"
        resources.ApplyResources(Me.SaveFileDialog, "SaveFileDialog")
        '
        'PredictorForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabPredictor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = false
        Me.Name = "PredictorForm"
        Me.HelpProvider.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"),Boolean))
        Me.ShowIcon = false
        Me.TopMost = true
        Me.TabPredictor.ResumeLayout(false)
        Me.TabPage1.ResumeLayout(false)
        Me.PanelCharting.ResumeLayout(false)
        Me.PanelPredictParameters.ResumeLayout(false)
        Me.GroupBoxPredict.ResumeLayout(false)
        Me.GroupBoxPredict.PerformLayout
        Me.PanelTrainingInputs.ResumeLayout(false)
        Me.PanelTrainingInputs.PerformLayout
        Me.TableLayoutPanelButtons.ResumeLayout(false)
        Me.GroupBoxTraning.ResumeLayout(false)
        Me.GroupBoxTraning.PerformLayout
        Me.TabPage2.ResumeLayout(false)
        Me.GroupBoxTradingParameters.ResumeLayout(false)
        Me.GroupBoxTradingParameters.PerformLayout
        CType(Me.NumericUpDownMinimumWeightDelta,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumericUpDownLimitOfEpochs,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBoxNeuralNetworkParameters.ResumeLayout(false)
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.Panel4.ResumeLayout(false)
        Me.Panel4.PerformLayout
        CType(Me.NumericUpDownLearningRate,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumericUpDownInitialWeights,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel5.ResumeLayout(false)
        Me.Panel5.PerformLayout
        CType(Me.NumericUpDownNeuronsInHiddenLayer,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumericUpDownMomentum,System.ComponentModel.ISupportInitialize).EndInit
        Me.TabPage3.ResumeLayout(false)
        Me.TabPage3.PerformLayout
        CType(Me.NumericUpDownPredictionDecimalPlaces,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NumericUpDownChartInterval,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.ErrorProvider,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents TabPredictor As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents PanelPredictParameters As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxPredict As System.Windows.Forms.GroupBox
    Friend WithEvents LabelPredictionOutputs As System.Windows.Forms.Label
    Friend WithEvents LabelPredictionInputs As System.Windows.Forms.Label
    Friend WithEvents ButtonPredict As System.Windows.Forms.Button
    Friend WithEvents PanelTrainingInputs As System.Windows.Forms.Panel
    Friend WithEvents CheckBoxShowLeatningProcess As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanelButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonNew As System.Windows.Forms.Button
    Friend WithEvents ButtonStartStop As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonLoad As System.Windows.Forms.Button
    Friend WithEvents GroupBoxTraning As System.Windows.Forms.GroupBox
    Friend WithEvents LabelTrainingOutputs As System.Windows.Forms.Label
    Friend WithEvents LabelTraningInputs As System.Windows.Forms.Label
    Friend WithEvents GroupBoxTradingParameters As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxScaleInputsAndOutputsValues As System.Windows.Forms.CheckBox
    Friend WithEvents LabelMinimumWeightDelta As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownMinimumWeightDelta As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownLimitOfEpochs As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelLimitOfEpochs As System.Windows.Forms.Label
    Friend WithEvents GroupBoxNeuralNetworkParameters As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents ComboBoxActivationFunction As System.Windows.Forms.ComboBox
    Friend WithEvents LabelActivationFunction As System.Windows.Forms.Label
    Friend WithEvents LabelLearningRate As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownLearningRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelInitialWeights As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownInitialWeights As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents NumericUpDownNeuronsInHiddenLayer As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelNeuronsInHiddenLayer As System.Windows.Forms.Label
    Friend WithEvents LabelMomentum As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownMomentum As System.Windows.Forms.NumericUpDown
    Friend WithEvents PanelCharting As System.Windows.Forms.Panel
    Friend WithEvents chboxSaveRangeValues As System.Windows.Forms.CheckBox
    Friend WithEvents btnRestoreDefaultSettings As System.Windows.Forms.Button
    Friend WithEvents chboxSaveSettings As System.Windows.Forms.CheckBox
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents cboxLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents PredictorChart As ZedGraph.ZedGraphControl
    Friend WithEvents lblEpochsError As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents NumericUpDownChartInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblChartInterval As System.Windows.Forms.Label
    Friend WithEvents lblDecimalPlaces As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownPredictionDecimalPlaces As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonAllignTops As System.Windows.Forms.Button
    Friend WithEvents ButtonAllign As System.Windows.Forms.Button
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents ButtonView As System.Windows.Forms.Button
    Friend WithEvents RefEditTrainingInputs As MyRefEditControl.MyRefEditControl
    Friend WithEvents RefEditTrainingOutputs As MyRefEditControl.MyRefEditControl
    Friend WithEvents RefEditPredictionInputs As MyRefEditControl.MyRefEditControl
    Friend WithEvents RefEditPredictionOutputs As MyRefEditControl.MyRefEditControl
End Class
