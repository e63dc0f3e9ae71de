<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClusterizerForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelInputs = New System.Windows.Forms.Label()
        Me.RefEditInputs = New MyRefEditControl.MyRefEditControl()
        Me.LabelOutputs = New System.Windows.Forms.Label()
        Me.RefEditOutputs = New MyRefEditControl.MyRefEditControl()
        Me.LabelClusters = New System.Windows.Forms.Label()
        Me.NumericUpDownClusters = New System.Windows.Forms.NumericUpDown()
        Me.ButtonRun = New System.Windows.Forms.Button()
        CType(Me.NumericUpDownClusters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelInputs
        '
        Me.LabelInputs.Location = New System.Drawing.Point(12, 15)
        Me.LabelInputs.Name = "LabelInputs"
        Me.LabelInputs.Size = New System.Drawing.Size(130, 20)
        Me.LabelInputs.Text = "Inputs"
        '
        'RefEditInputs
        '
        Me.RefEditInputs.Location = New System.Drawing.Point(150, 12)
        Me.RefEditInputs.Name = "RefEditInputs"
        Me.RefEditInputs.Size = New System.Drawing.Size(220, 22)
        '
        'LabelOutputs
        '
        Me.LabelOutputs.Location = New System.Drawing.Point(12, 45)
        Me.LabelOutputs.Name = "LabelOutputs"
        Me.LabelOutputs.Size = New System.Drawing.Size(130, 20)
        Me.LabelOutputs.Text = "Cluster numbers"
        '
        'RefEditOutputs
        '
        Me.RefEditOutputs.Location = New System.Drawing.Point(150, 42)
        Me.RefEditOutputs.Name = "RefEditOutputs"
        Me.RefEditOutputs.Size = New System.Drawing.Size(220, 22)
        '
        'LabelClusters
        '
        Me.LabelClusters.Location = New System.Drawing.Point(12, 75)
        Me.LabelClusters.Name = "LabelClusters"
        Me.LabelClusters.Size = New System.Drawing.Size(130, 20)
        Me.LabelClusters.Text = "Number of clusters"
        '
        'NumericUpDownClusters
        '
        Me.NumericUpDownClusters.Location = New System.Drawing.Point(150, 73)
        Me.NumericUpDownClusters.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDownClusters.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NumericUpDownClusters.Name = "NumericUpDownClusters"
        Me.NumericUpDownClusters.Size = New System.Drawing.Size(70, 22)
        Me.NumericUpDownClusters.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'ButtonRun
        '
        Me.ButtonRun.Location = New System.Drawing.Point(270, 105)
        Me.ButtonRun.Name = "ButtonRun"
        Me.ButtonRun.Size = New System.Drawing.Size(100, 26)
        Me.ButtonRun.Text = "Run"
        '
        'ClusterizerForm
        '
        Me.AcceptButton = Me.ButtonRun
        Me.ClientSize = New System.Drawing.Size(382, 143)
        Me.Controls.Add(Me.LabelInputs)
        Me.Controls.Add(Me.RefEditInputs)
        Me.Controls.Add(Me.LabelOutputs)
        Me.Controls.Add(Me.RefEditOutputs)
        Me.Controls.Add(Me.LabelClusters)
        Me.Controls.Add(Me.NumericUpDownClusters)
        Me.Controls.Add(Me.ButtonRun)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "ClusterizerForm"
        Me.ShowIcon = False
        Me.Text = "Clusterizer"
        Me.TopMost = True
        CType(Me.NumericUpDownClusters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelInputs As System.Windows.Forms.Label
    Friend WithEvents RefEditInputs As MyRefEditControl.MyRefEditControl
    Friend WithEvents LabelOutputs As System.Windows.Forms.Label
    Friend WithEvents RefEditOutputs As MyRefEditControl.MyRefEditControl
    Friend WithEvents LabelClusters As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownClusters As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonRun As System.Windows.Forms.Button
End Class
