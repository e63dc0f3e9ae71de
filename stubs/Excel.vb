' Stand-in for Microsoft Excel's object model (Microsoft.Office.Interop.Excel). Excel is the host and is
' not rebuilt: this is a plain in-memory workbook with the members the add-ins and the example host call.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlReferenceStyle
        xlA1 = 1
        xlR1C1 = -4150
    End Enum

    Public Class Application
        Public Property Visible As Boolean
        Public Property ReferenceStyle As XlReferenceStyle = XlReferenceStyle.xlA1
        Public Property ActiveWorkbook As Workbook
        Public ReadOnly Property Workbooks As Workbooks

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        ''' <summary>
        ''' Reads A1 addresses, with or without $, with an optional sheet prefix, one cell or a block,
        ''' several areas joined by commas. An address it cannot read throws.
        ''' </summary>
        Public Function Range(address As String) As Range
            Dim sheet As Worksheet = Nothing
            Dim areas As New List(Of Area)
            For Each part As String In address.Split(","c)
                Dim cells As String = part.Trim()
                Dim partSheet As Worksheet = ActiveWorkbook.ActiveSheet
                Dim bang As Integer = cells.LastIndexOf("!"c)
                If bang >= 0 Then
                    partSheet = ActiveWorkbook.Sheet(cells.Substring(0, bang).Trim("'"c))
                    cells = cells.Substring(bang + 1)
                End If
                If sheet IsNot Nothing AndAlso sheet IsNot partSheet Then Throw New ArgumentException("Areas on different sheets: " & address)
                sheet = partSheet
                Dim ends As String() = cells.Split(":"c)
                If ends.Length > 2 Then Throw New ArgumentException("Not a range address: " & address)
                Dim first As Integer() = ParseCell(ends(0), address)
                Dim last As Integer() = ParseCell(ends(ends.Length - 1), address)
                areas.Add(New Area(Math.Min(first(0), last(0)), Math.Min(first(1), last(1)), Math.Max(first(0), last(0)), Math.Max(first(1), last(1))))
            Next
            Return New Range(sheet, areas)
        End Function

        Private Shared Function ParseCell(cell As String, address As String) As Integer()
            ' Only cell references pass here. Whole columns or rows such as A:A or 1:1 and defined
            ' names throw in this stub, while Excel accepts them.
            Dim m As Match = Regex.Match(cell.Trim(), "^\$?([A-Za-z]{1,3})\$?([0-9]{1,7})$")
            If Not m.Success Then Throw New ArgumentException("Not a range address: " & address)
            Dim column As Integer = 0
            For Each letter As Char In m.Groups(1).Value.ToUpperInvariant()
                column = column * 26 + (AscW(letter) - AscW("A"c) + 1)
            Next
            Dim row As Integer = Integer.Parse(m.Groups(2).Value, CultureInfo.InvariantCulture)
            If row < 1 OrElse row > 1048576 OrElse column > 16384 Then Throw New ArgumentException("Not a range address: " & address)
            Return {row, column}
        End Function

        ''' <summary>
        ''' Nothing when the ranges don't overlap or lie on different sheets.
        ''' </summary>
        Public Function Intersect(arg1 As Range, arg2 As Range) As Range
            ' Ranges on different sheets give Nothing in this stub, whereas Excel raises an error
            ' for them.
            If arg1.Sheet IsNot arg2.Sheet Then Return Nothing
            Dim areas As New List(Of Area)
            For Each a As Area In arg1.AreaList
                For Each b As Area In arg2.AreaList
                    Dim top As Integer = Math.Max(a.Top, b.Top), left As Integer = Math.Max(a.Left, b.Left)
                    Dim bottom As Integer = Math.Min(a.Bottom, b.Bottom), right As Integer = Math.Min(a.Right, b.Right)
                    If top <= bottom AndAlso left <= right Then areas.Add(New Area(top, left, bottom, right))
                Next
            Next
            If areas.Count = 0 Then Return Nothing
            Return New Range(arg1.Sheet, areas)
        End Function

        ''' <summary>
        ''' Converts R1C1 references such as R2C1:R10C3 to absolute A1 references; a sheet prefix is kept.
        ''' </summary>
        Public Function ConvertFormula(formula As Object, fromReferenceStyle As XlReferenceStyle, toReferenceStyle As XlReferenceStyle) As Object
            Dim text As String = CStr(formula)
            If fromReferenceStyle = toReferenceStyle Then Return text
            Dim bang As Integer = text.LastIndexOf("!"c)
            Dim cells As String = text.Substring(bang + 1)
            ' Only a bare reference with plain row and column numbers is accepted. A formula, a
            ' relative reference such as R[1]C, or a conversion from A1 to R1C1 throws here, while
            ' Excel converts all of these.
            If Not Regex.IsMatch(cells, "^R[0-9]+C[0-9]+(:R[0-9]+C[0-9]+)?$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Not an R1C1 reference: " & text)
            End If
            Return text.Substring(0, bang + 1) & Regex.Replace(cells, "R([0-9]+)C([0-9]+)",
                Function(m) "$" & Area.ColumnName(CInt(m.Groups(2).Value)) & "$" & m.Groups(1).Value, RegexOptions.IgnoreCase)
        End Function
    End Class

    Public Class Workbooks
        Private ReadOnly mApplication As Application

        Friend Sub New(application As Application)
            mApplication = application
        End Sub

        ''' <summary>
        ''' Opens a CSV file as a workbook of one sheet named after the file: numbers as Double,
        ''' other text as String.
        ''' </summary>
        Public Function Open(fileName As String) As Workbook
            Dim book As Workbook = Add(Path.GetFileNameWithoutExtension(fileName))
            book.FullName = Path.GetFullPath(fileName)
            Dim lines As String() = File.ReadAllLines(fileName)
            For row As Integer = 0 To lines.Length - 1
                Dim fields As String() = lines(row).Split(","c)
                For column As Integer = 0 To fields.Length - 1
                    Dim number As Double
                    Dim field As String = fields(column).Trim()
                    If Double.TryParse(field, NumberStyles.Float, CultureInfo.InvariantCulture, number) Then
                        book.ActiveSheet.SetCell(row + 1, column + 1, number)
                    Else
                        book.ActiveSheet.SetCell(row + 1, column + 1, field)
                    End If
                Next
            Next
            Return book
        End Function

        ''' <summary>
        ''' A blank workbook with one sheet, made the active one.
        ''' </summary>
        Public Function Add(Optional sheetName As String = "Sheet1") As Workbook
            ' Every new workbook is named Book1 here, where Excel counts on with Book2 and so on.
            ' The argument is a sheet name, whereas Excel's Workbooks.Add takes a template.
            Dim book As New Workbook With {.FullName = "Book1"}
            book.Worksheets.Add(New Worksheet With {.Name = sheetName})
            book.ActiveSheet = book.Worksheets(0)
            mApplication.ActiveWorkbook = book
            Return book
        End Function
    End Class

    Public Class Workbook
        Public Property FullName As String
        Public Property ActiveSheet As Worksheet
        Public ReadOnly Property Worksheets As New List(Of Worksheet)

        Friend Function Sheet(name As String) As Worksheet
            For Each s As Worksheet In Worksheets
                If String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase) Then Return s
            Next
            Throw New ArgumentException("No sheet named " & name)
        End Function
    End Class

    Public Class Worksheet
        Public Property Name As String
        Private ReadOnly mCells As New Dictionary(Of (Integer, Integer), Object)

        ''' <summary>
        ''' Raised after values are written into the sheet.
        ''' </summary>
        Public Event Change(Target As Range)

        Friend Function GetCell(row As Integer, column As Integer) As Object
            Dim value As Object = Nothing
            mCells.TryGetValue((row, column), value)
            Return value
        End Function

        Friend Sub SetCell(row As Integer, column As Integer, value As Object)
            If value Is Nothing OrElse TypeOf value Is String AndAlso CStr(value) = "" Then
                mCells.Remove((row, column))
            Else
                mCells((row, column)) = value
            End If
        End Sub

        ''' <summary>
        ''' Change is raised only by Range.Value's setter in this stub; cell edits made any other
        ''' way raise nothing.
        ''' </summary>
        Friend Sub RaiseChange(target As Range)
            RaiseEvent Change(target)
        End Sub
    End Class

    ''' <summary>
    ''' What Rows, Columns and Areas give: only their Count is called.
    ''' </summary>
    Public Class RangeCount
        Public ReadOnly Property Count As Integer

        Friend Sub New(count As Integer)
            Me.Count = count
        End Sub
    End Class

    Friend Class Area
        Public ReadOnly Top, Left, Bottom, Right As Integer

        Public Sub New(top As Integer, left As Integer, bottom As Integer, right As Integer)
            Me.Top = top : Me.Left = left : Me.Bottom = bottom : Me.Right = right
        End Sub

        Public Shared Function ColumnName(column As Integer) As String
            Dim name As String = ""
            While column > 0
                name = ChrW(AscW("A"c) + (column - 1) Mod 26) & name
                column = (column - 1) \ 26
            End While
            Return name
        End Function
    End Class

    ''' <summary>
    ''' Cells of one sheet. Row, Column, Rows, Columns, Cells, Resize and Value work on the first area.
    ''' Where Visual Basic asks a one-cell range for a value, it gives its Value.
    ''' </summary>
    Public Class Range
        Implements IConvertible

        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly AreaList As List(Of Area)

        Friend Sub New(sheet As Worksheet, areas As List(Of Area))
            Me.Sheet = sheet
            AreaList = areas
        End Sub

        Private ReadOnly Property First As Area
            Get
                Return AreaList(0)
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return First.Top
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return First.Left
            End Get
        End Property

        Public ReadOnly Property Rows As RangeCount
            Get
                Return New RangeCount(First.Bottom - First.Top + 1)
            End Get
        End Property

        Public ReadOnly Property Columns As RangeCount
            Get
                Return New RangeCount(First.Right - First.Left + 1)
            End Get
        End Property

        Public ReadOnly Property Areas As RangeCount
            Get
                Return New RangeCount(AreaList.Count)
            End Get
        End Property

        ''' <summary>
        ''' One cell relative to the top-left: 1 is the first row or column, 0 or less goes up or left.
        ''' </summary>
        Public Function Cells(row As Integer, column As Integer) As Range
            Return Resize(row, column, 1, 1)
        End Function

        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Range
            Get
                Return Cells(row, column)
            End Get
        End Property

        Public Function Resize(rows As Integer, columns As Integer) As Range
            Return Resize(1, 1, rows, columns)
        End Function

        Private Function Resize(row As Integer, column As Integer, rows As Integer, columns As Integer) As Range
            Dim top As Integer = First.Top + row - 1, left As Integer = First.Left + column - 1
            If top < 1 OrElse left < 1 OrElse rows < 1 OrElse columns < 1 Then Throw New ArgumentException("The range lies outside the sheet.")
            Return New Range(Sheet, New List(Of Area) From {New Area(top, left, top + rows - 1, left + columns - 1)})
        End Function

        ''' <summary>
        ''' Only the two absolute flags are taken. Excel's Address also accepts ReferenceStyle,
        ''' External and RelativeTo.
        ''' </summary>
        Public Function Address(Optional RowAbsolute As Boolean = True, Optional ColumnAbsolute As Boolean = True) As String
            Dim parts As New List(Of String)
            For Each a As Area In AreaList
                Dim topLeft As String = CellName(a.Top, a.Left, RowAbsolute, ColumnAbsolute)
                If a.Top = a.Bottom AndAlso a.Left = a.Right Then
                    parts.Add(topLeft)
                Else
                    parts.Add(topLeft & ":" & CellName(a.Bottom, a.Right, RowAbsolute, ColumnAbsolute))
                End If
            Next
            Return String.Join(",", parts)
        End Function

        Private Shared Function CellName(row As Integer, column As Integer, rowAbsolute As Boolean, columnAbsolute As Boolean) As String
            Return If(columnAbsolute, "$", "") & Area.ColumnName(column) & If(rowAbsolute, "$", "") & row
        End Function

        ''' <summary>
        ''' A 1-based Object(,) for a block, the value for one cell, Nothing for an empty cell. Writing
        ''' takes one value for every cell, or a 2-D array (0- or 1-based) by position.
        ''' </summary>
        Public Property Value As Object
            Get
                Dim rows As Integer = First.Bottom - First.Top + 1, columns As Integer = First.Right - First.Left + 1
                If rows = 1 AndAlso columns = 1 Then Return Sheet.GetCell(First.Top, First.Left)
                Dim values As Array = Array.CreateInstance(GetType(Object), {rows, columns}, {1, 1})
                For r As Integer = 1 To rows
                    For c As Integer = 1 To columns
                        values.SetValue(Sheet.GetCell(First.Top + r - 1, First.Left + c - 1), r, c)
                    Next
                Next
                Return values
            End Get
            Set(value As Object)
                Dim values As Array = TryCast(value, Array)
                For Each a As Area In AreaList
                    For r As Integer = 0 To a.Bottom - a.Top
                        For c As Integer = 0 To a.Right - a.Left
                            ' An array smaller than the area leaves the cells beyond it unchanged
                            ' here, where Excel fills them with #N/A. A one-dimensional array
                            ' throws at GetUpperBound(1), while Excel writes it across a row.
                            If values Is Nothing Then
                                Sheet.SetCell(a.Top + r, a.Left + c, value)
                            ElseIf r <= values.GetUpperBound(0) - values.GetLowerBound(0) AndAlso c <= values.GetUpperBound(1) - values.GetLowerBound(1) Then
                                Sheet.SetCell(a.Top + r, a.Left + c, values.GetValue(values.GetLowerBound(0) + r, values.GetLowerBound(1) + c))
                            End If
                        Next
                    Next
                Next
                Sheet.RaiseChange(Me)
            End Set
        End Property

