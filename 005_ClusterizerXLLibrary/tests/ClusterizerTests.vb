Imports System.Globalization
Imports Microsoft.Office.Interop
Imports PredictorXLLibrary

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' No ribbon or licence check is involved here: the window is opened directly on a fresh in-memory
''' workbook.
''' </summary>
Public Class ClusterizerTests
    Private ReadOnly mExcel As New Excel.Application

    ''' <summary>
    ''' Two groups of three rows far apart in A1:B6, and a text in A7.
    ''' </summary>
    Private Function OpenClusterizer() As ClusterizerXLLibrary.ClusterizerForm
        mExcel.Workbooks.Add()
        ' Rows 1 to 3 sit near (1, 1) and rows 4 to 6 near (10, 10), so two clusters should split
        ' them three and three.
        mExcel.Range("A1:B6").Value = New Object(,) {{1.0, 1.0}, {1.2, 0.9}, {0.9, 1.1}, {10.0, 10.0}, {10.1, 9.8}, {9.9, 10.2}}
        ' The text in A7 lets a range that reaches row 7 fail the numeric check.
        mExcel.Range("A7").Value = "text"
        ' No add-in startup runs here, so the test hands its Excel to MyExcelProperties itself
        ' before the form reads it.
        MyExcelProperties.MyExcel = mExcel
        ' This loads the message texts the assertions compare against.
        PredictorXLManager.LoadAllConstantLanguage()
        Dim window As New ClusterizerXLLibrary.ClusterizerForm()
        window.Show()
        Return window
    End Function

    Private Function Run(ByVal window As ClusterizerXLLibrary.ClusterizerForm, ByVal inputs As String, ByVal outputs As String) As List(Of String)
        window.RefEditInputs.RefEditValue = inputs
        window.RefEditOutputs.RefEditValue = outputs
        ' The returned list holds each message the click raised, each answered OK; it is empty
        ' when the run succeeds.
        Return Answering(AddressOf window.ButtonRun.PerformClick, "OK")
    End Function

    <Fact>
    Public Sub RunWritesOneClusterNumberForEachGroup()
        Using window As ClusterizerXLLibrary.ClusterizerForm = OpenClusterizer()
            Assert.Empty(Run(window, "A1:B6", "D1:D6"))
            ' D7 is read as well, to prove the output covers only as many rows as the input has.
            Dim numbers As Object(,) = mExcel.Range("D1:D7").Value
            Assert.Equal({numbers(1, 1), numbers(1, 1)}, {numbers(2, 1), numbers(3, 1)})
            Assert.Equal({numbers(4, 1), numbers(4, 1)}, {numbers(5, 1), numbers(6, 1)})
            ' Which group gets 1 and which gets 2 depends on the starting neurons, so the pair is
            ' sorted before comparing.
            Assert.Equal({1.0, 2.0}, {CDbl(numbers(1, 1)), CDbl(numbers(4, 1))}.OrderBy(Function(n) n))
            Assert.Null(numbers(7, 1))
            ' The accepted ranges are kept in PredictorXLManager, so the next clusterizer window
            ' opens with them.
            Assert.Equal("D1:D6", PredictorXLManager.ClusterCellOutputs)
        End Using
    End Sub

    <Fact>
    Public Sub RunRefusesTextMisalignedAndIntersectingRanges()
        Using window As ClusterizerXLLibrary.ClusterizerForm = OpenClusterizer()
            ' Each refused run gives exactly one message. Here it is the data-value text followed
            ' by the address of the first non-numeric cell, A7.
            Assert.Contains(PredictorXLManager.TextErrorDataValue & " A7", Run(window, "A2:B7", "D2:D7").Single())
            ' D1:D5 has five rows against the input's six, which fails the alignment check.
            Assert.Contains(PredictorXLManager.TextErrorAlignment, Run(window, "A1:B6", "D1:D5").Single())
            ' B1:B6 lies inside A1:B6, so the overlap check refuses it.
            Assert.Contains(PredictorXLManager.TextIntersectRange, Run(window, "A1:B6", "B1:B6").Single())
            ' D1 still being empty shows that none of the refused runs wrote anything.
            Assert.Null(mExcel.Range("D1").Value)
        End Using
    End Sub
End Class

Public Class NeuroXLPackageRibbonTests
    Private ReadOnly mSettings As Global.NeuroXLPackage2010.My.MySettings = Global.NeuroXLPackage2010.My.MySettings.Default

    ''' <summary>
    ''' Each call starts a new add-in on a new Excel.
    ''' </summary>
    Private Shared Function LoadedRibbon() As NeuroXLPackage2010.NeuroXLPackageRibbon
        Return AddInHost.LoadedRibbon(Of NeuroXLPackage2010.NeuroXLPackageRibbon)(New NeuroXLPackage2010.ThisAddIn(), New Excel.Application())
    End Function

    <Fact>
    Public Sub LoadListsEnglishAndAChoiceIsSaved()
        mSettings.Reset()
        Dim ribbon As NeuroXLPackage2010.NeuroXLPackageRibbon = LoadedRibbon()
        Assert.Equal("English", ribbon.cboxLanguage.Items(0).Label)
        Assert.Equal(0, ribbon.cboxLanguage.SelectedItemIndex)
        ' Index 1 is stored first, so choosing item 0 must overwrite it, and Reload then shows the
        ' choice was saved.
        mSettings.LanguageIndex = 1
        ribbon.cboxLanguage.ChooseItem(0)
        mSettings.Reload()
        Assert.Equal(0, mSettings.LanguageIndex)
        Assert.Equal(New CultureInfo("en"), mSettings.Language)
    End Sub

    <Fact>
    Public Sub RunClusterizerOnTheRefusingLicenceOpensNoClusterizerWindow()
        Dim ribbon As NeuroXLPackage2010.NeuroXLPackageRibbon = LoadedRibbon()
        ' This follows the same refusal as the ribbon start test: expiry answered OK, then the
        ' registration offer Cancel, and no clusterizer window is left open.
        Dim seen As List(Of String) = Answering(AddressOf ribbon.btnClustirizer.PerformClick, "OK", "Cancel")
        Assert.Equal(2, seen.Count)
        Assert.Contains(PredictorXLManager.TextTrialExpired, seen(0))
        Assert.Contains("Register", seen(1))
        Assert.Empty(Application.OpenForms.OfType(Of ClusterizerXLLibrary.ClusterizerForm)())
    End Sub
End Class
