' Shows an error window when a device plugin has no translations for the current UI culture, and
' lists the plugin's supported languages with the ones not installed marked. The user can switch
' the text between localized wording, looked up by number from MLString, and fixed English
' wording. Both paths build the body through GetNoTranslationMessage and then call ResizeView to
' place the buttons below the message. Both close buttons only hide the form.
Imports System.Text

Public Class NoTranslationsView
    Private _deviceName As String
    Private ReadOnly _supportedLanguages As List(Of PluginCollection.SupportedLanguageItem)

    ''' <summary>
    ''' The English constant is kept apart from its localized copy so that ShowEnglishStrings can
    ''' format it; {0} is the device name.
    ''' </summary>
    Private Const _englishTitle As String = "No {0} Translation Error"
    Private ReadOnly _translatedTitle As String = MLString.ml_string(212, _englishTitle)

    Private ReadOnly _transButtonMessage As String = MLString.ml_string(213, "Show Message in {0}")

    ''' <summary>
    ''' {0} is the device name and appears twice; {1} is the name of the missing language.
    ''' </summary>
    Private Const _noTranslationsMessageEnglish As String = "The {0} device plugin does not have {1} translations available.  Please select one of the installed supported languages and then launch the {0} plugin again."
    Private ReadOnly _noTranslationsMessage As String = MLString.ml_string(214, _noTranslationsMessageEnglish)

    Private Const _supportedLanguagesMessageEnglish As String = "Supported Languages"
    Private ReadOnly _supportedLanguagesMessage As String = MLString.ml_string(215, _supportedLanguagesMessageEnglish)

    Private Const _notInstalledMessageEnglish As String = "Not Installed"
    Private ReadOnly _notInstalledMessage As String = MLString.ml_string(216, _notInstalledMessageEnglish)

    Public Sub New(deviceName As String, supportedLanguages As List(Of PluginCollection.SupportedLanguageItem))
        InitializeComponent()
        _deviceName = deviceName
        _supportedLanguages = supportedLanguages
    End Sub

    ''' <summary>
    ''' Hide leaves the form instance undisposed rather than closing it.
    ''' </summary>
    Private Sub CloseButton_Click(sender As System.Object, e As EventArgs) Handles uiClose.Click, uiCloseTrans.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The translated text is shown first. The English button and the Close button are set as
    ''' literals so they read in English whatever the culture is.
    ''' </summary>
    Private Sub NoTranslationsView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ShowTranslatedStrings()
        uiEnglishMessage.Text = "Show Message in English"
        uiClose.Text = "Close"
    End Sub

    Private Sub uiTransMessage_Click(sender As Object, e As EventArgs) Handles uiTransMessage.Click
        ShowTranslatedStrings()
    End Sub

    Private Sub uiEnglishMessage_Click(sender As Object, e As EventArgs) Handles uiEnglishMessage.Click
        ShowEnglishStrings()
    End Sub

    ''' <summary>
    ''' With device "X", language "Deutsch" and two items, the second not installed, the result is
    ''' the formatted sentence, a blank line, the heading, then "German (Deutsch)" and "French
    ''' (français) - Not Installed", each on its own line. An empty list leaves only the heading
    ''' after the sentence.
    ''' </summary>
    Private Function GetNoTranslationMessage(noTranslationMessage As String, languageString As String, supportedLanguagesMessage As String, notInstalledMessage As String) As String
        Dim resultMessage As New StringBuilder

        resultMessage.AppendLine(String.Format(noTranslationMessage, _deviceName, languageString))
        resultMessage.AppendLine()
        resultMessage.AppendLine(supportedLanguagesMessage)

        For Each item As PluginCollection.SupportedLanguageItem In _supportedLanguages
            resultMessage.AppendFormat("{0} ({1})", item.Culture.EnglishName, item.Culture.NativeName)

            If Not item.IsInstalled Then
                resultMessage.AppendFormat(" - {0}", notInstalledMessage)
            End If

            resultMessage.AppendLine()
        Next

        Return resultMessage.ToString()
    End Function


    ''' <summary>
    ''' Reads the message label's Bottom, so it must run after that label's text is set. For
    ''' example, Bottom 200 puts the first button row at 212, the second at 244, and the form height
    ''' at 304.
    ''' </summary>
    Private Sub ResizeView()
        uiTransMessage.Top = uiNoTranslationsMessage.Bottom + 12
        uiCloseTrans.Top = uiNoTranslationsMessage.Bottom + 12

        uiEnglishMessage.Top = uiTransMessage.Top + 32
        uiClose.Top = uiTransMessage.Top + 32

        Me.Height = uiEnglishMessage.Top + 60
    End Sub

    Private Sub ShowTranslatedStrings()
        Me.Text = String.Format(_translatedTitle, _deviceName)
        ' NativeName names the missing language in its own script for the translated view.
        uiNoTranslationsMessage.Text = GetNoTranslationMessage(_noTranslationsMessage, System.Threading.Thread.CurrentThread.CurrentUICulture.NativeName, _supportedLanguagesMessage, _notInstalledMessage)

        uiTransMessage.Text = String.Format(_transButtonMessage, System.Threading.Thread.CurrentThread.CurrentUICulture.NativeName)

        ResizeView()
    End Sub

    Private Sub ShowEnglishStrings()
        Me.Text = String.Format(_englishTitle, _deviceName)
        ' uiTransMessage keeps the text it was given on the last translated pass, because this
        ' path does not reset it.
        uiNoTranslationsMessage.Text = GetNoTranslationMessage(_noTranslationsMessageEnglish, System.Threading.Thread.CurrentThread.CurrentUICulture.EnglishName, _supportedLanguagesMessageEnglish, _notInstalledMessageEnglish)

        ResizeView()
    End Sub

End Class
