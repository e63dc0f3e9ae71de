Imports System.Globalization
Imports Microsoft.Office.Interop
Imports PredictorXLLibrary

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class PredictorXLRibbonTests
    ''' <summary>
    ''' Settings are the add-in's single shared instance, so one test's choice carries into the
    ''' next. Tests reset or reload it first, and the assembly attribute above keeps them from
    ''' running at once.
    ''' </summary>
    Private ReadOnly mSettings As Global.PredictorXL2010.My.MySettings = Global.PredictorXL2010.My.MySettings.Default
    ''' <summary>
    ''' xUnit makes a fresh instance for each test, so each test gets its own empty Excel.
    ''' </summary>
    Private ReadOnly mExcel As New Excel.Application

    Private Function LoadedRibbon() As PredictorXL2010.PredictorXLRibbon
        Return AddInHost.LoadedRibbon(Of PredictorXL2010.PredictorXLRibbon)(New PredictorXL2010.ThisAddIn(), mExcel)
    End Function

    <Fact>
    Public Sub LoadListsEveryLanguageFolderAndSelectsTheSavedLanguage()
        ' Reset returns the defaults of MySettings, language "en" at index 0, which is what the
        ' first three checks expect.
        mSettings.Reset()
        Dim ribbon As PredictorXL2010.PredictorXLRibbon = LoadedRibbon()
        ' Loading the ribbon must leave this test's Excel in MyExcelProperties.MyExcel, which the
        ' range checks read.
        Assert.Same(mExcel, MyExcelProperties.MyExcel)
        Assert.Equal("English", ribbon.cboxLanguage.Items(0).Label)
        Assert.Equal(New CultureInfo("en"), ribbon.cboxLanguage.Items(0).Tag)
        Assert.Equal(0, ribbon.cboxLanguage.SelectedItemIndex)
        Dim folder As String = IO.Path.GetDirectoryName(GetType(PredictorXL2010.ThisAddIn).Assembly.Location)
        ' Empty "de" and "fr" folders beside the add-in's assembly are enough for the reloaded
        ' ribbon to offer German and French.
        Dim extra As String() = {IO.Path.Combine(folder, "de"), IO.Path.Combine(folder, "fr")}
        Try
            Array.ForEach(extra, Sub(f) IO.Directory.CreateDirectory(f))
            ' The empty list shows the reload raised no message.
            Assert.Empty(Answering(Sub() ribbon = LoadedRibbon(), "OK"))
            ' The labels are sorted first, so the test doesn't depend on the order in which the
            ' folders are listed.
            Assert.Equal({"English", "French", "German"}, ribbon.cboxLanguage.Items.Select(Function(i) i.Label).OrderBy(Function(l) l))
            Assert.Equal(New CultureInfo("en"), ribbon.cboxLanguage.SelectedItem.Tag)
        Finally
            ' The folders are created empty, so Delete needs no recursion, and removing them
            ' leaves later tests seeing English alone.
            Array.ForEach(extra, Sub(f) IO.Directory.Delete(f))
        End Try
    End Sub

    <Fact>
    Public Sub ChoosingALanguageRetitlesTheWindowAndSavesTheChoice()
        Dim ribbon As PredictorXL2010.PredictorXLRibbon = LoadedRibbon()
        Using window As New PredictorForm()
            window.Show()
            Dim buttonNew As Control = window.Controls.Find("ButtonNew", True).Single()
            ' Blanking the caption and storing German at index 1 make choosing item 0 a real
            ' change, so the check below proves the window was retitled.
            buttonNew.Text = ""
            mSettings.LanguageIndex = 1
            mSettings.Language = New CultureInfo("de")
            ribbon.cboxLanguage.ChooseItem(0)
            Assert.Equal("New", buttonNew.Text)
        End Using
        ' Reload reads back from the saved store, so the checks pass only if choosing the item
        ' also saved it.
        mSettings.Reload()
        Assert.Equal(0, mSettings.LanguageIndex)
        Assert.Equal(New CultureInfo("en"), mSettings.Language)
    End Sub

    <Fact>
    Public Sub StartOnTheRefusingLicenceOpensNoPredictorWindow()
        Dim ribbon As PredictorXL2010.PredictorXLRibbon = LoadedRibbon()
        ' The licence check refuses here: cReg reports an unregistered trial with no days left.
        ' The first message, the expiry, is answered OK and the second, the registration offer,
        ' Cancel.
        Dim seen As List(Of String) = Answering(AddressOf ribbon.btnStartPredictorXL.PerformClick, "OK", "Cancel")
        Assert.Equal(2, seen.Count)
        Assert.Contains(PredictorXLManager.TextTrialExpired, seen(0))
        Assert.Contains("Register", seen(1))
        Assert.Empty(Application.OpenForms.OfType(Of PredictorForm)())
    End Sub
End Class
