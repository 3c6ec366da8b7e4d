Imports AppSettings = galroNia.My.MySettings

''' <summary>
''' The test assembly run as a program of its own, under galroNia's app.config (AppConfig in the
''' project), so that frmSettings saves and reads back its choices as they are kept between starts.
''' With "pick" and a base address it finds the leagues and picks the second; it writes the league
''' ID that frmSettings shows.
''' </summary>
Module ProgramRun
    Sub Main(args As String())
        Dim settings As New frmSettings
        settings.Show()
        If args.Length = 2 AndAlso args(0) = "pick" Then
            AppSettings.Default("ProdBaseUrl") = args(1)
            settings.btnFindLeagues.PerformClick()
            WaitFor(Function() settings.dgvLeagues.Rows.Count > 0)
            Pick(settings.dgvLeagues, 1)
        End If
        Console.Write(settings.txtSelectedLeagueID.Text)
    End Sub
End Module
