' Adds the product's ribbon: its Start, Registration and Update buttons pass the product group
' constants to one shared manager and then call the matching Run method, while About and Help open
' their own windows. On load, the ribbon lists the culture-named folders beside the add-in in a
' hidden language drop-down. It selects the folder closest to the saved language and applies that
' interface language. A later pick is applied straight away and saved to settings.
Imports System.Globalization
Imports System.IO
Imports System.Reflection

Imports Microsoft.Office.Tools.Ribbon

Imports AboutLibrary
Imports PredictorXLLibrary.PredictorXLManager
Imports PredictorXLLibrary.LanguageManager


Partial Public Class PredictorXLRibbon
    Const GroupProduct As Long = 2048
    Const GroupNameProduct As String = "NeuroXLPredictor"
    Const TitleProduct As String = "NeuroXL Predictor"

    ''' <summary>
    ''' Created on first use by the PredictorXLManager property with the language saved at that
    ''' moment, and reused by every later button click.
    ''' </summary>
    Private _dManager As PredictorXLLibrary.PredictorXLManager
    Private _selectedLanguageIndex As Integer

    Public Enum EnumCultureMatch
        None
        Language
        Neutral
        Region
    End Enum

    Private Sub PredictorXLRibbon_Load(sender As Object, e As RibbonUIEventArgs) Handles MyBase.Load
        LoadLanguages()
    End Sub

    Public ReadOnly Property PredictorXLManager() As PredictorXLLibrary.PredictorXLManager
        Get
            If _dManager Is Nothing Then
                _dManager = New PredictorXLLibrary.PredictorXLManager(My.Settings.Language)
            End If

            Return _dManager
        End Get
    End Property

    ''' <summary>
    ''' The group name and number are set again on each click, before the Run call that needs them.
    ''' </summary>
    Private Sub btnStartPredictorXL_Click(sender As Object, e As RibbonControlEventArgs) Handles btnStartPredictorXL.Click
        With PredictorXLManager
            .GroupNameProduct = GroupNameProduct
            .GroupProduct = GroupProduct
            .RunManager()
        End With
    End Sub

    Private Sub btnRegistration_Click(sender As Object, e As RibbonControlEventArgs) Handles btnRegistration.Click
        With PredictorXLManager
            .GroupNameProduct = GroupNameProduct
            .GroupProduct = GroupProduct
            .RunRegistration()
        End With
    End Sub

    Private Sub btnAbout_Click(sender As Object, e As RibbonControlEventArgs) Handles btnAbout.Click
        Dim frmAbout As New AboutForm
        frmAbout.AssemblyInfoProgect = My.Application.Info
        frmAbout.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        frmAbout.Dispose()
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As RibbonControlEventArgs) Handles btnHelp.Click
        Try
            Dim helpFilePath As String = Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase), "NXLPtr.chm")
            Help.ShowHelp(Nothing, helpFilePath, HelpNavigator.TableOfContents)
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, TitleProduct)
        End Try
    End Sub

    Private Sub btnNewVersion_Click(sender As Object, e As RibbonControlEventArgs) Handles btnNewVersion.Click
        With PredictorXLManager
            .GroupNameProduct = GroupNameProduct
            .GroupProduct = GroupProduct
            .RunAutoupdate(True)
        End With
    End Sub

    Private Sub LoadLanguages()
        Dim bestCultureMatch As EnumCultureMatch = EnumCultureMatch.None
        ' GetDirectoryName turns the CodeBase URI into a path that still starts with a
        ' six-character scheme prefix, and Remove strips it to give a plain folder path.
        Dim StartUpPath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().CodeBase).Remove(0, 6)
        Dim languageList As New List(Of String)

        Dim matchType As EnumCultureMatch = EnumCultureMatch.None
        Dim referenceCulture As CultureInfo = My.Settings.Language
        ' The saved index is kept only when no folder matches the saved language.
        _selectedLanguageIndex = My.Settings.LanguageIndex

        ' Two-letter folders are added first, so they take the lower drop-down indexes ahead of
        ' language-region folders.
        languageList.AddRange(Directory.GetDirectories(StartUpPath, "??")) 'find directories with 2 character language names
        languageList.AddRange(Directory.GetDirectories(StartUpPath, "??-??*")) 'find directories with 2 character language - 2 character region names

        Dim currentIndex As Integer = 0 'index into languageList
        For Each ll As String In languageList
            'for each file
            Try
                Dim lName As String = Path.GetFileName(ll)
                ' A folder name that is not a valid culture throws here, before an item is filled.
                ' The catch reports it and currentIndex does not advance, so the next folder
                ' reuses that slot.
                Dim thisCulture As CultureInfo = New CultureInfo(lName)
                ' Items are filled by position; a folder beyond the designer's items gets a new one.
                If currentIndex = cboxLanguage.Items.Count Then cboxLanguage.Items.Add(Factory.CreateRibbonDropDownItem())
                cboxLanguage.Items(currentIndex).Label = thisCulture.EnglishName
                cboxLanguage.Items(currentIndex).Tag = thisCulture
                ' Matches rank by the enum order None < Language < Neutral < Region. An exact
                ' match always wins, because no partial match can reach Region.
                If referenceCulture.Equals(thisCulture) Then
                    'perfect match
                    matchType = EnumCultureMatch.Region
                    bestCultureMatch = matchType
                    _selectedLanguageIndex = currentIndex
                Else
                    If thisCulture.TwoLetterISOLanguageName = referenceCulture.TwoLetterISOLanguageName Then
                        If thisCulture.IsNeutralCulture Then
                            matchType = EnumCultureMatch.Neutral
                        Else
                            matchType = EnumCultureMatch.Language
                        End If

                        ' With a saved culture of de-DE and folders de and de-AT, folder de scores
                        ' Neutral (2) and de-AT scores Language (1), which is not greater, so de
                        ' stays selected.
                        If matchType > bestCultureMatch Then
                            'we have a better match than before
                            bestCultureMatch = matchType
                            _selectedLanguageIndex = currentIndex
                        End If
                    End If
                End If
                currentIndex += 1
            Catch ex As Exception
                MsgBox(ex.Message, vbOKOnly, TitleProduct)
            End Try
        Next
        ' The folder that best matches the saved language is selected, wherever it now stands.
        cboxLanguage.SelectedItemIndex = _selectedLanguageIndex
        ChangeInterfaceLangugae(cboxLanguage.SelectedItem.Tag)
        ' The drop-down stays hidden until btnLanguage toggles it.
        cboxLanguage.Visible = False
    End Sub

    Private Sub btnLanguage_Click(sender As Object, e As RibbonControlEventArgs) Handles btnLanguage.Click
        cboxLanguage.Visible = Not cboxLanguage.Visible
    End Sub

    Private Sub cboxLanguage_SelectionChanged(sender As Object, e As RibbonControlEventArgs) Handles cboxLanguage.SelectionChanged
        ChangeInterfaceLangugae(cboxLanguage.SelectedItem.Tag)
        ' Both the index and the culture are saved, but on the next load the index is worked out
        ' again from the culture.
        My.Settings.LanguageIndex = cboxLanguage.SelectedItemIndex
        My.Settings.Language = cboxLanguage.SelectedItem.Tag
        My.Settings.Save()
        cboxLanguage.Visible = False
    End Sub

End Class
