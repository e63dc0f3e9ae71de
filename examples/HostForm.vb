Imports System.Globalization
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Ribbon

''' <summary>
''' The host's window: the add-ins' ribbons as clickable controls above the active sheet's cells,
''' which can be edited and show what the add-ins write.
''' </summary>
Public Class HostForm
    Inherits Form

    Private Const SheetRows As Integer = 50, SheetColumns As Integer = 26
    Private ReadOnly mExcel As Excel.Application
    Private ReadOnly mRibbons As New List(Of RibbonBase)
    Private ReadOnly mRibbonBar As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden, .LayoutStyle = ToolStripLayoutStyle.Flow}
    Private ReadOnly mGrid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .RowHeadersWidth = 50}

    Public Sub New(ByVal excel As Excel.Application, ByVal addIns As IEnumerable(Of AddInBase))
        mExcel = excel
        Text = excel.ActiveWorkbook.FullName
        Size = New Size(900, 600)
        For column As Integer = 1 To SheetColumns
            mGrid.Columns.Add(ChrW(AscW("A"c) + column - 1), ChrW(AscW("A"c) + column - 1))
        Next
        mGrid.Rows.Add(SheetRows)
        For row As Integer = 0 To SheetRows - 1
            mGrid.Rows(row).HeaderCell.Value = CStr(row + 1)
        Next
        Controls.Add(mGrid)
        Controls.Add(mRibbonBar)
        For Each addIn As AddInBase In addIns
            mRibbons.AddRange(addIn.GetRibbons())
        Next
        AddHandler excel.ActiveWorkbook.ActiveSheet.Change, Sub(target) ShowCells()
        AddHandler mGrid.CellEndEdit, AddressOf Grid_CellEndEdit
        ShowCells()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Office raises a ribbon's Load when it first shows the ribbon.
        For Each ribbon As RibbonBase In mRibbons
            ribbon.RaiseLoad()
        Next
        ShowRibbons()
    End Sub

    ''' <summary>
    ''' Shows each group's visible buttons and menus, and its drop-downs; rebuilt after every click, as a
    ''' click may show or hide controls.
    ''' </summary>
    Private Sub ShowRibbons()
        mRibbonBar.Items.Clear()
        For Each ribbon As RibbonBase In mRibbons
            For Each tab As RibbonTab In ribbon.Tabs
                For Each group As RibbonGroup In tab.Groups
                    If mRibbonBar.Items.Count > 0 Then mRibbonBar.Items.Add(New ToolStripSeparator())
                    mRibbonBar.Items.Add(New ToolStripLabel(group.Label) With {.Font = New Font(mRibbonBar.Font, FontStyle.Bold)})
                    ' A drop-down is offered even while hidden: the ribbons hide their language list and the
                    ' button that shows it, and the host lets the choice be tried.
                    For Each item As RibbonComponent In group.Items.Where(Function(i) i.Visible OrElse TypeOf i Is RibbonDropDown)
                        mRibbonBar.Items.Add(ShowItem(item))
                    Next
                Next
            Next
        Next
    End Sub

    Private Function ShowItem(ByVal item As RibbonComponent) As ToolStripItem
        If TypeOf item Is RibbonButton Then
            Return New ToolStripButton(item.Label, Nothing, Sub() Perform(AddressOf DirectCast(item, RibbonButton).PerformClick))
        ElseIf TypeOf item Is RibbonMenu Then
            Dim menu As New ToolStripDropDownButton(item.Label)
            For Each button As RibbonButton In DirectCast(item, RibbonMenu).Items.OfType(Of RibbonButton)().Where(Function(b) b.Visible)
                menu.DropDownItems.Add(button.Label, Nothing, Sub() Perform(AddressOf button.PerformClick))
            Next
            Return menu
        End If
        Dim dropDown As RibbonDropDown = DirectCast(item, RibbonDropDown)
        Dim combo As New ToolStripComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .ToolTipText = item.Label}
        combo.Items.AddRange(dropDown.Items.Select(Function(i) i.Label).ToArray())
        combo.SelectedIndex = dropDown.SelectedItemIndex
        AddHandler combo.SelectedIndexChanged, Sub() Perform(Sub() dropDown.ChooseItem(combo.SelectedIndex))
        Return combo
    End Function

    Private Sub Perform(ByVal action As Action)
        action()
        BeginInvoke(New MethodInvoker(AddressOf ShowRibbons))
    End Sub

    Private Sub ShowCells()
        Dim values As Object(,) = mExcel.Range("A1").Resize(SheetRows, SheetColumns).Value
        For row As Integer = 0 To SheetRows - 1
            For column As Integer = 0 To SheetColumns - 1
                mGrid(column, row).Value = values(row + 1, column + 1)
            Next
        Next
    End Sub

    ''' <summary>
    ''' An edited cell goes into the sheet: a number as Double, other text as String.
    ''' </summary>
    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim text As String = CStr(mGrid(e.ColumnIndex, e.RowIndex).Value)
        Dim number As Double
        Dim cell As Excel.Range = mExcel.Range("A1").Cells(e.RowIndex + 1, e.ColumnIndex + 1)
        If Double.TryParse(text, NumberStyles.Float, CultureInfo.CurrentCulture, number) Then
            cell.Value = number
        Else
            cell.Value = text
        End If
    End Sub
End Class