#Region "The one-cell value, as Excel's default property gives it"
        Private ReadOnly Property Convertible As IConvertible
            Get
                Return If(TryCast(Value, IConvertible), "")
            End Get
        End Property

        Public Function GetTypeCode() As TypeCode Implements IConvertible.GetTypeCode
            Return If(TypeOf Value Is IConvertible, Convertible.GetTypeCode(), TypeCode.Empty)
        End Function

        Public Function ToBoolean(provider As IFormatProvider) As Boolean Implements IConvertible.ToBoolean
            Return Convertible.ToBoolean(provider)
        End Function

        Public Function ToChar(provider As IFormatProvider) As Char Implements IConvertible.ToChar
            Return Convertible.ToChar(provider)
        End Function

        Public Function ToSByte(provider As IFormatProvider) As SByte Implements IConvertible.ToSByte
            Return Convertible.ToSByte(provider)
        End Function

        Public Function ToByte(provider As IFormatProvider) As Byte Implements IConvertible.ToByte
            Return Convertible.ToByte(provider)
        End Function

        Public Function ToInt16(provider As IFormatProvider) As Short Implements IConvertible.ToInt16
            Return Convertible.ToInt16(provider)
        End Function

        Public Function ToUInt16(provider As IFormatProvider) As UShort Implements IConvertible.ToUInt16
            Return Convertible.ToUInt16(provider)
        End Function

        Public Function ToInt32(provider As IFormatProvider) As Integer Implements IConvertible.ToInt32
            Return Convertible.ToInt32(provider)
        End Function

        Public Function ToUInt32(provider As IFormatProvider) As UInteger Implements IConvertible.ToUInt32
            Return Convertible.ToUInt32(provider)
        End Function

        Public Function ToInt64(provider As IFormatProvider) As Long Implements IConvertible.ToInt64
            Return Convertible.ToInt64(provider)
        End Function

        Public Function ToUInt64(provider As IFormatProvider) As ULong Implements IConvertible.ToUInt64
            Return Convertible.ToUInt64(provider)
        End Function

        Public Function ToSingle(provider As IFormatProvider) As Single Implements IConvertible.ToSingle
            Return Convertible.ToSingle(provider)
        End Function

        Public Function ToDouble(provider As IFormatProvider) As Double Implements IConvertible.ToDouble
            Return Convertible.ToDouble(provider)
        End Function

        Public Function ToDecimal(provider As IFormatProvider) As Decimal Implements IConvertible.ToDecimal
            Return Convertible.ToDecimal(provider)
        End Function

        Public Function ToDateTime(provider As IFormatProvider) As Date Implements IConvertible.ToDateTime
            Return Convertible.ToDateTime(provider)
        End Function

        Public Overloads Function ToString(provider As IFormatProvider) As String Implements IConvertible.ToString
            Return Convertible.ToString(provider)
        End Function

        Public Function ToType(conversionType As Type, provider As IFormatProvider) As Object Implements IConvertible.ToType
            Return Convertible.ToType(conversionType, provider)
        End Function
#End Region
    End Class

End Namespace
