Imports Microsoft.Office.Interop
''' <summary>
''' This class will be accessible throughout entire PredictorXL Add-in
''' </summary>
''' <remarks>1.0.4</remarks>
Public Class MyExcelProperties
    ''' <summary>
    ''' Single shared instance for the whole add-in; stays Nothing until something assigns it.
    ''' </summary>
    Private Shared _myExcel As Excel.Application


    Public Shared Property MyExcel() As Excel.Application
        Get
            Return _myExcel
        End Get
        Set(ByVal value As Excel.Application)
            _myExcel = value
        End Set
    End Property
End Class
