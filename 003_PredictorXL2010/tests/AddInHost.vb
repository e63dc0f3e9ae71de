Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Ribbon

''' <summary>
''' Starts an add-in as the example host does.
''' </summary>
Public Module AddInHost

    ''' <summary>
    ''' The add-in's ribbon of type T: the add-in started in a blank workbook and the ribbon loaded.
    ''' </summary>
    Public Function LoadedRibbon(Of T As RibbonBase)(ByVal addIn As AddInBase, ByVal excel As Excel.Application) As T
        excel.Workbooks.Add()
        ' The ribbon finds its language folders relative to the root folder, as the host works from there.
        Environment.CurrentDirectory = "/"
        addIn.Start(excel)
        Dim ribbon As T = addIn.GetRibbons().OfType(Of T)().Single()
        ribbon.RaiseLoad()
        Return ribbon
    End Function
End Module
