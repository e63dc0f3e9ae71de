''' <summary>
''' Positions itself, when shown, at the location stored in PredictorXLManager.
''' </summary>
Public Class ParametersNetworkForm

    Private Sub ParametersNetworkForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Location = PredictorXLManager.LocationParameterNetworkForm
    End Sub

End Class
