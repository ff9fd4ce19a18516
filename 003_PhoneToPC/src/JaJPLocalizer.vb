Option Compare Text
Option Explicit On
Option Infer Off
Option Strict On
Public Class JaJPLocalizer

    Private Shared isLoaded As Boolean = False
    Private Shared jaJPEnabled As Boolean = False

    Public Shared ReadOnly Property IsJaJPEnabled As Boolean
        Get
            ' Read from the registry once per process; changes there apply only after a restart.
            If isLoaded Then Return jaJPEnabled
            jaJPEnabled = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Selmelin\PodToPC\", "JaJPEnabled", False))
            isLoaded = True
            Return jaJPEnabled
        End Get
    End Property

    Public Shared Sub EnableSelectedLanguage()

        Dim selectedLanguage As String = My.Settings.selectedLocalization
        ' When disabled, a stored ja-JP falls back to the system default; when enabled, an empty
        ' choice becomes ja-JP.
        If selectedLanguage = "ja-JP" AndAlso Not IsJaJPEnabled Then selectedLanguage = ""  'use the computer's default language
        If selectedLanguage = "" AndAlso IsJaJPEnabled Then selectedLanguage = "ja-JP"        'this is a tricky one.  if JaJPEnabled but it was not selected in the preferences, manually set it here...
        ' Only the calling thread's culture changes; an empty choice leaves it as it is.
        If Not selectedLanguage = "" Then
            Dim myCI As New Globalization.CultureInfo(selectedLanguage)
            Threading.Thread.CurrentThread.CurrentCulture = myCI
            Threading.Thread.CurrentThread.CurrentUICulture = myCI
        End If

    End Sub

End Class
