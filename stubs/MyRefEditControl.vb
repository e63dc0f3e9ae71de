' Stand-in for the maker's MyRefEditControl: a user control around a text box in which a range address is typed.
Imports System.Windows.Forms

Namespace MyRefEditControl

    Public Class MyRefEditControl
        Inherits UserControl

        Private ReadOnly mTextBox As New TextBox With {.Dock = DockStyle.Fill}

        Public Property ExcelConnection As Microsoft.Office.Interop.Excel.Application
        Public Property RangeWithSheetName As Boolean
        Public Property RefEditParentForm As Form

        Public Event MyRefEditGotFocus(RefEditTextBox As TextBox)
        Public Event MyRefEditTextChanged(RefEditTextBox As TextBox)

        Public Sub New()
            Height = mTextBox.Height
            Controls.Add(mTextBox)
            AddHandler mTextBox.GotFocus, Sub() RaiseEvent MyRefEditGotFocus(mTextBox)
            AddHandler mTextBox.TextChanged, Sub() RaiseEvent MyRefEditTextChanged(mTextBox)
        End Sub

        Public Property RefEditValue As String
            Get
                Return mTextBox.Text
            End Get
            Set(value As String)
                mTextBox.Text = value
            End Set
        End Property
    End Class

End Namespace
