' Stand-in for the MlRuntime library: the shared notice that the interface language has changed.
Namespace MlRuntime

    Public Class MlRuntime
        Public Shared Event LanguageChanged()

        Public Shared Sub BroadcastLanguageChanged()
            RaiseEvent LanguageChanged()
        End Sub
    End Class

End Namespace
