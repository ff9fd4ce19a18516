Public NotInheritable Class SplashScreen1

    ''' <summary>
    ''' Called from the main form's thread while the application framework runs the splash on its
    ''' own thread, and sometimes after the splash has closed: then the text goes nowhere.
    ''' </summary>
    Public Sub SplashScreenTextUpdate(ByVal text As String)
        Try
            If lbl_Status.InvokeRequired Then
                BeginInvoke(New Action(Of String)(AddressOf SplashScreenTextUpdate), text)
            Else
                lbl_Status.Text = text
                lbl_Status.Refresh()
            End If
        Catch ex As InvalidOperationException
        End Try
    End Sub
End Class
