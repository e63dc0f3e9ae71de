' Starts the add-in's predictor window after loading localized message texts into shared fields
' and checking the licence through cReg, and opens the registration or registration-info dialog
' when needed. The validation helpers resolve address strings through MyExcelProperties.MyExcel.
' They report either through their Boolean result or through shared fields such as
' ErrorNotNumerickAddress and ErrorDescriptorRange2ArraySingle, which callers read after the call.
' CheckLicence shows texts that LoadAllConstantLanguage must already have filled, as RunManager
' does first. The range helpers convert R1C1 references to A1, split a reference into sheet and
' corner cells, and rewrite address strings so that input and output ranges cover matching rows.
Imports EncryptData
Imports MlRuntime
Imports NeuralNetworkNET.Common
Imports RegistrationForm
Imports System.Globalization
Imports Excel = Microsoft.Office.Interop.Excel

Public Class PredictorXLManager
    ''' <summary>
    ''' Shared by every instance, so the culture constructor and the GlobalLanguage setter both
    ''' change the language for all of them.
    ''' </summary>
    Private Shared mGlobalLanguage As CultureInfo
    ''' <summary>
    ''' Passed to cReg and the registration forms, and used to build the update addresses and the
    ''' registry key in RunAutoupdate.
    ''' </summary>
    Private mGroupNameProduct As String
    ''' <summary>
    ''' Copied onto cReg and both registration forms in RunRegistration; CheckLicence does not set
    ''' it on its cReg.
    ''' </summary>
    Private mGroupProduct As Long
    Public Shared ClusterNeuroClusterizer As Long
    Public Shared ClusterCellInputs As String
    Public Shared ClusterCellOutputs As String
    Public Const MaxDouble As Double = 1.79769313486232E+307
    Public Const MinDouble As Double = -1.79769313486232E+307
    Public Const FindSymbolsEnd As String = "*********"
    Public Const TitleProject As String = "NeuroXL Predictor"
    Private Shared mErrorDescriptorRange2ArraySingle As String
    Private Shared mLocationParameterNetwork As System.Drawing.Point
    ''' <summary>
    ''' Created once when the type initializes and shared through CPredictor, so assigning the
    ''' property replaces the predictor for every caller.
    ''' </summary>
    Private Shared s_CPredictor As Predictor = New Predictor
    ''' <summary>
    ''' CheckNumericData resets this to Nothing on each call and then sets it to the first
    ''' non-numeric cell's relative A1 address. For a single-cell range it holds the whole input
    ''' string.
    ''' </summary>
    Public Shared ErrorNotNumerickAddress As String = Nothing
    Public Shared TextErrorField As String = Nothing
    Public Shared TextRegistrationsuccessfull As String = Nothing
    Public Shared TextRegistrationError As String = Nothing
    Public Shared TextRegisteredTo As String = Nothing
    Public Shared TextRegisteredEMail As String = Nothing
    Private Shared mTextRegisteredIncludedModule As String = Nothing
    Public Shared TextErrorAddres As String = Nothing
    Public Shared TextEmptyAddres As String = Nothing
    Public Shared TextIntersectRange As String = Nothing
    Public Shared TextErrorDataValue As String = Nothing
    Public Shared TextTrialExpired As String = Nothing
    Public Shared TextTrialPeriod As String = Nothing
    Public Shared TextErrorAlignment As String = Nothing
    Public Shared TextErrorInputTraningInputPredictAlignment As String = Nothing
    Private Shared mParameterNetwork As String = Nothing


    Public Sub New()

    End Sub
    ''' <summary>
    ''' Taken ByRef, but only the reference is stored, in the shared field.
    ''' </summary>
    Public Sub New(ByRef globalLanguage As CultureInfo)
        mGlobalLanguage = globalLanguage
    End Sub
    Public Shared Property GlobalLanguage() As CultureInfo
        Get
            GlobalLanguage = mGlobalLanguage
        End Get
        Set(ByVal Value As CultureInfo)
            mGlobalLanguage = Value
        End Set
    End Property
    Public Property GroupNameProduct As String
        Get
            GroupNameProduct = mGroupNameProduct
        End Get
        Set(ByVal Value As String)
            mGroupNameProduct = Value
        End Set
    End Property
    Public Property GroupProduct As Long
        Get
            GroupProduct = mGroupProduct
        End Get
        Set(ByVal Value As Long)
            mGroupProduct = Value
        End Set
    End Property
    Public Shared Property CPredictor As Predictor
        Get
            CPredictor = s_CPredictor
        End Get
        Set(ByVal Value As Predictor)
            s_CPredictor = Value
        End Set

    End Property
    Public Shared Property ErrorDescriptorRange2ArraySingle() As String
        Get
            ErrorDescriptorRange2ArraySingle = mErrorDescriptorRange2ArraySingle
        End Get
        Set(ByVal Value As String)

            mErrorDescriptorRange2ArraySingle = Value
        End Set
    End Property
    Public Shared Property ParameterNetwork() As String
        Get
            ParameterNetwork = mParameterNetwork
        End Get
        Set(ByVal Value As String)
            mParameterNetwork = Value
        End Set
    End Property
    ''' <summary>
    ''' A shared Point, so the position persists across form instances; it is (0,0) until something
    ''' sets it.
    ''' </summary>
    Public Shared Property LocationParameterNetworkForm As System.Drawing.Point
        Get
            LocationParameterNetworkForm = mLocationParameterNetwork
        End Get
        Set(ByVal Value As System.Drawing.Point)
            mLocationParameterNetwork = Value
        End Set
    End Property
