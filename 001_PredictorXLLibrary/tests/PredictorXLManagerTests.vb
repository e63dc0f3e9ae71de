Imports Microsoft.Office.Interop
Imports PredictorXLLibrary

Public Class PredictorXLManagerTests

    <Fact>
    Public Sub CheckRangeAddressTakesOnlyAddressesTheSheetReads()
        NewSheet()
        ' An empty string and A0 are refused, and Other!A1 names a sheet the new workbook lacks.
        Assert.False(PredictorXLManager.CheckRangeAddress(""))
        Assert.False(PredictorXLManager.CheckRangeAddress("A0"))
        Assert.False(PredictorXLManager.CheckRangeAddress("Other!A1"))
        ' A quoted sheet name and $ markers are accepted.
        Assert.True(PredictorXLManager.CheckRangeAddress("'Sheet1'!$A$1:B5"))
    End Sub

    <Fact>
    Public Sub CheckNumericDataNamesTheFirstCellThatIsNoNumber()
        NewSheet({1.0, 2.0, 3.0}, {4.0, "x", 6.0}, {7.0, 8.0, 9.0})
        ' B2 holds "x", so the check fails and records B2 as the first cell that is not a number.
        Assert.False(PredictorXLManager.CheckNumericData("A2:C3"))
        Assert.Equal("B2", PredictorXLManager.ErrorNotNumerickAddress)
        Assert.True(PredictorXLManager.CheckNumericData("A1:C1"))
        ' A passing check resets the recorded address to Nothing.
        Assert.Null(PredictorXLManager.ErrorNotNumerickAddress)
    End Sub

    <Fact>
    Public Sub IntersectAndAlignmentCompareTwoRanges()
        NewSheet()
        ' A1:B5 and B3:C9 share B3:B5, and CheckFieldsIntersect returns False when ranges overlap.
        Assert.False(PredictorXLManager.CheckFieldsIntersect("A1:B5", "B3:C9"))
        Assert.True(PredictorXLManager.CheckFieldsIntersect("A1:A5", "C1:C5"))
        ' Only the row counts are compared: five against five passes whatever the start row, while
        ' C1:C6's six rows fail.
        Assert.True(PredictorXLManager.CheckFieldsAlignment("A1:B5", "C3:C7"))
        Assert.False(PredictorXLManager.CheckFieldsAlignment("A1:B5", "C1:C6"))
    End Sub

    <Fact>
    Public Sub AlignRangeLeavesRangesOfSeveralAreas()
        NewSheet()
        Dim inputs As String = "A1:A5,C1:C5"
        Dim outputs As String = "D1:D3"
        ' A two-area input makes AlignRange return 1 and leaves the ByRef outputs unchanged.
        Assert.Equal(1, PredictorXLManager.AlignRange(inputs, outputs))
        Assert.Equal("D1:D3", outputs)
    End Sub

    <Fact>
    Public Sub R1C1ReferencesConvertOnlyInR1C1StyleAndKeepTheirSheet()
        Dim sheet As Excel.Application = NewSheet()
        ' In A1 style the R1C1 text comes back unchanged.
        Assert.Equal("R2C1:R10C3", PredictorXLManager.ConvertR1C1toA1(sheet, "R2C1:R10C3"))
        sheet.ReferenceStyle = Excel.XlReferenceStyle.xlR1C1
        ' In R1C1 style the reference becomes absolute A1 and loses its sheet name.
        Assert.Equal("$A$2:$C$10", PredictorXLManager.ConvertR1C1toA1(sheet, "Sheet1!R2C1:R10C3"))
        sheet.ActiveWorkbook.Worksheets.Add(New Excel.Worksheet With {.Name = "Sheet2"})
        Dim sheetName As String = Nothing, firstCell As String = Nothing, lastCell As String = Nothing
        ' SplitRangeReference hands back the sheet and both corner cells through its ByRef
        ' arguments.
        PredictorXLManager.SplitRangeReference(sheet, "Sheet2!R2C1:R10C3", sheetName, firstCell, lastCell)
        Assert.Equal({"Sheet2", "A2", "C10"}, {sheetName, firstCell, lastCell})
    End Sub

    <Fact>
    Public Sub Range2ArraySingleReadsTheRangesOwnCells()
        Dim sheet As Excel.Application = NewSheet({0.0, 0.0, 0.0}, {0.0, 1.0, 2.0}, {0.0, 3.0, "x"})
        Dim values As Single(,) = PredictorXLManager.Range2ArraySingle(sheet.Range("B2:C2"))
        ' The 1 by 2 result holds B2 and C2 themselves, not cells counted from A1.
        Assert.Equal(New Single(,) {{1, 2}}, values)
        ' B2:C3 includes "x", so the read returns Nothing and fills the error description.
        Assert.Null(PredictorXLManager.Range2ArraySingle(sheet.Range("B2:C3")))
        Assert.NotNull(PredictorXLManager.ErrorDescriptorRange2ArraySingle)
    End Sub
End Class
