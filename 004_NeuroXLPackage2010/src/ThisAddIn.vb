''' <summary>
''' The add-in that Office creates and starts.
''' </summary>
Public Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    Private Sub ThisAddIn_Startup() Handles Me.Startup
        ' Every range check reads the host's Excel through MyExcel, and nothing else sets it.
        MyExcelProperties.MyExcel = Application
    End Sub

    Protected Overrides Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase()
        Return {New NeuroXLPackageRibbon()}
    End Function
End Class
