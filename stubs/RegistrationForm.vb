' Stand-in for the maker's registration forms (RegistrationForm.RegistrationForm and RegistrationInfoForm):
' plain forms. Every key is refused, as the licence stand-in refuses it.
Imports System.Drawing
Imports System.Windows.Forms

Namespace RegistrationForm

    ''' <summary>
    ''' What both registration forms are given.
    ''' </summary>
    Public Class RegistrationFormBase
        Inherits Form

        Public Property GroupNameProduct As String
        Public Property GroupProduct As Long
        Public Property TextErrorField As String
        Public Property TextRegistrationError As String
        Public Property TextRegistrationSuccessfull As String
        Public Property TextTitleProject As String

        Protected Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(360, 150)
        End Sub

        Protected Function AddLine(top As Integer, text As String, control As Control) As Control
            Controls.Add(New Label With {.Text = text, .Location = New Point(10, top + 3), .AutoSize = True})
            control.SetBounds(100, top, 250, 22)
            Controls.Add(control)
            Return control
        End Function

        Protected Overrides Sub OnLoad(e As EventArgs)
            Text = TextTitleProject
            MyBase.OnLoad(e)
        End Sub
    End Class

    ''' <summary>
    ''' Asks for name, e-mail and key.
    ''' </summary>
    Public Class RegistrationForm
        Inherits RegistrationFormBase

        Private ReadOnly mFields As New List(Of Control)

        Public Sub New()
            mFields.Add(AddLine(10, "Name", New TextBox))
            mFields.Add(AddLine(40, "E-mail", New TextBox))
            mFields.Add(AddLine(70, "Key", New TextBox))
            Dim register As New Button With {.Text = "Register", .Location = New Point(190, 110)}
            Dim cancel As New Button With {.Text = "Cancel", .Location = New Point(275, 110), .DialogResult = DialogResult.Cancel}
            AddHandler register.Click, AddressOf Register_Click
            Controls.AddRange({register, cancel})
            AcceptButton = register
            CancelButton = cancel
        End Sub

        Private Sub Register_Click(sender As Object, e As EventArgs)
            For Each field As Control In mFields
                If field.Text.Trim() = "" Then
                    MsgBox(TextErrorField, MsgBoxStyle.Critical, TextTitleProject)
                    Exit Sub
                End If
            Next
            ' The licence stand-in refuses every key.
            MsgBox(TextRegistrationError, MsgBoxStyle.Critical, TextTitleProject)
        End Sub
    End Class

    ''' <summary>
    ''' Shows whom the product is registered to.
    ''' </summary>
    Public Class RegistrationInfoForm
        Inherits RegistrationFormBase

        Public Property TextRegisteredTo As String
        Public Property TextEmail As String
        Public Property TextIncludedModules As String

        Protected Overrides Sub OnLoad(e As EventArgs)
            Controls.Add(New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(10),
                         .Text = TextRegisteredTo & vbCrLf & TextEmail & vbCrLf & TextIncludedModules})
            MyBase.OnLoad(e)
        End Sub
    End Class

End Namespace
