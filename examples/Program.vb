Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools

''' <summary>
''' An example host: the part Excel and Office play for the add-ins, on a stand-in workbook.
''' Start it with a CSV file to open, or none for a blank sheet.
''' </summary>
Module Program

    <STAThread>
    Sub Main(ByVal args As String())
        ' Office starts add-ins in an application domain of their own, where no program is the entry
        ' assembly, so that My.Application.Info reads the add-in's own assembly; the host does the same.
        Dim addInDomain As AppDomain = AppDomain.CreateDomain("AddIns")
        addInDomain.SetData("args", args)
        addInDomain.DoCallBack(AddressOf RunAddIns)
    End Sub

    ''' <summary>
    ''' Opens the workbook, starts the add-ins, runs the host's window and stops the add-ins.
    ''' </summary>
    Private Sub RunAddIns()
        Dim args As String() = CType(AppDomain.CurrentDomain.GetData("args"), String())
        Application.EnableVisualStyles()
        Dim excel As New Excel.Application With {.Visible = True}
        If args.Length > 0 Then
            excel.Workbooks.Open(Path.GetFullPath(args(0)))
        Else
            excel.Workbooks.Add()
        End If
        ' The add-ins find their language folders from their assembly's CodeBase less "file:/", which on
        ' Linux leaves a path relative to the root folder; so the host works from there, once the CSV
        ' path above is absolute.
        Environment.CurrentDirectory = "/"
        ' Every installed add-in is loaded, as Office loads them.
        Dim addIns As AddInBase() = {New PredictorXL2010.ThisAddIn(), New NeuroXLPackage2010.ThisAddIn()}
        For Each addIn As AddInBase In addIns
            addIn.Start(excel)
        Next
        Application.Run(New HostForm(excel, addIns))
        For Each addIn As AddInBase In addIns
            addIn.Stop()
        Next
    End Sub
End Module
