<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParametersNetworkForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ParametersNetworkForm))
        Me.RichTextBoxParameters = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'RichTextBoxParameters
        '
        resources.ApplyResources(Me.RichTextBoxParameters, "RichTextBoxParameters")
        Me.RichTextBoxParameters.Name = "RichTextBoxParameters"
        Me.RichTextBoxParameters.ReadOnly = True
        '
        'ParametersNetworkForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RichTextBoxParameters)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ParametersNetworkForm"
        Me.ShowIcon = False
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RichTextBoxParameters As System.Windows.Forms.RichTextBox
End Class
