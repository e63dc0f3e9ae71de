Partial Class NeuroXLPackageRibbon
    Inherits Microsoft.Office.Tools.Ribbon.OfficeRibbon

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Tab1 As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents groupNeuroXLPackage As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnClustirizer As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnPredictor As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnRegistration As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnAbout As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents cboxLanguage As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents predictorXlMenu As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents btnPredicotrHelp As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents MenuTools As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents ClusterizerXlMenu As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents btnClusterizerHelp As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnLanguage As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnNewVersion As Microsoft.Office.Tools.Ribbon.RibbonButton

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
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

    'Component Designer requires the InitializeComponent method.
    'This method can be modified using the Component Designer.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim RibbonDropDownItemImpl11 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = New Microsoft.Office.Tools.Ribbon.RibbonDropDownItem
        Dim RibbonDropDownItemImpl12 As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = New Microsoft.Office.Tools.Ribbon.RibbonDropDownItem
        Me.Tab1 = New Microsoft.Office.Tools.Ribbon.RibbonTab
        Me.groupNeuroXLPackage = New Microsoft.Office.Tools.Ribbon.RibbonGroup
        Me.predictorXlMenu = New Microsoft.Office.Tools.Ribbon.RibbonMenu
        Me.btnPredictor = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.btnPredicotrHelp = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.ClusterizerXlMenu = New Microsoft.Office.Tools.Ribbon.RibbonMenu
        Me.btnClustirizer = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.btnClusterizerHelp = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.cboxLanguage = New Microsoft.Office.Tools.Ribbon.RibbonDropDown
        Me.MenuTools = New Microsoft.Office.Tools.Ribbon.RibbonMenu
        Me.btnRegistration = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.btnLanguage = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.btnNewVersion = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.btnAbout = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.Tab1.SuspendLayout()
        Me.groupNeuroXLPackage.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab1
        '
        Me.Tab1.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.Tab1.Groups.Add(Me.groupNeuroXLPackage)
        Me.Tab1.Label = "TabAddIns"
        Me.Tab1.Name = "Tab1"
        '
        'groupNeuroXLPackage
        '
        Me.groupNeuroXLPackage.Items.Add(Me.predictorXlMenu)
        Me.groupNeuroXLPackage.Items.Add(Me.ClusterizerXlMenu)
        Me.groupNeuroXLPackage.Items.Add(Me.cboxLanguage)
        Me.groupNeuroXLPackage.Items.Add(Me.MenuTools)
        Me.groupNeuroXLPackage.Label = "NeuroXL Package"
        Me.groupNeuroXLPackage.Name = "groupNeuroXLPackage"
        '
        'predictorXlMenu
        '
        Me.predictorXlMenu.Items.Add(Me.btnPredictor)
        Me.predictorXlMenu.Items.Add(Me.btnPredicotrHelp)
        Me.predictorXlMenu.Label = "NeuroXL Predictor"
        Me.predictorXlMenu.Name = "predictorXlMenu"
        '
        'btnPredictor
        '
        Me.btnPredictor.Label = "Run PredictorXL"
        Me.btnPredictor.Name = "btnPredictor"
        Me.btnPredictor.ShowImage = True
        '
        'btnPredicotrHelp
        '
        Me.btnPredicotrHelp.Image = My.Resources.Resources.Help
        Me.btnPredicotrHelp.Label = "Help"
        Me.btnPredicotrHelp.Name = "btnPredicotrHelp"
        Me.btnPredicotrHelp.ShowImage = True
        '
        'ClusterizerXlMenu
        '
        Me.ClusterizerXlMenu.Items.Add(Me.btnClustirizer)
        Me.ClusterizerXlMenu.Items.Add(Me.btnClusterizerHelp)
        Me.ClusterizerXlMenu.Label = "NeuroXL Clusterizer"
        Me.ClusterizerXlMenu.Name = "ClusterizerXlMenu"
        '
        'btnClustirizer
        '
        Me.btnClustirizer.Label = "Run ClusterizerXL"
        Me.btnClustirizer.Name = "btnClustirizer"
        Me.btnClustirizer.ShowImage = True
        '
        'btnClusterizerHelp
        '
        Me.btnClusterizerHelp.Image = My.Resources.Resources.Help
        Me.btnClusterizerHelp.Label = "Help"
        Me.btnClusterizerHelp.Name = "btnClusterizerHelp"
        Me.btnClusterizerHelp.ShowImage = True
        '
        'cboxLanguage
        '
        RibbonDropDownItemImpl11.Label = "Item0"
        RibbonDropDownItemImpl12.Label = "Item1"
        Me.cboxLanguage.Items.Add(RibbonDropDownItemImpl11)
        Me.cboxLanguage.Items.Add(RibbonDropDownItemImpl12)
        Me.cboxLanguage.Label = "Language"
        Me.cboxLanguage.Name = "cboxLanguage"
        Me.cboxLanguage.Visible = False
        '
        'MenuTools
        '
        Me.MenuTools.Dynamic = True
        Me.MenuTools.Items.Add(Me.btnRegistration)
        Me.MenuTools.Items.Add(Me.btnLanguage)
        Me.MenuTools.Items.Add(Me.btnNewVersion)
        Me.MenuTools.Items.Add(Me.btnAbout)
        Me.MenuTools.Label = "Tools"
        Me.MenuTools.Name = "MenuTools"
        '
        'btnRegistration
        '
        Me.btnRegistration.Image = My.Resources.Resources.Reg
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
        Me.btnNewVersion.Image = My.Resources.Resources.NewVersion
        Me.btnNewVersion.Label = "Check for new version"
        Me.btnNewVersion.Name = "btnNewVersion"
        Me.btnNewVersion.ShowImage = True
        '
        'btnAbout
        '
        Me.btnAbout.Image = My.Resources.Resources.Help
        Me.btnAbout.Label = "About"
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.ShowImage = True
        '
        'NeuroXLPackageRibbon
        '
        Me.Name = "NeuroXLPackageRibbon"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.Tab1)
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.groupNeuroXLPackage.ResumeLayout(False)
        Me.groupNeuroXLPackage.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
