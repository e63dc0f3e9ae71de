Imports System.Globalization
Imports System.Resources

<Assembly: NeutralResourcesLanguage("en", UltimateResourceFallbackLocation.Satellite)>

''' <summary>
''' The interface strings: one table by number, read in the culture last set. The English table,
''' Strings.en.resx, stands for every culture that has no table of its own.
''' </summary>
Friend Module ml
    Private ReadOnly mStrings As New ResourceManager("PredictorXLLibrary.Strings", GetType(ml).Assembly)
    Private mCulture As CultureInfo

    Public Sub ml_SetCulture(ByVal culture As CultureInfo)
        mCulture = culture
    End Sub

    ''' <summary>
    ''' The text of the given id, or defaultText where the table has none.
    ''' </summary>
    Public Function ml_string(ByVal id As Integer, ByVal defaultText As String) As String
        Dim text As String = mStrings.GetString(CStr(id), mCulture)
        If String.IsNullOrEmpty(text) Then Return defaultText
        Return text
    End Function

    Public Function ml_GetString(ByVal id As Integer, ByVal defaultText As String) As String
        Return ml_string(id, defaultText)
    End Function

    Public Function GetStringLanguageElement(ByVal id As Integer, ByVal defaultText As String) As String
        Return ml_string(id, defaultText)
    End Function
End Module