#Region "Manager"
    ''' <summary>
    ''' The texts must be loaded first because CheckLicence shows them. When the licence check sends
    ''' the user to registration, the predictor window is not opened.
    ''' </summary>
    Public Sub RunManager()


        LoadAllConstantLanguage()
        If Not CheckLicence() Then Exit Sub

        Dim Predictor As New PredictorForm
        Predictor.Show()

    End Sub
    ''' <summary>
    ''' The licence check before a window opens, once the message texts are loaded. False when an
    ''' expired trial went to registration instead.
    ''' </summary>
    Public Function CheckLicence() As Boolean
        Dim r As cReg = New cReg(GroupNameProduct)
        ' An expired trial opens registration instead of the window.
        If r.IsTrial Then
            ' Zero remaining days counts as expired, not as a last trial day.
            If r.RestDays <= 0 Then
                MsgBox(TextTrialExpired, MsgBoxStyle.Information, String.Empty)
                RunRegistration()
                Return False
            Else
                ' The day count is appended straight after the text, so a text ending in "(days):"
                ' with 5 days left shows "(days):5".
                MsgBox(TextTrialPeriod & r.RestDays, MsgBoxStyle.Information, String.Empty)
            End If
        ElseIf r.AllowedOptions <> &H900 And r.AllowedOptions <> &H990 Then ' Не нейросети
            If r.RestDays <= 0 Then
                MsgBox(TextTrialExpired, MsgBoxStyle.Information, String.Empty)
                RunRegistration()
                Return False
            Else
                MsgBox(TextTrialPeriod & r.RestDays, MsgBoxStyle.Information, String.Empty)
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Reads the auto-check setting, hands it to the updater, then writes it back and saves it. Any
    ''' exception, including one from saving, is swallowed, so the caller never sees a failure.
    ''' </summary>
    Public Sub RunAutoupdate(Optional ByRef Shown As Boolean = False)
        Try
            Dim CheckAutomatically As Boolean = My.Settings.CheckBoxAutomatically
            Dim UpdateObject As New AboutLibrary.AutoUpdate()
            With UpdateObject
                .URLHomeVersion = "http://www.vendor.example/Home/LastvestionNeuralNetwork/PredictorXL/" _
                                  & GroupNameProduct & "/Verstion.aspx"
                .URLHomeDownload = "http://www.vendor.example/Home/LastvestionNeuralNetwork/PredictorXL/LinkDistribution.aspx"
                .URLHomeNews = "http://www.vendor.example/Home/LastvestionNeuralNetwork/PredictorXL/News.aspx"
                .NameProduct = GroupNameProduct
                ' The registry key path is built from the product group name, so each group keeps
                ' its own version value.
                .HKEYCU = "HKEY_CURRENT_USER\Software\" & GroupNameProduct & "\Neurosolutionsforexcel8\Configuration"
                .KeyReestr = "Neurosolutions_Version"
                .RunAutoupdate(CheckAutomatically, Shown)

            End With
            My.Settings.CheckBoxAutomatically = CheckAutomatically
            My.Settings.Save()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Each text is looked up by a numeric element id with an English default. The fields are
    ''' shared, so calling this again overwrites the texts for every instance.
    ''' </summary>
    Public Shared Sub LoadAllConstantLanguage()

        mTextRegisteredIncludedModule = GetStringLanguageElement(62, "The field entered is incorrect!")
        ' Assigned a fixed literal instead of a lookup, so this text stays the same whatever the
        ' language.
        TextErrorField = "The field entered is incorrect!"
        TextRegistrationsuccessfull = GetStringLanguageElement(63, "Your product has been successfully registered.")
        TextRegistrationError = GetStringLanguageElement(64, "There was an error registering your product.")
        TextRegisteredTo = GetStringLanguageElement(65, "Registered to: ")
        ' Also a fixed literal; it is used as the label above the registered e-mail in
        ' RunRegistration.
        TextRegisteredEMail = "Registered to: "
        TextErrorAddres = GetStringLanguageElement(66, "Range wrong address")
        ' Uses a different element id from TextErrorAddres but the same default text.
        TextEmptyAddres = GetStringLanguageElement(67, "Range wrong address")

        TextIntersectRange = GetStringLanguageElement(68, "Ranges intersect")
        TextErrorDataValue = GetStringLanguageElement(70, "Numeric data must contain values only!")
        TextTrialExpired = GetStringLanguageElement(71, "Your trial period has expired. Please visit http://www.vendor.example/Neuroxlpredictor.htm for details on how to purchase the full version.")
        TextTrialPeriod = GetStringLanguageElement(72, "Trial period. You have remaining (days):")
        TextErrorAlignment = GetStringLanguageElement(76, "The row numbers of the Input field must match the ones of the Output field. Please check and adjust them.")
        TextErrorInputTraningInputPredictAlignment = GetStringLanguageElement(77, "The input areas of the training set and recognition set must align!")

    End Sub
    ''' <summary>
    ''' Loads the texts itself so it can run on its own, for example when CheckLicence calls it. An
    ''' unregistered product gets the registration form, a registered one gets the info form; both
    ''' are modal.
    ''' </summary>
    Public Sub RunRegistration()
        LoadAllConstantLanguage()

        Dim cReg As New cReg(GroupNameProduct)
        cReg.GroupProduct = GroupProduct
        Dim FlRegistered As Boolean = cReg.IsRegistered()

        If Not FlRegistered Then
            Dim Registration As New RegistrationForm.RegistrationForm
            With Registration
                .GroupNameProduct = GroupNameProduct
                .GroupProduct = GroupProduct
                .TextErrorField = TextErrorField
                .TextRegistrationError = TextRegistrationError
                .TextRegistrationSuccessfull = TextRegistrationsuccessfull
                .TextTitleProject = TitleProject

            End With

            Registration.ShowDialog()
        Else
            Dim Registration As New RegistrationForm.RegistrationInfoForm
            With Registration
                .GroupNameProduct = GroupNameProduct
                .GroupProduct = GroupProduct
                .TextErrorField = TextErrorField
                .TextRegistrationError = TextRegistrationError
                .TextRegistrationSuccessfull = TextRegistrationsuccessfull
                .TextTitleProject = TitleProject
                ' Label and value go on separate lines of the same text.
                .TextRegisteredTo = TextRegisteredTo & vbCrLf & cReg.RegisteredName
                .TextEmail = TextRegisteredEMail & vbCrLf & cReg.RegisteredEmail
                .TextIncludedModules = cReg.ShowRegistrationInformationGroupProduct()

            End With

            Registration.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Inverse of FoundWrongAddress: True only when the string is non-empty and Excel resolves it
    ''' as a range.
    ''' </summary>
    Public Shared Function CheckRangeAddress(ByRef FieldRange As String) As Boolean
        Dim Result As Boolean = False
        If FoundWrongAddress(FieldRange) Then
        Else
            Result = True
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Returns True only when every cell value is numeric. It returns False with
    ''' ErrorNotNumerickAddress still Nothing when Value is Nothing or the address cannot be
    ''' resolved. It returns False with that field set when a non-numeric value is found.
    ''' </summary>
    Public Shared Function CheckNumericData(ByRef InputRange As String) As Boolean
        Dim Result As Boolean = False
        Try
            Dim i, j As Integer
            ErrorNotNumerickAddress = Nothing
            Dim MyRange As Excel.Range
            MyRange = MyExcelProperties.MyExcel.Range(InputRange)
            Dim Values As Object = MyRange.Value
            If Values Is Nothing Then Exit Function
            ' proverka v oshibki
            If IsArray(Values) Then
                For i = LBound(Values, 1) To UBound(Values, 1)
                    For j = LBound(Values, 2) To UBound(Values, 2)
                        If Not IsNumeric(Values(i, j)) Then
                            ' Array indices start at 1, so Cells(i, j) relative to the range's
                            ' top-left cell is the same cell. Address(False, False) gives a
                            ' relative address without a sheet, such as "B3".
                            ErrorNotNumerickAddress = MyRange.Cells(i, j).Address(False, False)
                            Exit Function
                        Else

                        End If
                    Next j
                Next i
                Result = True 'proverca oshibki
            Else

                If Not IsNumeric(Values) Then
                    ErrorNotNumerickAddress = InputRange
                    Exit Function
                Else
                    Result = True
                End If
            End If

        Catch ex As Exception
            Result = False
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' True means the two ranges do not overlap. An exception from resolving either address or from
    ''' Intersect also yields True, so it is never reported as an overlap.
    ''' </summary>
    Public Shared Function CheckFieldsIntersect(ByRef FieldRangeInput As String, ByRef FieldRangeOutput As String) As Boolean
        Dim IntrsctRange As Excel.Range
        Dim rng1 As Excel.Range
        Dim rng2 As Excel.Range
        Dim Checking As Boolean

        Try
            rng1 = MyExcelProperties.MyExcel.Range(FieldRangeInput)
            rng2 = MyExcelProperties.MyExcel.Range(FieldRangeOutput)
            IntrsctRange = MyExcelProperties.MyExcel.Intersect(rng1, rng2)
            If IntrsctRange Is Nothing Then
                Checking = True
            Else
                Checking = False
            End If
        Catch er As Exception
            Checking = True
        End Try

        Return Checking
    End Function

    ''' <summary>
    ''' Compares only row counts, not starting rows or column counts: A1:A5 and C10:F14 count as
    ''' aligned. Any exception yields False.
    ''' </summary>
    Public Shared Function CheckFieldsAlignment(ByRef FieldRangeInput As String, ByRef FieldRangeOutput As String) As Boolean
        Dim Rng1 As Excel.Range
        Dim Rng2 As Excel.Range
        Dim Checking As Boolean

        Try
            Rng1 = MyExcelProperties.MyExcel.Range(FieldRangeInput)
            Rng2 = MyExcelProperties.MyExcel.Range(FieldRangeOutput)
            If Rng1.Rows.Count <> Rng2.Rows.Count Then
                Checking = False
            Else
                Checking = True
            End If

        Catch er As Exception
            Checking = False
        End Try
        Return Checking
    End Function

    ''' <summary>
    ''' Has no error handling, so an unresolvable address raises to the caller.
    ''' </summary>
    Public Shared Function RangeColumnsCount(ByRef AddressRange As String) As Integer
        Dim Count As Integer
        Dim RngCount As Excel.Range

        RngCount = MyExcelProperties.MyExcel.Range(AddressRange)
        Count = RngCount.Columns.Count
        Return Count
    End Function
    ''' <summary>
    ''' The result is preset to True, so both the empty-string exit and any exception report a wrong
    ''' address. Only a successful Range lookup clears it.
    ''' </summary>
    Private Shared Function FoundWrongAddress(ByRef FieldRange As String) As Boolean
        Try
            FoundWrongAddress = True
            If Len(FieldRange) = 0 Then
                Exit Function
            End If
            Dim ResolvedRange As Excel.Range = MyExcelProperties.MyExcel.Range(FieldRange)

            FoundWrongAddress = False
        Catch ex As Exception

            FoundWrongAddress = True
        End Try
    End Function
    ''' <summary>
    ''' Reference is ByVal, so the conversion below does not change the caller's string. For "'My
    ''' Sheet'!B2:D5" it sets SheetName to "My Sheet" with the quotes removed, FirstCell to "B2" and
    ''' LastCell to "D5".
    ''' </summary>
    Public Shared Function SplitRangeReference(app As Excel.Application, Reference As String, Optional ByRef SheetName As String = Nothing, Optional ByRef FirstCell As String = Nothing, Optional ByRef LastCell As String = Nothing) As Boolean
        Dim i As Long
        Dim NRows, NColumns As Long

        ' Only the cells are converted from R1C1, as the conversion drops a sheet prefix; the prefix
        ' is kept in front of them.
        Reference = Left(Reference, InStr(Reference, "!")) & ConvertR1C1toA1(app, Mid(Reference, InStr(Reference, "!") + 1))

        ' With no "!" the line above keeps nothing in front, because Left with 0 gives an empty
        ' string and Mid from 1 gives the whole string. This test then falls back to the active
        ' sheet's name.
        i = InStr(Reference, "!", CompareMethod.Text)
        If i > 0 Then
            SheetName = Mid(Reference, 1, i - 1)
            SheetName = Replace(SheetName, "'", String.Empty)
        Else
            SheetName = app.ActiveWorkbook.ActiveSheet.Name
        End If

        With app.Range(Reference)
            FirstCell = .Cells(1, 1).Address(False, False)
            NRows = .Rows.Count
            NColumns = .Columns.Count
            LastCell = .Cells(NRows, NColumns).Address(False, False)
        End With

        ' The only return value is True; failures surface as exceptions from app.Range instead.
        Return True
    End Function

    ''' <summary>
    ''' Converts only when Excel is in R1C1 style; otherwise the input comes back unchanged.
    ''' "R2C3:R5C4" becomes "$C$2:$D$5".
    ''' </summary>
    Public Shared Function ConvertR1C1toA1(app As Excel.Application, iAddress As String) As String
        On Error GoTo L0
        Dim s As String
        Dim i As Integer

        s = iAddress
        If app.ReferenceStyle = Excel.XlReferenceStyle.xlR1C1 Then
            s = app.ConvertFormula(iAddress, Excel.XlReferenceStyle.xlR1C1, Excel.XlReferenceStyle.xlA1)
            ' If result contains ! need to remove part up to !
            i = InStr(1, s, "!", CompareMethod.Text)
            If i > 0 Then
                s = Mid(s, i + 1)
            End If
        End If
