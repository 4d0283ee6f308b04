Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Runs before the main form is created. The texts compare UICulture.Name with "en" and
        ''' "it" exactly, so the neutral culture is set on the thread (ChangeUICulture may give
        ''' "en-US").
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            SetUICulture()
        End Sub

        ''' <summary>
        ''' GUILanguage "Italian" or "Italiano" gives "it"; anything else "en". It is also the default
        ''' of other threads, since work they hand to the window (the Outbox watcher's events) runs
        ''' under their culture.
        ''' </summary>
        Friend Sub SetUICulture()
            Dim name As String = If(My.Settings.GUILanguage = "Italian" OrElse My.Settings.GUILanguage = "Italiano", "it", "en")
            Globalization.CultureInfo.DefaultThreadCurrentUICulture = New Globalization.CultureInfo(name)
            Threading.Thread.CurrentThread.CurrentUICulture = Globalization.CultureInfo.DefaultThreadCurrentUICulture
        End Sub

    End Class

End Namespace
