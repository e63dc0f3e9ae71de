''' <summary>
''' Sets the culture first, then broadcasts so subscribed forms refresh their texts.
''' </summary>
Public Class LanguageManager
    Public Shared Sub ChangeInterfaceLangugae(ByVal language As Globalization.CultureInfo)
        ml_SetCulture(language)
        MlRuntime.MlRuntime.BroadcastLanguageChanged()
    End Sub
End Class
