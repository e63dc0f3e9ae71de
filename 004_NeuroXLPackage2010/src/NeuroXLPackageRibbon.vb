' Builds the add-in's ribbon behaviour. Buttons open the predictor and clusterizer tools,
' registration, update checks, help files and an about box, while a hidden drop-down lets the user
' pick the interface language. Both tool managers are created lazily with the saved culture and
' then cached, and each button gives them the product name and id before calling their run method.
' On load, language folders beside the assembly fill the drop-down, the one closest to the saved
' culture is applied, and changing the selection applies and saves the new culture. Text
' comparison is on, so the string equality test on ISO language codes below ignores case.
Option Compare Text

Imports MlRuntime
Imports Microsoft.Office.Interop
Imports Microsoft.VisualStudio.Tools.Applications
Imports System.Globalization
Imports System.Windows.Forms
Imports System.IO
Imports System.Reflection


Public Class NeuroXLPackageRibbon

    ''' <summary>
    ''' Member order matters: the values rise None, Language, Neutral, Region, and LoadLanguages
    ''' compares them with greater-than so that a stronger match replaces a weaker one.
    ''' </summary>
    Enum EnumCultureMatch
        None
        Language
        Neutral
        Region
    End Enum

    '  This variable holds the id of this product 
    Const GroupProduct As Long = 2448
    ' Unic name of the product used to obtain correct registry key
    Const GroupNameProduct As String = "NeuroXLPackage"
    Const TitleProduct As String = "NeuroXL Package"

    ''' <summary>
    ''' Backing fields for the two managers; each stays Nothing until its property is first read.
    ''' </summary>
    Dim _dManagerPredictor As PredictorXLLibrary.PredictorXLManager
    Dim _dManagerClusterizer As ClusterizerXLLibrary.ClassClusterizerXL

    Private Sub NeuroXLPackageRibbon_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load
        LoadLanguages()
    End Sub

    ''' <summary>
    ''' Created on first use with the culture saved at that moment. The field is never reset here,
    ''' so an instance already built keeps that culture after the user switches language.
    ''' </summary>
    ReadOnly Property PredictorXLManager() As PredictorXLLibrary.PredictorXLManager
        Get
            If _dManagerPredictor Is Nothing Then
                _dManagerPredictor = New PredictorXLLibrary.PredictorXLManager(My.Settings.Language)
            End If
            Return _dManagerPredictor
        End Get
    End Property

    ReadOnly Property ClusterizerXLManager() As ClusterizerXLLibrary.ClassClusterizerXL
        Get
            If _dManagerClusterizer Is Nothing Then
                _dManagerClusterizer = New ClusterizerXLLibrary.ClassClusterizerXL(My.Settings.Language)
            End If
            Return _dManagerClusterizer
        End Get
    End Property

    ''' <summary>
    ''' Each launching handler sets the name and id on the cached manager before running it, so the
    ''' manager has them whichever button is pressed first.
    ''' </summary>
    Private Sub btnClustirizer_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnClustirizer.Click
        With ClusterizerXLManager
            .GroupNameProduct = GroupNameProduct
            .GroupProduct = GroupProduct
            .RunClusterizerXL()
        End With
    End Sub

    Private Sub btnPredictor_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnPredictor.Click
        With PredictorXLManager
            .GroupNameProduct = GroupNameProduct
            .GroupProduct = GroupProduct
            .RunManager()
        End With
    End Sub

    ''' <summary>
    ''' Registration goes through the predictor manager, the same cached instance that the predictor
    ''' and update buttons use.
    ''' </summary>
    Private Sub btnRegistration_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnRegistration.Click
        With PredictorXLManager
            .GroupNameProduct = GroupNameProduct
            .GroupProduct = GroupProduct
            .RunRegistration()
        End With
    End Sub

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnAbout.Click
        ' The form is disposed as soon as the modal dialog closes, so each click builds a fresh
        ' one.
        With New AboutLibrary.AboutForm

            .AssemblyInfoProgect = My.Application.Info
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    'Load list of supported languages (subfolders in the installation dierctory)
    Private Sub LoadLanguages()

        ' CodeBase is a file URI, not a plain path. GetDirectoryName keeps its scheme prefix,
        ' which the next line cuts by dropping the first six characters.
        Dim installationdir As String = System.Reflection.Assembly.GetExecutingAssembly().CodeBase
        Dim strDirectory As String = Path.GetDirectoryName(installationdir).Remove(0, 6)
        Dim listLanguagesPaths As New List(Of String)()
        Dim cultureMatch As EnumCultureMatch = EnumCultureMatch.None,
             currentMatch As EnumCultureMatch = EnumCultureMatch.None,
             currentCulture As CultureInfo = My.Settings.Language

        ' Two-letter folder names are collected before names in the language-region form, so list
        ' positions, and therefore drop-down positions, follow that order.
        listLanguagesPaths.AddRange(Directory.GetDirectories(strDirectory, "??"))
        listLanguagesPaths.AddRange(Directory.GetDirectories(strDirectory, "??-??*"))

        Dim itemCounter As Integer = 0
        Dim foundCounter As Integer = 0
        ' The saved index is kept only when no folder matches the saved language.
        Dim selectedIndex As Integer = My.Settings.LanguageIndex

        For Each currentLang As String In listLanguagesPaths

            Try
                Dim langName As String = Path.GetFileName(currentLang)
                ' A folder name that is not a valid culture throws here. The catch shows the
                ' message and skips the counter increment, so the next valid folder reuses the
                ' same drop-down slot.
                Dim applicationCulture As CultureInfo = New CultureInfo(langName)

                ' Items are filled by position; a folder beyond the designer's two gets a new one.
                If itemCounter = cboxLanguage.Items.Count Then cboxLanguage.Items.Add(Factory.CreateRibbonDropDownItem())
                cboxLanguage.Items(itemCounter).Label = applicationCulture.EnglishName
                cboxLanguage.Items(itemCounter).Tag = applicationCulture

                ' An exact culture match sets the index without any comparison. Otherwise a folder
                ' sharing the two-letter language scores Neutral for a neutral culture or Language
                ' for a specific one. Example: with saved culture fr-CA and folders fr and fr-FR,
                ' fr scores Neutral (2) and fr-FR scores Language (1), so fr is chosen whichever
                ' of them comes first.
                If currentCulture.Equals(applicationCulture) Then
                    currentMatch = EnumCultureMatch.Region
                    cultureMatch = currentMatch
                    selectedIndex = itemCounter
                Else
                    If applicationCulture.TwoLetterISOLanguageName = currentCulture.TwoLetterISOLanguageName Then
                        If applicationCulture.IsNeutralCulture Then
                            currentMatch = EnumCultureMatch.Neutral
                        Else
                            currentMatch = EnumCultureMatch.Language
                        End If

                        ' Keeps the best partial match seen so far, unless an exact match was found.
                        If currentMatch > cultureMatch Then
                            cultureMatch = currentMatch
                            selectedIndex = itemCounter
                        End If

                        foundCounter += 1

                    End If
                End If

                itemCounter += 1
            Catch ex As Exception
                MsgBox(ex.Message, , TitleProduct)
            End Try

        Next

        ' The folder that best matches the saved language is selected, wherever it now stands.
        cboxLanguage.SelectedItemIndex = selectedIndex

        ' Applies the chosen culture straight away; the drop-down is then hidden until the
        ' language button shows it again.
        LanguageManager.ChangeInterfaceLangugae(cboxLanguage.SelectedItem.Tag)

        cboxLanguage.Visible = False
    End Sub

    ''' <summary>
    ''' Applies the new culture and stores both the index and the culture, so the next load can
    ''' match by culture and fall back to the index.
    ''' </summary>
    Private Sub cboxLanguage_SelectionChanged(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles cboxLanguage.SelectionChanged
        LanguageManager.ChangeInterfaceLangugae(cboxLanguage.SelectedItem.Tag)

        My.Settings.LanguageIndex = cboxLanguage.SelectedItemIndex
        My.Settings.Language = cboxLanguage.SelectedItem.Tag
        My.Settings.Save()
        cboxLanguage.Visible = False
    End Sub

    Private Sub btnPredicotrHelp_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnPredicotrHelp.Click
        Try
            ' Help files are looked up in the assembly's directory. Any failure to open them is
            ' reported in a critical message box instead of being thrown.
            Dim docpath As String = System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().GetName().CodeBase)
            Dim filename As String = System.IO.Path.Combine(docpath, "NXLPtr.chm")
            Help.ShowHelp(Nothing, filename, HelpNavigator.TableOfContents)
        Catch exception As Exception
            MsgBox(exception.Message, vbCritical, TitleProduct)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as the predictor help; only the file name differs.
    ''' </summary>
    Private Sub btnClusterizerHelp_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnClusterizerHelp.Click
        Try
            Dim docpath As String = System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().GetName().CodeBase)
            Dim filename As String = System.IO.Path.Combine(docpath, "NXLClr.chm")
            Help.ShowHelp(Nothing, filename, HelpNavigator.TableOfContents)
        Catch exception As Exception
            MsgBox(exception.Message, vbCritical, TitleProduct)
        End Try
    End Sub


    Private Sub btnLanguage_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnLanguage.Click
        cboxLanguage.Visible = True
    End Sub

    ''' <summary>
    ''' The update check runs through the cached predictor manager, after the same name and id setup
    ''' as the other buttons.
    ''' </summary>
    Private Sub btnNewVersion_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnNewVersion.Click
        With PredictorXLManager
            .GroupNameProduct = GroupNameProduct
            .GroupProduct = GroupProduct
            .RunAutoupdate(True)
        End With
    End Sub

End Class