' Reached both normally and through On Error. After an error, s still holds whatever it last held,
' usually the unconverted input, and the error state is cleared.
L0:
        Err.Clear()

        Return s
    End Function

    ''' <summary>
    ''' rng is late bound. Its cells are read 1-based into a 0-based Single array, so a 3-row by
    ''' 2-column range gives upper bounds (2, 1). The loop runs column by column. The first
    ''' non-numeric cell stops it and returns Nothing, and callers must then read
    ''' ErrorDescriptorRange2ArraySingle.
    ''' </summary>
    Public Shared Function Range2ArraySingle(ByVal rng) As Object
        ErrorDescriptorRange2ArraySingle = Nothing

        Dim Row As Long
        Dim Column As Long
        Dim LastColumn As Long = rng.Columns.Count - 1
        Dim LastRow As Long = rng.Rows.Count - 1
        Dim SingleArray(LastRow, LastColumn) As Single
        For Column = 0 To LastColumn
            For Row = 0 To LastRow
                If IsNumeric((rng)(Row + 1, Column + 1)) Then ' Проверка данных
                    ' CSng narrows each value to single precision.
                    SingleArray(Row, Column) = CSng((rng)(Row + 1, Column + 1))
                Else
                    ErrorDescriptorRange2ArraySingle = GetStringLanguageElement(78, "The field entered contains invalid datatypes!") 'Vvedennoe pole soderzhit nedopustimye tipy dannyh!
                    Range2ArraySingle = Nothing
                    Exit Function
                End If
            Next Row
        Next Column
        Range2ArraySingle = SingleArray
    End Function
    ''' <summary>
    ''' A semicolon wins over a comma, and ";" is also the result when neither appears. "A1;B2,C3"
    ''' gives ";", and "A1:B2,C3" gives ",".
    ''' </summary>
    Public Shared Function refeditSeparator(ByVal CellsInp As String) As String
        Dim i As Integer
        i = InStr(1, CellsInp, ";", CompareMethod.Text)
        If i > 0 Then
            refeditSeparator = ";"
        Else
            i = InStr(1, CellsInp, ",", CompareMethod.Text)
            If i > 0 Then
                refeditSeparator = ","
            Else
                refeditSeparator = ";"
            End If
        End If
    End Function


    ''' <summary>
    ''' Returns 1 without changing anything when either range has more than one area; otherwise
    ''' returns 0. OutputRange is always rewritten, and InputRange only when AlignTops is set.
    ''' Without AlignTops, the output keeps its first cell and column count and takes the input's
    ''' row count. Input A2:C11 with output E5:E8 gives output E5:E14.
    ''' </summary>
    Public Shared Function AlignRange(ByRef InputRange As String, ByRef OutputRange As String, Optional ByVal AlignTops As Boolean = False) As Integer
        Dim LastRow As Long
        Dim InputSheet As String = Nothing
        Dim OutputFirstCell As String
        Dim InputLastCell As String
        Dim RowsInput, RowInput, ColumnInput As Long
        Dim InputQuote, OutputQuote As String
        Dim OutputSheet As String = Nothing
        Dim OutputLastCell, InputFirstCell As String
        Dim RowsOutput, RowOutput, ColumnOutput As Long

        InputFirstCell = Nothing : OutputFirstCell = Nothing : InputLastCell = Nothing : OutputLastCell = Nothing
        AlignRange = 0
        If MyExcelProperties.MyExcel.Range(InputRange).Areas.Count > 1 Or MyExcelProperties.MyExcel.Range(OutputRange).Areas.Count > 1 Then
            AlignRange = 1
            Exit Function
        Else
            ' The sheet name comes back without quotes, and it is the active sheet's name when the
            ' reference has none, so every rewritten address gets an explicit sheet prefix.
            SplitRangeReference(MyExcelProperties.MyExcel, InputRange, InputSheet, InputFirstCell, InputLastCell)


            InputQuote = Nothing
            ' Quotes are put back only if the original string held an apostrophe anywhere, since
            ' SplitRangeReference strips them.
            If InStr(1, InputRange, "'", CompareMethod.Text) > 0 Then InputQuote = "'"
            Dim StrAddress, StrNewInput, StrNewOutput As String
            With MyExcelProperties.MyExcel.Range(InputRange)
                RowsInput = .Rows.Count
                RowInput = .Row
                ColumnInput = .Columns.Count
            End With

            SplitRangeReference(MyExcelProperties.MyExcel, OutputRange, OutputSheet, OutputFirstCell, OutputLastCell)

            OutputQuote = Nothing
            If InStr(1, OutputRange, "'", CompareMethod.Text) > 0 Then OutputQuote = "'"
            With MyExcelProperties.MyExcel.Range(OutputRange)
                RowsOutput = .Rows.Count
                RowOutput = .Row
                ColumnOutput = .Columns.Count
            End With

            With MyExcelProperties.MyExcel
                If AlignTops Then
                    ' LastRow becomes the last row reached by either range. Both ranges are then
                    ' stretched to run from the higher first row down to LastRow. Input rows 2 to
                    ' 10 and output rows 5 to 8 give LastRow = 10, and both become rows 2 to 10.
                    If RowInput + RowsInput < RowOutput + RowsOutput Then
                        LastRow = RowOutput + RowsOutput - 1
                    Else
                        LastRow = RowInput + RowsInput - 1
                    End If
                    If RowInput < RowOutput Then
                        ' Cells(RowInput - RowOutput + 1, 1) moves up from the output's first cell
                        ' to the input's first row. In the example above, Cells(-2, 1) from row 5
                        ' lands on row 2, and the resize to 10 - 2 + 1 = 9 rows ends at row 10.
                        StrAddress = .Range(OutputFirstCell).Cells(0 - RowOutput + RowInput + 1, 1).Resize(LastRow - RowInput + 1, ColumnOutput).Address(False, False) ' od out v in  s vrezkoy konez
                        StrNewOutput = OutputQuote & OutputSheet & OutputQuote & "!" & StrAddress
                        StrAddress = .Range(InputFirstCell).Cells(1, 1).Resize(LastRow - RowInput + 1, ColumnInput).Address(False, False) 'Dobavit v input  do instshud
                        StrNewInput = InputQuote & InputSheet & InputQuote & "!" & StrAddress
                    ElseIf RowInput > RowOutput Then
                        ' Mirror case: the input starts lower, so its start is moved up to the
                        ' output's first row.
                        StrAddress = .Range(InputFirstCell).Cells(0 - RowInput + RowOutput + 1, 1).Resize(LastRow - RowOutput + 1, ColumnInput).Address(False, False) 'Obrezku vnachale input
                        StrNewInput = InputQuote & InputSheet & InputQuote & "!" & StrAddress
                        StrAddress = .Range(OutputFirstCell).Cells(1, 1).Resize(LastRow - RowOutput + 1, ColumnOutput).Address(False, False)
                        StrNewOutput = OutputQuote & OutputSheet & OutputQuote & "!" & StrAddress
                    Else
                        ' The first rows are equal, so both ranges keep their first cell and only
                        ' extend down to LastRow.
                        StrAddress = .Range(InputFirstCell).Cells(1, 1).Resize(LastRow - RowOutput + 1, ColumnInput).Address(False, False)
                        StrNewInput = InputQuote & InputSheet & InputQuote & "!" & StrAddress
                        StrAddress = .Range(OutputFirstCell).Cells(1, 1).Resize(LastRow - RowOutput + 1, ColumnOutput).Address(False, False)
                        StrNewOutput = OutputQuote & OutputSheet & OutputQuote & "!" & StrAddress
                    End If
                    OutputRange = StrNewOutput
                    InputRange = StrNewInput
                Else
                    If Len(OutputLastCell) > 0 Then
                        ' Resizes from the output's top-left cell, so only the row count changes
                        ' to match the input's.
                        StrAddress = .Range(OutputFirstCell & ":" & OutputLastCell).Resize(RowsInput, ColumnOutput).Address(False, False)
                    Else
                        StrAddress = .Range(OutputFirstCell).Resize(RowsInput, ColumnOutput).Address(False, False)
                    End If
                    StrNewOutput = OutputQuote & OutputSheet & OutputQuote & "!" & StrAddress
                End If
                OutputRange = StrNewOutput

            End With
        End If

    End Function


#End Region


End Class
