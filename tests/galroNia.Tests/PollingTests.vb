Imports System.Runtime.Serialization.Json
Imports System.Text
Imports System.Xml
Imports AppSettings = galroNia.My.MySettings

''' <summary>
''' Shares the Session fixture through the program collection; the constructor resets the stub's
''' data file so that an edit made by an earlier test does not carry over.
''' </summary>
<Collection("program")>
Public Class PollingTests
    Private ReadOnly _session As Session

    Public Sub New(session As Session)
        _session = session
        _session.UseData()
    End Sub

    Private ReadOnly Property JsonPath As String
        Get
            Return Path.Combine(_session.ExportDir, "EXPORT.json")
        End Get
    End Property

    Private ReadOnly Property XmlPath As String
        Get
            Return Path.Combine(_session.ExportDir, "EXPORT.xml")
        End Get
    End Property

    ''' <summary>Opens Polling with a fast timer and waits for the end of its first, full cycle.</summary>
    Private Shared Function StartPolling() As frmPolling
        Dim polling As New frmPolling
        ' A 100 ms interval makes later ticks come quickly; waiting for the cycle-end line means
        ' the first export files exist when this returns.
        polling.tmrPoll.Interval = 100
        polling.Show()
        WaitFor(Function() polling.txtDebug.Text.Contains("--- Poll cycle end ---"))
        Return polling
    End Function

    Private Shared Sub Pause(polling As frmPolling)
        polling.tmrPoll.Enabled = False
        ' Turning the timer off does not stop a cycle that is already running, so this waits on
        ' the form's private _cycleRunning flag, read by reflection, before the test changes
        ' settings.
        WaitFor(Function() Not CBool(Field(polling, "_cycleRunning")))
    End Sub

    Private Shared Sub StopPolling(polling As frmPolling)
        Pause(polling)
        ' Pausing first keeps a cycle from running on a disposed form.
        polling.Dispose()
    End Sub

    ''' <summary>EXPORT.json's game, as the framework's JSON-to-XML mapping reads it.</summary>
    Private Function ExportedGame() As XElement
        Using reader = JsonReaderWriterFactory.CreateJsonReader(File.ReadAllBytes(JsonPath), XmlDictionaryReaderQuotas.Max)
            Return XElement.Load(reader).Element("game")
        End Using
    End Function

    Private Shared Function Player(game As XElement, side As String, guid As String) As XElement
        ' Single fails on a missing or a repeated guid, so each lookup also checks that the roster
        ' holds that player exactly once.
        Return game.Element(side).Element("roster").Elements().Single(Function(p) p.Element("guid").Value = guid)
    End Function

    <Fact>
    Public Sub FullCycleExportsRostersLineupStatsAndTheBatterOnce()
        ' The lineup names Pete Parker by his id in upper case; he is still the one roster player.
        _session.UseData("""player_id"": """ & Session.PeteParker, """player_id"": """ & Session.PeteParker.ToUpperInvariant())
        _session.SelectGame(debug:=True)
        Dim polling = StartPolling()
        Try
            Dim json = File.ReadAllText(JsonPath)
            Dim xml = File.ReadAllText(XmlPath)
            Dim game = ExportedGame()
            Assert.Equal(Session.RamsAtOtters, game.Element("gameGuid").Value)
            Assert.Equal(12, game.Element("homeTeam").Element("roster").Elements().Count())
            Assert.Equal(12, game.Element("awayTeam").Element("roster").Elements().Count())

            Dim pete = Player(game, "awayTeam", Session.PeteParker)
            Assert.Equal("true", pete.Element("atBat").Value)
            Assert.Equal("4", pete.Element("lineUpSlot").Value)
            Dim seasonal = pete.Element("seasonalBattingStats").Element("RATES")
            ' The seasonal average must come out as the JSON string .179, not a number, so it
            ' keeps its form with no leading zero.
            Assert.Equal({".179", "string"}, {seasonal.Element("AVG").Value, seasonal.Element("AVG").Attribute("type").Value})
            Assert.Equal("28", pete.Element("seasonalBattingStats").Element("AB").Value)
            Assert.Equal("2", pete.Element("battingStats").Element("AB").Value)
            Assert.Equal("Quinn Reyes", game.Element("latest").Element("onDeck").Value)
            Assert.Contains("<avg>.179</avg>", xml)
            ' The export exists even though one stat-line request failed, so a failed stat line
            ' does not stop the cycle.
            Assert.Contains("Stats fetched: 23 ok, 1 failed", polling.txtDebug.Text)
            Assert.True(File.Exists(Path.Combine(_session.ExportDir, "lineup.json")))

            Dim written = File.GetLastWriteTimeUtc(JsonPath)
            ' A later tick over the same data logs Unchanged for the XML file; the matching write
            ' time and texts show that an export with identical content is not rewritten.
            WaitFor(Function() polling.txtDebug.Text.Contains("Unchanged: " & XmlPath))
            Assert.Equal(written, File.GetLastWriteTimeUtc(JsonPath))
            Assert.Equal(json, File.ReadAllText(JsonPath))
            Assert.Equal(xml, File.ReadAllText(XmlPath))
        Finally
            StopPolling(polling)
        End Try
    End Sub

    <Fact>
    Public Sub FailingUrlSkipsTheExportUntilACleanTick()
        _session.SelectGame()
        Dim prod = AppSettings.Default.ProdBaseUrl
        Dim polling = StartPolling()
        Try
            Dim json = File.ReadAllText(JsonPath)
            Dim xml = File.ReadAllText(XmlPath)
            ' Minimizing hides the window to the tray, where the notify icon text below reports
            ' the polling state.
            polling.WindowState = FormWindowState.Minimized
            WaitFor(Function() Not polling.Visible)

            Pause(polling)
            ' For a game id the stub does not hold, its game routes answer 404, and the tick must
            ' skip the export rather than write partial files.
            AppSettings.Default.selectedGameGUID = "no-such-game"
            polling.tmrPoll.Enabled = True
            WaitFor(Function() polling.txtDebug.Text.Contains("Export skipped"))
            Assert.Contains("returned HTTP 404", polling.txtDebug.Text)
            Assert.Equal("gartaNo Polling — URL error; export paused", polling.notifyIcon.Text)

            Pause(polling)
            polling.txtDebug.Clear()
            AppSettings.Default.selectedGameGUID = Session.RamsAtOtters
            ' With Prod on Staging's dead port no HTTP reply comes back; this is logged as could
            ' not load, and the last good export files must stay as they were.
            AppSettings.Default("ProdBaseUrl") = AppSettings.Default.StagingBaseUrl
            polling.tmrPoll.Enabled = True
            WaitFor(Function() polling.txtDebug.Text.Contains("Export skipped"))
            Assert.Contains("could not load", polling.txtDebug.Text)
            Assert.Equal(json, File.ReadAllText(JsonPath))
            Assert.Equal(xml, File.ReadAllText(XmlPath))

            Pause(polling)
            AppSettings.Default("ProdBaseUrl") = prod
            polling.tmrPoll.Enabled = True
            ' Once a tick succeeds again, the tray text drops its error suffix.
            WaitFor(Function() polling.notifyIcon.Text = "gartaNo Polling")
        Finally
            ' Settings are shared by every test in the session, so the Prod address is restored
            ' even when an assertion fails.
            AppSettings.Default("ProdBaseUrl") = prod
            StopPolling(polling)
        End Try
    End Sub

    <Fact>
    Public Sub ControlsPauseClearOpenTheFolderAndUseTheTray()
        _session.SelectGame()
        Dim polling = StartPolling()
        Try
            polling.btnPauseResumeTimer.PerformClick()
            Assert.False(polling.tmrPoll.Enabled)
            Pause(polling)
            polling.btnClearDebug.PerformClick()
            Assert.Equal("", polling.txtDebug.Text)

            ' Deleting the folder first checks that Open export recreates it instead of logging a
            ' failure.
            Directory.Delete(_session.ExportDir, True)
            polling.btnOpenExport.PerformClick()
            Assert.True(Directory.Exists(_session.ExportDir))
            Assert.DoesNotContain("failed", polling.txtDebug.Text)

            polling.btnPauseResumeTimer.PerformClick()
            Assert.True(polling.tmrPoll.Enabled)

            polling.WindowState = FormWindowState.Minimized
            WaitFor(Function() Not polling.Visible)
            Assert.True(polling.notifyIcon.Visible)
            ' Under Mono, Show raises Resize while the window is still minimized, which hides it again, so
            ' only the restored state is checked here.
            Invoke(polling, "notifyIcon_Click", polling.notifyIcon, EventArgs.Empty)
            ' The tray icon's private Click handler, called above by reflection because a tray
            ' icon cannot be clicked from code, must bring the window back to Normal.
            WaitFor(Function() polling.WindowState = FormWindowState.Normal)
        Finally
            StopPolling(polling)
        End Try
    End Sub

    <Fact>
    Public Sub OnDeckWrapsFromTheLastSlotToTheFirst()
        ' The anchor must match the data file's text exactly, line break and five spaces included;
        ' UseData asserts that it is there, so a reformatted file fails here.
        Dim anchor = """batter"": {" & vbLf & "     ""playerId"": """
        ' With the other player made the current batter, the test expects the first slot's player
        ' on deck, so the order wraps past the last slot.
        _session.UseData(anchor & Session.PeteParker, anchor & Session.UmarWalsh)
        _session.SelectGame()
        StopPolling(StartPolling())
        Assert.Equal("Marco Moreno", ExportedGame().Element("latest").Element("onDeck").Value)
    End Sub

    <Fact>
    Public Sub BoxScoreSubTakesTheSharedSlotAndIsMarkedOnlyWhenAsked()
        ' Each pass calls SelectGame, which deletes the export folder, so the second pass reads
        ' only files from its own run.
        For Each noteSubs In {False, True}
            _session.SelectGame(noteSubs:=noteSubs)
            StopPolling(StartPolling())
            Dim game = ExportedGame()
            ' This substitute is expected to hold slot 7 and to get an asterisk only when
            ' NoteLineUpSub is on; its rosterId is its name plus the first eight characters of its
            ' guid.
            Dim kyle = Player(game, "homeTeam", "558dfca9-b293-aa30-94bd-9f16007f96b1")
            Assert.Equal("7", kyle.Element("lineUpSlot").Value)
            Assert.Equal(If(noteSubs, "Kyle Keller*", "Kyle Keller"), kyle.Element("name").Value)
            Assert.Equal("Kyle Keller [558dfca9]", kyle.Element("rosterId").Value)
            ' The other player who held that slot in the box score is expected to have no
            ' lineUpSlot element at all.
            Assert.Null(Player(game, "homeTeam", "6fea71ab-ef1d-aa6a-fc97-63f47d9069b7").Element("lineUpSlot"))
        Next
    End Sub
End Class
