' Stand-in for the maker's AboutLibrary: a plain about box (AboutForm) and the check for a new version
' (AutoUpdate), which asks the address it is given over HTTP; the machine's proxy setting applies.
Imports System.Drawing
Imports System.Net
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32

Namespace AboutLibrary

    ''' <summary>
    ''' Shows the add-in's title, version, copyright and description.
    ''' </summary>
    Public Class AboutForm
        Inherits Form

        Public Property AssemblyInfoProgect As AssemblyInfo

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(360, 150)
            Dim ok As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
            Controls.Add(ok)
            AcceptButton = ok
            CancelButton = ok
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            Text = "About " & AssemblyInfoProgect.Title
            Controls.Add(New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(10),
                         .Text = AssemblyInfoProgect.Title & vbCrLf & "Version " & AssemblyInfoProgect.Version.ToString() & vbCrLf &
                                 AssemblyInfoProgect.Copyright & vbCrLf & AssemblyInfoProgect.Description})
            MyBase.OnLoad(e)
        End Sub
    End Class

    ''' <summary>
    ''' Compares the latest version, read from URLHomeVersion, with the installed one, held in the registry
    ''' value KeyReestr under HKEYCU, and says which is newer.
    ''' </summary>
    Public Class AutoUpdate
        Public Property URLHomeVersion As String
        Public Property URLHomeDownload As String
        Public Property URLHomeNews As String
        Public Property NameProduct As String
        Public Property HKEYCU As String
        Public Property KeyReestr As String

        Public Sub RunAutoupdate(ByRef CheckAutomatically As Boolean, Shown As Boolean)
            Dim latest As Version
            Try
                Using client As New WebClient
                    latest = New Version(client.DownloadString(URLHomeVersion).Trim())
                End Using
            Catch ex As Exception
                If Shown Then MsgBox("The latest version of " & NameProduct & " could not be read: " & ex.Message, MsgBoxStyle.Exclamation, NameProduct)
                Exit Sub
            End Try
            Dim installed As New Version(CStr(If(Registry.GetValue(HKEYCU, KeyReestr, Nothing), "0.0")))
            If latest > installed Then
                MsgBox("Version " & latest.ToString() & " of " & NameProduct & " is newer than the installed " & installed.ToString() &
                       ". Download it from " & URLHomeDownload, MsgBoxStyle.Information, NameProduct)
            ElseIf Shown Then
                MsgBox("The installed version " & installed.ToString() & " of " & NameProduct & " is the latest.", MsgBoxStyle.Information, NameProduct)
            End If
        End Sub
    End Class

End Namespace
