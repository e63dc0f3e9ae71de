Partial Class PredictorXLRibbon
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim RibbonDropDownItem1 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem()
        Dim RibbonDropDownItem2 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem()
        Me.Tab1 = Me.Factory.CreateRibbonTab()
        Me.PredictorXL = Me.Factory.CreateRibbonGroup()
        Me.btnStartPredictorXL = Me.Factory.CreateRibbonButton()
        Me.MenuTools = Me.Factory.CreateRibbonMenu()
        Me.btnRegistration = Me.Factory.CreateRibbonButton()
        Me.btnLanguage = Me.Factory.CreateRibbonButton()
        Me.btnNewVersion = Me.Factory.CreateRibbonButton()
        Me.btnAbout = Me.Factory.CreateRibbonButton()
        Me.btnHelp = Me.Factory.CreateRibbonButton()
        Me.cboxLanguage = Me.Factory.CreateRibbonDropDown()
        Me.Tab1.SuspendLayout()
        Me.PredictorXL.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab1
        '
        Me.Tab1.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.Tab1.Groups.Add(Me.PredictorXL)
        Me.Tab1.Label = "TabAddIns"
        Me.Tab1.Name = "Tab1"
        '
        'PredictorXL
        '
        Me.PredictorXL.Items.Add(Me.btnStartPredictorXL)
        Me.PredictorXL.Items.Add(Me.MenuTools)
        Me.PredictorXL.Items.Add(Me.cboxLanguage)
        Me.PredictorXL.Label = TitleProduct
        Me.PredictorXL.Name = "PredictorXL"
        '
        'btnStartPredictorXL
        '
        Me.btnStartPredictorXL.Label = TitleProduct
        Me.btnStartPredictorXL.Name = "btnStartPredictorXL"
        '
        'MenuTools
        '
        Me.MenuTools.Items.Add(Me.btnRegistration)
        Me.MenuTools.Items.Add(Me.btnLanguage)
        Me.MenuTools.Items.Add(Me.btnNewVersion)
        Me.MenuTools.Items.Add(Me.btnAbout)
        Me.MenuTools.Items.Add(Me.btnHelp)
        Me.MenuTools.Label = "Tools"
        Me.MenuTools.Name = "MenuTools"
        '
        'btnRegistration
        '
        Me.btnRegistration.Image = My.Resources.Reg
        Me.btnRegistration.Label = "Registration"
        Me.btnRegistration.Name = "btnRegistration"
        Me.btnRegistration.ShowImage = True
        '
        'btnLanguage
        '
        Me.btnLanguage.Label = "Language"
        Me.btnLanguage.Name = "btnLanguage"
        Me.btnLanguage.ShowImage = True
        Me.btnLanguage.Visible = False
        '
        'btnNewVersion
        '
        Me.btnNewVersion.Image = My.Resources.NewVersion
        Me.btnNewVersion.Label = "Check for new version"
        Me.btnNewVersion.Name = "btnNewVersion"
        Me.btnNewVersion.ShowImage = True
        '
        'btnAbout
        '
        Me.btnAbout.Image = My.Resources.INFO
        Me.btnAbout.Label = "About"
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.ShowImage = True
        '
        'btnHelp
        '
        Me.btnHelp.Image = My.Resources.help
        Me.btnHelp.Label = "Help"
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.ShowImage = True
        '
        'cboxLanguage
        '
        RibbonDropDownItem1.Label = "Item0"
        RibbonDropDownItem2.Label = "Item1"
        Me.cboxLanguage.Items.Add(RibbonDropDownItem1)
        Me.cboxLanguage.Items.Add(RibbonDropDownItem2)
        Me.cboxLanguage.Label = "Language"
        Me.cboxLanguage.Name = "cboxLanguage"
        Me.cboxLanguage.Visible = False
        '
        'PredictorXLRibbon
        '
        Me.Name = "PredictorXLRibbon"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.Tab1)
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.PredictorXL.ResumeLayout(False)
        Me.PredictorXL.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Tab1 As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents PredictorXL As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnStartPredictorXL As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnRegistration As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnAbout As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnHelp As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents MenuTools As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents btnNewVersion As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnLanguage As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents cboxLanguage As Microsoft.Office.Tools.Ribbon.RibbonDropDown
End Class

<System.Diagnostics.DebuggerNonUserCode()>
<System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0")>
Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    <System.Diagnostics.DebuggerNonUserCode()>
    Friend ReadOnly Property PredictorXLRibbon() As PredictorXLRibbon
        Get
            Return Me.GetRibbon(Of PredictorXLRibbon)()
        End Get
    End Property

    Friend Sub New(ByVal factory As Microsoft.Office.Tools.Ribbon.RibbonFactory)
        MyBase.New(factory)
    End Sub
End Class
