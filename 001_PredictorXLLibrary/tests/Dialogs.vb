Imports System.Reflection

''' <summary>
''' Answers the modal dialogs that an action opens, as a user would.
''' </summary>
Public Module Dialogs

    ''' <summary>
    ''' Runs the action. Each modal dialog it opens is recorded (title, message and control texts) and
    ''' answered with the next answer: a button's text, or for a file dialog the file's path; a dialog
    ''' left without an answer is closed.
    ''' </summary>
    Public Function Answering(ByVal action As Action, ByVal ParamArray answers As String()) As List(Of String)
        Dim seen As New List(Of String)
        Dim handled As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each dialog As Form In Application.OpenForms
                        If dialog.Modal AndAlso handled.Add(dialog) Then
                            seen.Add(Describe(dialog))
                            Answer(dialog, If(seen.Count <= answers.Length, answers(seen.Count - 1), Nothing))
                            Exit For
                        End If
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return seen
    End Function

    Private Function AllControls(ByVal parent As Control) As List(Of Control)
        Dim found As New List(Of Control)
        For Each child As Control In parent.Controls
            found.Add(child)
            found.AddRange(AllControls(child))
        Next
        Return found
    End Function

    Private Function Describe(ByVal dialog As Form) As String
        Dim texts As New List(Of String) From {dialog.Text}
        ' A message box draws its message: it is read from the box itself.
        Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If message IsNot Nothing Then texts.Add(CStr(message.GetValue(dialog)))
        texts.AddRange(AllControls(dialog).Select(Function(c) c.Text))
        Return String.Join(vbLf, texts)
    End Function

    Private Sub Answer(ByVal dialog As Form, ByVal answer As String)
        Dim controls As List(Of Control) = AllControls(dialog)
        Dim fileName As ComboBox = controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
        Dim buttons As String() = {answer}
        If fileName IsNot Nothing Then
            fileName.Text = answer
            buttons = {"Save", "Open"}
        End If
        Dim button As Button = controls.OfType(Of Button)().FirstOrDefault(Function(b) buttons.Contains(b.Text.Replace("&", "")))
        If answer Is Nothing OrElse button Is Nothing Then
            dialog.Close()
        Else
            button.PerformClick()
        End If
    End Sub
End Module
