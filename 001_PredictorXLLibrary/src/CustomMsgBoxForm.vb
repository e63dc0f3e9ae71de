' Message box form placed at a caller-supplied location when shown; its "do not show" checkbox is
' loaded from My.Settings on Shown and saved on FormClosing, and its control texts refresh on each
' LanguageChanged event, subscribed in the constructor and removed on Disposed.
Option Explicit On
Imports MlRuntime

Public Class CustomMsgBoxForm

    Private _formLocation As Point

    Public Sub New()
        InitializeComponent()
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Property FormLocationValue() As Point
        Get
            Return _formLocation
        End Get
        Set(ByVal value As Point)
            _formLocation = value
        End Set
    End Property


    Private Sub CustomMsgBoxForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.DoNotShowMessage = CheckBoxDoNotShow.Checked
    End Sub

    Private Sub CustomMsgBoxForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' FormLocationValue must be set before showing, since an unset Point leaves the form at
        ' (0,0).
        Me.Location = _formLocation
        CheckBoxDoNotShow.Checked = My.Settings.DoNotShowMessage
    End Sub

#Region "Form&Controls texts"

    Protected Overridable Sub ml_UpdateControls()
        btnCancel.Text = ml_GetString(4, "")
        btnNo.Text = ml_GetString(5, "")
        btnYes.Text = ml_GetString(6, "")
        CheckBoxDoNotShow.Text = ml_GetString(3, "")
        txtMessage.Text = ml_GetString(53, "")
    End Sub

    Private Sub CustomMsgBoxForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Detaching keeps the shared event from holding this disposed form and updating its
        ' controls.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
#End Region
End Class
