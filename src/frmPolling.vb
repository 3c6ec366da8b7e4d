Imports System.ComponentModel
Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Timer-driven poller for one game. It caches both rosters, folds in lineup, seasonal and box
''' score stats, and marks the batter and on-deck player from the latest snapshot. It writes
''' EXPORT.json and EXPORT.xml only after a tick in which no call failed at the transport level or
''' with a latched HTTP error.
''' </summary>
Public Class frmPolling

    ' In-memory debug log is capped at this many lines; older lines are
    ' discarded so the form stays responsive over a long match.
    Private Const MaxDebugLines As Integer = 1000

    ' Full data cycle (every roster + lineup + seasonal stats) runs on a
    ' slower cadence.  Each tick in between runs only "latest" + box score
    ' + recompute + export.
    Private Shared ReadOnly FullCycleInterval As TimeSpan = TimeSpan.FromSeconds(60)

    ' In-memory roster cache for the current game.  Rosters are fetched once
    ' per game and stay resident so per-player stats endpoints can walk them;
    ' no JSON export is written for the roster itself anymore.
    Private _homeRoster As HomeRoster
    ''' <summary>
    ''' Both caches stay Nothing until the first successful players fetch for that side. The lineup,
    ''' seasonal stats and box score steps all need both to be loaded.
    ''' </summary>
    Private _awayRoster As AwayRoster

    ' Most recently fetched latest-score snapshot.  Held in memory so the
    ' later recompute (AtBat / OnDeck on each roster) and export pass can
    ' both consume it without reading from disk.
    Private _latest As Latest

    ' Re-entrancy guard: if the previous tick is still fetching, skip this
    ' tick so we don't overlap requests or reorder writes to the debug log.
    Private _cycleRunning As Boolean

    ' Counts how many ticks have fired; shown in the cycle log lines.
    Private _tickCount As Integer

    ' Wall-clock time of the last full (all players + all stats) cycle.
    ' Tick triggers a full when now - this >= FullCycleInterval.
    Private _lastFullCycleUtc As DateTime = DateTime.MinValue

    ' Set when any API call in the current cycle fails (HTTP error, network
    ' exception).  Drives the "don't update export files on error" safety
    ' gate: JSON/XML exports are skipped, the tray text flips to an error
    ' state, and a bubble notification is shown once per error episode.
    Private _urlFailed As Boolean

    ' Normal tray icon captured when the form loads.  Restored when
    ' errors clear.
    Private _normalTrayIcon As Icon

    ' Latches once an error bubble has been shown in the current error
    ' episode; cleared when the tray transitions back to normal.
    Private _trayErrorActive As Boolean

    Private Sub frmPolling_Load(sender As Object, e As EventArgs) _
        Handles MyBase.Load

        ' The form icon replaces the designer's tray icon. The system application icon is the
        ' fallback when the form has none.
        notifyIcon.Icon = Me.Icon
        If notifyIcon.Icon Is Nothing Then notifyIcon.Icon = System.Drawing.SystemIcons.Application

        ' Captured after the fallback, so it holds whichever icon the tray actually shows.
        _normalTrayIcon = notifyIcon.Icon

        ' txtDebug.AppendText can grow indefinitely; MaxLength=0 = no
        ' character-count limit.  We trim by line count below instead.
        txtDebug.MaxLength = 0

        ' Timer is already paused in the designer; start it now that all
        ' state is initialised and the form is fully loaded.
        tmrPoll.Enabled = True
        Log($"Polling timer started (every {tmrPoll.Interval \ MaxDebugLines}s).")

        Me.Text = $"Polling v{My.Application.Info.Version}"

        lblDebug.Text = $"Debug:{My.Settings.Debug}"
    End Sub

    Private Sub frmPolling_Resize(sender As Object, e As EventArgs) _
        Handles Me.Resize

        ' Minimizing moves the app to the tray. ShowTrayError only acts in this hidden state.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then

            ' Hide the form and show the icon in the system tray.
            Me.Hide()
            Me.notifyIcon.Visible = True

        End If

    End Sub

    Private Sub notifyIcon_Click(sender As Object, e As EventArgs) _
        Handles notifyIcon.Click

        ' Restore the form.
        Me.notifyIcon.Visible = False
        Me.Show()
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Activate()

    End Sub

    ''' <summary>
    ''' Append a timestamped line to the debug log.  Safe to call from
    ''' any thread — marshals to the UI thread when needed.
    ''' </summary>
    Public Sub Log(message As String)
        If txtDebug Is Nothing Then Return

        Dim line = $"{DateTime.Now:HH:mm:ss.fff}  {message}"

        If txtDebug.InvokeRequired Then
            ' BeginInvoke queues the append and returns at once, so a background caller never
            ' waits on the UI thread.
            txtDebug.BeginInvoke(New Action(Sub() AppendDebugLine(line)))
        Else
            AppendDebugLine(line)
        End If
    End Sub

    Private Sub AppendDebugLine(line As String)
        txtDebug.AppendText(line & Environment.NewLine)

        ' Keep only the last MaxDebugLines.  Environment.NewLine (CRLF on
        ' Windows) is what Lines splits on, so the count is exact.
        Dim lines = txtDebug.Lines
        ' Example: when the box reaches 1,001 lines, the oldest is dropped and the newest 1,000
        ' are written back.
        If lines.Length > MaxDebugLines Then
            Dim trimmed(MaxDebugLines - 1) As String
            Array.Copy(lines, lines.Length - MaxDebugLines, trimmed, 0, MaxDebugLines)
            txtDebug.Lines = trimmed
        End If

        ' Keep the most recent line visible.
        txtDebug.SelectionStart = txtDebug.TextLength
        txtDebug.ScrollToCaret()
    End Sub

    Private Sub btnClearDebug_Click(sender As Object, e As EventArgs) _
        Handles btnClearDebug.Click

        txtDebug.Clear()

    End Sub

    Private Sub btnOpenExport_Click(sender As Object, e As EventArgs) _
        Handles btnOpenExport.Click

        ' This is the same folder that RunExport and the debug dumps write to.
        Dim exportDir = IO.Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
            "ObraVia", "gartaNo")

        Try
            ' Created first so the button opens the right place even before the first export has
            ' been written.
            Directory.CreateDirectory(exportDir)
            Process.Start("explorer.exe", exportDir)
        Catch ex As Exception
            Log($"Open Export Folder failed: {ex.Message}")
        End Try

    End Sub

    ''' <summary>
    ''' Fold an incoming roster snapshot into <paramref name="existing"/>
    ''' by <c>Guid</c>.  Existing player objects keep their identity so
    ''' other fields (AtBat, SeasonalStats, Seasonal/InGame stats) are
    ''' preserved across refreshes.  Used for both the Home and Away
    ''' rosters, which share the same player shape.
    ''' </summary>
    Private Shared Sub MergeRoster(existing As List(Of Player),
                                   incoming As IEnumerable(Of Player))
        ' A missing list on either side makes this a no-op.
        If existing Is Nothing OrElse incoming Is Nothing Then Return

        Dim byGuid As New Dictionary(Of String, Player)(StringComparer.OrdinalIgnoreCase)
        For Each p In existing
            ' Guids compare case-insensitively. If the cache already holds a duplicate Guid, the
            ' first occurrence is the one that gets updated.
            If p IsNot Nothing AndAlso Not String.IsNullOrEmpty(p.Guid) AndAlso
               Not byGuid.ContainsKey(p.Guid) Then
                byGuid(p.Guid) = p
            End If
        Next

        For Each p In incoming
            If p Is Nothing OrElse String.IsNullOrEmpty(p.Guid) Then Continue For

            Dim existingPlayer As Player = Nothing
            If byGuid.TryGetValue(p.Guid, existingPlayer) Then
                ' Only base fields are copied, so LineUpSlot, AtBat and the seasonal and in-game
                ' stats survive a roster refresh. Name is overwritten, which drops any sub
                ' asterisk until the box score lineup runs again later in the same full cycle.
                CopyBaseFields(existingPlayer, p)
            Else
                ' Players are only ever added, never removed. Anyone missing from a later roster
                ' response, including lineup shell players, stays in the cache.
                existing.Add(p)
                ' Registering the new player means a duplicate Guid later in the same response
                ' updates this object instead of adding a second copy.
                byGuid(p.Guid) = p
            End If
        Next
    End Sub

    Private Shared Sub CopyBaseFields(target As Player, source As Player)
        If target Is Nothing OrElse source Is Nothing Then Return
        target.Guid = source.Guid
        target.Name = source.Name
        target.PositionGroup = source.PositionGroup
        target.Teams = source.Teams
        target.Number = source.Number
        target.Bats = source.Bats
        target.ThrowsHand = source.ThrowsHand
        target.Height = source.Height
        target.Weight = source.Weight
        target.Active = source.Active
    End Sub

    ''' <summary>
    ''' Log a concise one-line summary of what's in the latest-score snapshot:
    ''' current game state (half, inning, B-S-O), which players are at the
    ''' plate / on the mound, and the current score.
    ''' </summary>
    Private Sub LogLatestDetail(latest As Latest)
        LogLatestTeam("HOME", latest.Teams?.Home)
        LogLatestTeam("AWAY", latest.Teams?.Away)

        Dim gs = latest.GameStatus
        If gs Is Nothing Then
            Log("  Latest state: (no gameStatus node)")
        Else
            Log($"  Latest state: {If(gs.InningHalf, "?")} " &
                $"{gs.CurrentInning}  B-S-O {gs.Balls}-{gs.Strikes}-{gs.Outs}  " &
                $"bases {BaseStateText(latest.BaseState)}")
        End If

        Log($"  Latest batter:  {LatestPlayerText(latest.Batter)}")
        Log($"  Latest pitcher: {LatestPlayerText(latest.Pitcher)}")
    End Sub

    Private Sub LogLatestTeam(label As String, team As LatestTeam)
        If team Is Nothing Then
            Log($"  Latest {label}: (no team node)")
            Return
        End If
        Log($"  Latest {label}: {If(team.ShortName, If(team.Name, "?"))} " &
            $"R={team.Runs} H={team.Hits} E={team.Errors} LOB={team.Lob}")
    End Sub

    Private Shared Function BaseStateText(bases As LatestBaseState) As String
        If bases Is Nothing Then Return "(no baseState node)"
        Return $"1B:{If(bases.B1, "X", "-")} 2B:{If(bases.B2, "X", "-")} " &
               $"3B:{If(bases.B3, "X", "-")}"
    End Function

    Private Shared Function LatestPlayerText(p As LatestPlayer) As String
        If p Is Nothing Then Return "(none)"
        ' Falls back to PlayerId, then "?", when both name parts are blank.
        Dim displayName = (p.FirstName & " " & p.LastName).Trim
        If displayName.Length = 0 Then displayName = If(p.PlayerId, "?")
        Return $"{displayName} #{p.JerseyNumber}{If(String.IsNullOrEmpty(p.Position), "", " (" & p.Position & ")")}"
    End Function

    Private Sub ApplyAtBatToRosters()
        ' Mark AtBat on whichever player is currently at the plate, on
        ' both rosters.  Clears the flag on everyone else so only one
        ' player is at batter at a time, and also recomputes OnDeck from
        ' the batting-order element that follows the current batter's.
        Dim batterId = _latest?.Batter?.PlayerId
        ' With no snapshot or no batter, every player's AtBat is set False and on-deck is cleared.
        Dim hasBatter = Not String.IsNullOrEmpty(batterId)
        Dim matched As Integer = 0

        ' Track the at-bat player and which roster they're on so we can
        ' compute on-deck using that roster's batting order.
        Dim atBatPlayer As Player = Nothing
        Dim atBatRoster As List(Of Player) = Nothing

        If _homeRoster IsNot Nothing Then
            For Each p In _homeRoster
                Dim isAtBat = hasBatter AndAlso
                              String.Equals(p.Guid, batterId, StringComparison.OrdinalIgnoreCase)
                p.AtBat = isAtBat
                If isAtBat Then
                    matched += 1
                    atBatPlayer = p
                    atBatRoster = _homeRoster
                End If
            Next
        End If

        If _awayRoster IsNot Nothing Then
            For Each p In _awayRoster
                Dim isAtBat = hasBatter AndAlso
                              String.Equals(p.Guid, batterId, StringComparison.OrdinalIgnoreCase)
                p.AtBat = isAtBat
                If isAtBat Then
                    matched += 1
                    atBatPlayer = p
                    ' If the same Guid is on both rosters, both players are flagged, matched
                    ' becomes 2, and the away roster is the one used for on-deck.
                    atBatRoster = _awayRoster
                End If
            Next
        End If

        ApplyOnDeckBatter(atBatPlayer, atBatRoster)

        If hasBatter Then
            Log($"AtBat: batter {batterId} matched {matched} roster player(s).")
        Else
            Log("AtBat: no current batter in latest snapshot — AtBat cleared on all players.")
        End If
    End Sub

    Private Sub ApplyOnDeckBatter(batter As Player, battingRoster As List(Of Player))
        ' OnDeck is set on the latest snapshot from the batter's lineUpSlot:
        ' the on-deck player is whoever holds the next lineup slot on the
        ' batting side, wrapping from the last slot back to the first.
        '
        ' Filter battingRoster to players that actually HAVE a lineUpSlot
        ' — non-participating roster members (e.g. a player who never
        ' entered the game) have no lineUpSlot and must not appear in
        ' this slot set.
        If _latest Is Nothing Then Return
        ' OnDeck is cleared before any early return below, so every path that cannot find a next
        ' batter leaves OnDeck and OnDeckId empty in the snapshot that gets exported.
        _latest.OnDeck = Nothing
        _latest.OnDeckId = Nothing

        If batter Is Nothing OrElse battingRoster Is Nothing Then Return

        Dim slots = battingRoster.
                    Where(Function(p) p.LineUpSlot.HasValue).
                    OrderBy(Function(p) p.LineUpSlot.Value).
                    ToList
        If slots.Count = 0 Then
            ' No one on this side has a lineUpSlot assigned yet — no
            ' lineup data to advance from.
            Return
        End If

        Dim batterIndex = slots.FindIndex(
            Function(p) String.Equals(p.Guid, batter.Guid,
                                      StringComparison.OrdinalIgnoreCase))

        If batterIndex < 0 Then
            ' The batter is at the plate but has no lineUpSlot (e.g. a
            ' substitute not yet in the lineup data, or the lineup fetch
            ' hasn't landed yet).  Leave on-deck alone.
            Log("OnDeck: current batter has no lineup slot — on-deck not set.")
            Return
        End If

        ' Indexing is by position in the sorted list, not by slot number, so gaps in the numbering
        ' do not matter. With nine slotted players and the batter at index 8, (8 + 1) Mod 9 = 0
        ' wraps to the first slot.
        Dim onDeck = slots((batterIndex + 1) Mod slots.Count)
        _latest.OnDeck = onDeck.Name
        _latest.OnDeckId = onDeck.RosterID
        Log($"OnDeck: {onDeck.Name} (slot {onDeck.LineUpSlot.ToString}).")

    End Sub

    ''' <summary>
    ''' Stamp each box score lineup entry's slot onto the matching roster
    ''' player's LineUpSlot and count the substitutes among them.  The box
    ''' score lineup carries an explicit IsSub flag on each entry, so when a
    ''' substitute shares a slot number with a starter, the box score tells
    ''' us which of them is playing right now.
    ''' 
    ''' When the My.Settings toggle <c>NoteLineUpSub</c> is set, also
    ''' annotate the roster player's Name with <c>*</c> for each
    ''' substitute so <c>{player.Name}</c> display tags show a readable
    ''' SUB indicator without any extra code at the display layer.
    ''' Idempotent: the guard on <c>EndsWith("*")</c> means a player who
    ''' keeps appearing as a sub across box score refreshes never
    ''' accumulates multiple asterisks.
    ''' 
    ''' Also clears LineUpSlot on any other roster player that still
    ''' holds the slot number, since a slot is a single physical position
    ''' at a given moment.  Without this two players could share a slot,
    ''' which harms sorting and the on-deck calculation downstream.
    ''' 
    ''' Returns the number of sub entries matched on the roster.
    ''' </summary>
    Private Shared Function ApplyBoxScoreLineupToRoster(
            slots As List(Of BoxScoreLineupSlot),
            roster As List(Of Player)) As Integer

        If slots Is Nothing OrElse slots.Count = 0 OrElse roster Is Nothing Then Return 0

        Dim noteSubs As Boolean = My.Settings.NoteLineUpSub
        Dim applied As Integer = 0
        ' Entries are processed in list order, so when two entries share a slot number the later
        ' one ends up holding it.
        For Each slot In slots
            If String.IsNullOrEmpty(slot.PlayerId) Then Continue For

            Dim target = roster.FirstOrDefault(
                Function(p) String.Equals(p.Guid, slot.PlayerId,
                                          StringComparison.OrdinalIgnoreCase))

            ' A slot is a single physical position, so clear any other
            ' roster player that still holds this slot number.
            For Each p In roster
                ' The clear runs even when target is Nothing, so a box score entry for a player
                ' not on this roster still empties that slot number here.
                If p IsNot target AndAlso p.LineUpSlot IsNot Nothing AndAlso
                   p.LineUpSlot.Value = slot.Slot Then
                    p.LineUpSlot = Nothing
                End If
            Next

            If target IsNot Nothing Then
                target.LineUpSlot = slot.Slot
                If slot.IsSub Then
                    ' Counts matched sub entries, not distinct players.
                    applied += 1
                    ' Tag the roster player name so the display's
                    ' {player.Name} shows an indicator without any
                    ' extra code at the display layer.
                    If noteSubs AndAlso
                       Not String.IsNullOrEmpty(target.Name) AndAlso
                       Not target.Name.EndsWith("*") Then
                        ' The asterisk is only ever appended here. It goes away only when a
                        ' full-cycle roster refresh overwrites Name through CopyBaseFields.
                        target.Name &= "*"
                    End If
                End If
            End If
        Next
        Return applied
    End Function

    ''' <summary>
    ''' Populate each roster player's four InGame stat blocks from the
    ''' live "overall" stat line in the box score.  Keyed on Player.Guid
    ''' matched against box.Players entries (keyed on playerID).  Returns
    ''' the number of roster players successfully matched so the caller
    ''' can log a useful summary.
    ''' </summary>
    Private Shared Function ApplyInGameStats(roster As IEnumerable(Of Player),
                                             box As BoxScore) As Integer

        If roster Is Nothing OrElse box Is Nothing Then Return 0

        Dim matched As Integer = 0
        For Each p In roster
            If p Is Nothing OrElse String.IsNullOrEmpty(p.Guid) Then Continue For

            Dim stats As PlayerStats = Nothing
            ' Players absent from the box score keep whatever in-game stats they had before.
            If box.Players.TryGetValue(p.Guid, stats) Then
                ' Each block is Nothing when the stats have no such section.
                p.InGameBattingStats = stats.Batting?.Overall
                p.InGameRunningStats = stats.Running?.Overall
                p.InGameFieldingStats = stats.Fielding?.Overall
                p.InGamePitchingStats = stats.Pitching?.Overall
                matched += 1
            End If
        Next
        Return matched
    End Function

    ''' <summary>
    ''' Walk the lineup slot list for a side and stamp LineUpSlot on the
    ''' matching roster player by Guid.  Every player on the side's roster
    ''' is first cleared of LineUpSlot so players not in the order
    ''' (subs/PRs) don't carry a stale slot from a prior lineup fetch.
    ''' When a slot arrives for a playerId that the roster fetch hasn't
    ''' surfaced yet (rare — late-arriving sub or newly added player) a new
    ''' player is appended so the slot isn't lost.
    ''' </summary>
    Private Sub ApplyLineupSlotsToRoster(side As LineupSide,
                                         roster As List(Of Player),
                                         ByRef matched As Integer,
                                         ByRef added As Integer)
        matched = 0
        added = 0

        If roster Is Nothing Then Return

        ' Cleared up front so a successful lineup response is authoritative. A failed lineup fetch
        ' never reaches here, so prior slots stay in place.
        For Each p In roster
            p.LineUpSlot = Nothing
        Next

        If side Is Nothing OrElse side.Payload Is Nothing OrElse
           side.Payload.Slots Is Nothing Then Return

        For Each slot In side.Payload.Slots
            If String.IsNullOrEmpty(slot.PlayerId) Then Continue For

            Dim match = roster.FirstOrDefault(
                Function(p) String.Equals(p.Guid, slot.PlayerId, StringComparison.OrdinalIgnoreCase))

            If match IsNot Nothing Then
                match.LineUpSlot = slot.Slot
                matched += 1
            Else
                ' Slot references a playerId the roster fetch did not return.
                ' Append a shell player so the slot is preserved for export.
                Dim shellPlayer = New Player With {.Guid = slot.PlayerId, .LineUpSlot = slot.Slot}
                If slot.Player IsNot Nothing Then
                    Dim first = If(slot.Player.FirstName, "")
                    Dim last = If(slot.Player.LastName, "")
                    shellPlayer.Name = (first & " " & last).Trim
                    shellPlayer.Number = slot.Player.JerseyNumber.ToString
                    shellPlayer.Bats = slot.Player.Bats
                    shellPlayer.ThrowsHand = slot.Player.ThrowsHand
                End If
                roster.Add(shellPlayer)
                added += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Build the appropriate log message for a failed API call (distinguishing
    ''' "couldn't connect" from "server returned an HTTP error"), and latch
    ''' the cycle-wide failure flag so the export pass can be suppressed.
    ''' Any URL failure means this cycle's snapshot cannot be trusted fully,
    ''' so exports are skipped until a subsequent tick succeeds.
    ''' </summary>
    Private Sub ReportApiFailure(label As String, result As ApiResult)

        ' StatusCode 0 means no HTTP response came back, so the body is appended as detail instead
        ' of a status line.
        If result.StatusCode = 0 Then
            Log($"  ERROR {label}: could not load {result.Url} — {result.ReasonPhrase}{FirstLineSuffix(result.Body)}")
        Else
            Log($"  ERROR {label}: {result.Url} returned HTTP {result.StatusCode} {result.ReasonPhrase}")
        End If

        ' The flag is reset at the start of each tick, so one failing call suppresses exports for
        ' the rest of that tick only.
        _urlFailed = True
    End Sub

    ''' <summary>
    ''' Format a short, single-line suffix from the response body so the
    ''' debug log shows the API's error message without dumping paragraphs.
    ''' </summary>
    Private Shared Function FirstLineSuffix(text As String) As String
        If String.IsNullOrEmpty(text) Then Return ""
        Dim idx = text.IndexOfAny({Chr(13), Chr(10)})
        ' Example: "Timeout\r\ndetails" gives ": Timeout", and a 250-character first line is cut
        ' to 200 characters plus "…". A blank or whitespace-only first line yields "".
        Dim first = (If(idx >= 0, text.Substring(0, idx), text)).Trim
        If first.Length = 0 Then Return ""
        If first.Length > 200 Then first = first.Substring(0, 200) & "…"
        Return $": {first}"
    End Function

    ''' <summary>
    ''' Gate export on the absence of URL failures.  Any error in the
    ''' current cycle suppresses JSON/XML writes and the file swap; the
    ''' tray icon and notification signal the error state.
    ''' </summary>
    Private Sub ExportIfClean()
        If _urlFailed Then
            Log("Export skipped — a URL failed this cycle; EXPORT.json and EXPORT.xml left unchanged.")
            ShowTrayError()
            Return
        End If

        ClearTrayError()
        RunExport()
    End Sub

    Private Sub ShowTrayError()
        ' No warning appears while the form is on screen. The latch stays clear in that case, so
        ' the balloon can still appear once the form is minimized to the tray and the error
        ' persists.
        If Me.Visible Then Return
        notifyIcon.Visible = True
        notifyIcon.Text = "gartaNo Polling — URL error; export paused"
        ' At most one balloon per error episode, while the tray text is set on every failed tick.
        If _trayErrorActive Then Return

        _trayErrorActive = True
        notifyIcon.ShowBalloonTip(10000,
                                  "gartaNo Polling — Error",
                                  "A URL failed. EXPORT.json and EXPORT.xml were left unchanged.",
                                  ToolTipIcon.Error)
    End Sub

    Private Sub ClearTrayError()
        ' There is nothing to undo unless an error was shown, so a clean export while no error is
        ' active leaves the tray untouched.
        If Not _trayErrorActive Then Return
        _trayErrorActive = False
        If _normalTrayIcon IsNot Nothing Then notifyIcon.Icon = _normalTrayIcon
        notifyIcon.Text = "gartaNo Polling"
    End Sub

    Private Sub RunExport()
        Dim homeRoster As New List(Of Player)
        ' These are shallow copies: the exported lists hold the same Player instances as the
        ' cache. A roster that was never loaded exports as an empty list, not as Nothing.
        If _homeRoster IsNot Nothing Then homeRoster.AddRange(_homeRoster)
        Dim awayRoster As New List(Of Player)
        If _awayRoster IsNot Nothing Then awayRoster.AddRange(_awayRoster)

        Dim payload = New ExportData With {
            .Game = New ExportGame With {
                .GameGuid = My.Settings.selectedGameGUID,
                .HomeTeam = New ExportTeam With {
                    .Id = My.Settings.selectedHomeTeamId,
                    .Name = My.Settings.currentHomeTeamName,
                    .Roster = homeRoster
                },
                .AwayTeam = New ExportTeam With {
                    .Id = My.Settings.selectedAwayTeamId,
                    .Name = My.Settings.currentAwayTeamName,
                    .Roster = awayRoster
                },
                .Latest = _latest
            }
        }

        Dim exportDir = IO.Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
            "ObraVia", "gartaNo")
        Directory.CreateDirectory(exportDir)

        ' Write both formats to EXPORT_TEMP.* first.  Then for each format
        ' compare the temp to the official; only promote the temp when the
        ' content actually differs, so consumers of EXPORT.json / EXPORT.xml
        ' don't see a file-replace event on unchanged data.
        Dim jsonContent = ApiClient.PrettyJson(ExportData.Serialize(payload))
        Dim jsonTempPath = IO.Path.Combine(exportDir, "EXPORT_TEMP.json")
        Dim jsonFinalPath = IO.Path.Combine(exportDir, "EXPORT.json")
        ' Both temp files are written before either is promoted, so a serialization or write
        ' failure before promotion leaves both official files unchanged.
        File.WriteAllText(jsonTempPath, jsonContent)

        Dim xmlContent = ExportData.SerializeXml(payload)
        Dim xmlTempPath = IO.Path.Combine(exportDir, "EXPORT_TEMP.xml")
        Dim xmlFinalPath = IO.Path.Combine(exportDir, "EXPORT.xml")
        File.WriteAllText(xmlTempPath, xmlContent)

        Dim jsonChanged = PromoteIfChanged(jsonTempPath, jsonFinalPath)
        Dim xmlChanged = PromoteIfChanged(xmlTempPath, xmlFinalPath)

        Log($"{If(jsonChanged, "Updated: ", "Unchanged: ")}{jsonFinalPath}")
        Log($"{If(xmlChanged, "Updated: ", "Unchanged: ")}{xmlFinalPath}")
    End Sub

    ''' <summary>
    ''' Compare a freshly written temp file against its official counterpart
    ''' and promote the temp only when content differs (or the official
    ''' doesn't exist yet).  When the temp is a duplicate, delete it so
    ''' the official file is left untouched.  Returns True if the official
    ''' file was replaced, False if the temp was discarded.
    ''' </summary>
    Private Function PromoteIfChanged(tempPath As String, finalPath As String) As Boolean
        ' A missing official file always promotes the temp.
        If File.Exists(finalPath) AndAlso FilesEqual(tempPath, finalPath) Then
            File.Delete(tempPath)
            Return False
        End If

        ' File.Move on .NET Framework throws when the destination exists, so the official file is
        ' deleted first. Between these two calls the official file does not exist.
        If File.Exists(finalPath) Then File.Delete(finalPath)
        File.Move(tempPath, finalPath)
        Return True
    End Function

    ''' <summary>
    ''' Byte-for-byte comparison of two files.  Size check first to
    ''' short-circuit on length mismatches before reading the full contents.
    ''' </summary>
    Private Function FilesEqual(pathA As String, pathB As String) As Boolean
        Dim infoA As New FileInfo(pathA)
        Dim infoB As New FileInfo(pathB)
        ' Past this check both files have the same length, so the loop can index bytesB within
        ' bytesA's bounds.
        If infoA.Length <> infoB.Length Then Return False

        Dim bytesA = File.ReadAllBytes(pathA)
        Dim bytesB = File.ReadAllBytes(pathB)

        For i As Integer = 0 To bytesA.Length - 1
            If bytesA(i) <> bytesB(i) Then Return False
        Next

        Return True
    End Function


#Region "Debug"
    Private Sub btnPauseResumeTimer_Click(sender As Object, e As EventArgs) Handles btnPauseResumeTimer.Click

        tmrPoll.Enabled = Not tmrPoll.Enabled
        Log($"Timer Enabled = {tmrPoll.Enabled}")

    End Sub
#End Region

    Private Async Sub tmrPoll_Tick(sender As Object, e As EventArgs) Handles tmrPoll.Tick
        ' Re-entrancy guard — if the previous tick is still fetching, this
        ' tick is skipped rather than allowed to overlap.
        If _cycleRunning Then
            Log("Tick skipped — previous cycle still running.")
            Return
        End If

        ' The handler is Async Sub, so the timer keeps raising Tick while this cycle awaits.
        ' Continuations resume on the UI thread, which is why a plain Boolean with no locking is
        ' enough to keep cycles from overlapping.
        _cycleRunning = True
        Try
            ' Cadence: run a full scrape (every roster + every stat) first
            ' and every FullCycleInterval thereafter; every other tick runs
            ' the latest-only refresh.
            _tickCount += 1
            ' Fresh cycle — assume every call will succeed until proven
            ' otherwise.  Any failures during this tick will latch the
            ' flag so the export pass is suppressed.
            _urlFailed = False
            Dim elapsed = DateTime.UtcNow - _lastFullCycleUtc
            ' _lastFullCycleUtc starts at DateTime.MinValue, so the first tick always takes this
            ' branch. With the designer's 5000 ms interval and a 60 s full interval, about every
            ' twelfth tick is a full cycle. Slow full cycles stretch this further, because ticks
            ' that fire meanwhile are skipped.
            If elapsed >= FullCycleInterval Then
                ' Stamped at the start of the cycle, so the interval runs start to start. A full
                ' cycle that fails part-way is not retried until the next interval has elapsed.
                _lastFullCycleUtc = DateTime.UtcNow
                Log("--- Poll cycle start (full, tick " & _tickCount & ") ---")
                ' Order matters here. Both rosters must exist before the lineup can stamp slots on
                ' them, and the seasonal stats walk the merged rosters. The latest snapshot must
                ' also be fetched before AtBat and OnDeck are recomputed from it.
                Await GetHomePlayersAsync()
                Await GetAwayPlayersAsync()
                Await GetLineupAsync()
                Await FetchAllRosterStatsAsync()
                Await GetLatestScoreAsync()
                ' OnDeck is computed from the slots already on the rosters. The box score lineup
                ' applied in the next step only affects on-deck from the following tick.
                ApplyAtBatToRosters()
                Await FetchAndApplyPlayerInGameStatsAsync()
                ExportIfClean()
                Log("--- Poll cycle end ---")
            Else
                ' Example: 45 s after the last full cycle this logs "next full in 15s". Math.Max
                ' keeps the figure from going negative.
                Dim nextFullInSec = CInt(Math.Max(
                    0, (FullCycleInterval - elapsed).TotalSeconds))
                Log("--- Poll cycle start (latest only, tick " & _tickCount &
                    ", next full in " & nextFullInSec & "s) ---")
                Await GetLatestScoreAsync()
                ApplyAtBatToRosters()
                Await FetchAndApplyPlayerInGameStatsAsync()
                ExportIfClean()
                Log("--- Poll cycle end ---")
            End If
        Catch ex As Exception
            ' An exception skips ExportIfClean, so EXPORT.json and EXPORT.xml stay as they were
            ' for this tick.
            Log($"Poll cycle error: {ex.Message}")
        Finally
            ' Released in Finally so an exception anywhere in the cycle cannot leave every later
            ' tick skipped.
            _cycleRunning = False
        End Try
    End Sub

    Private Async Function GetLineupAsync() As System.Threading.Tasks.Task

        Dim gameGuid = My.Settings.selectedGameGUID
        If String.IsNullOrEmpty(gameGuid) Then
            Log("Get Lineup: no game selected.")
            Return
        End If

        Dim endpoint = $"/public/games/{gameGuid}/lineup"
        Log($"GET {endpoint}")

        ' A failed lineup fetch returns before any slots are touched.
        Dim res = Await ApiClient.GetAsync(ApiClient.ApiEnvironment.Prod, endpoint)

        Log($"  -> HTTP {res.StatusCode} {res.ReasonPhrase} ({If(res.Body, "").Length} bytes)")

        If Not res.IsSuccess Then
            ReportApiFailure("Lineup", res)
            Return
        End If

        If My.Settings.Debug Then
            Dim debugDir = IO.Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                "ObraVia", "gartaNo")
            Directory.CreateDirectory(debugDir)
            Dim debugPath = IO.Path.Combine(debugDir, "lineup.json")
            ' Each debug dump overwrites the same file on every call.
            File.WriteAllText(debugPath, res.Body)
            Log($"  saved: {debugPath}")
        End If

        Dim parsedLineup = Lineup.Parse(res.Body)
        Dim homeCount = If(parsedLineup?.Home?.Payload?.Slots?.Count, 0)
        Dim awayCount = If(parsedLineup?.Away?.Payload?.Slots?.Count, 0)

        Dim homeMatched = 0, homeAdded = 0, awayMatched = 0, awayAdded = 0
        ' Both rosters must be loaded. Otherwise neither side is stamped and the slots are only
        ' counted.
        If _homeRoster Is Nothing OrElse _awayRoster Is Nothing Then
            Log($"  lineup parsed: home={homeCount} slots, away={awayCount} slots (no roster loaded yet)")
        Else
            ApplyLineupSlotsToRoster(parsedLineup?.Home, _homeRoster, homeMatched, homeAdded)
            ApplyLineupSlotsToRoster(parsedLineup?.Away, _awayRoster, awayMatched, awayAdded)
            Log($"  lineup parsed: home={homeCount} slots (matched {homeMatched}, added {homeAdded}), " &
                $"away={awayCount} slots (matched {awayMatched}, added {awayAdded})")
        End If

    End Function

    ''' <summary>
    ''' Fetch the home roster for the current game.  Cached in
    ''' <see cref="_homeRoster"/>; no longer written to disk — only the
    ''' public <c>/teams/&lt;guid&gt;/players</c> response is saved
    ''' (<c>home_players.json</c>) when debug is on.
    ''' </summary>
    Private Async Function GetHomePlayersAsync() As System.Threading.Tasks.Task

        Dim json = Await FetchTeamPlayersAsync(
            My.Settings.selectedHomeTeamId,
            "Home",
            "home_players.json")

        ' A failed or skipped fetch returns Nothing and leaves the cached roster as it was.
        If String.IsNullOrEmpty(json) Then Return

        Dim incoming = HomeRoster.Parse(json)
        If _homeRoster Is Nothing Then
            ' The first response becomes the cache itself. Later ones merge into it so player
            ' objects keep their identity.
            _homeRoster = incoming
        Else
            MergeRoster(_homeRoster, incoming)
        End If
        Log($"Home roster loaded: {_homeRoster.Count} players.")

    End Function

    ''' <summary>
    ''' Mirror of <see cref="GetHomePlayersAsync"/> for the away team.
    ''' </summary>
    Private Async Function GetAwayPlayersAsync() As System.Threading.Tasks.Task

        Dim json = Await FetchTeamPlayersAsync(
            My.Settings.selectedAwayTeamId,
            "Away",
            "away_players.json")

        If String.IsNullOrEmpty(json) Then Return

        Dim incoming = AwayRoster.Parse(json)
        If _awayRoster Is Nothing Then
            _awayRoster = incoming
        Else
            MergeRoster(_awayRoster, incoming)
        End If
        Log($"Away roster loaded: {_awayRoster.Count} players.")

    End Function

    ''' <summary>
    ''' Shared fetch-and-log for the public team-players endpoint.  Returns
    ''' the raw body (or Nothing on failure) so each side's wrapper can
    ''' run its own typed parse against the shared fetch.
    ''' </summary>
    Private Async Function FetchTeamPlayersAsync(teamGuid As String,
                             label As String,
                             fileName As String) As Task(Of String)

        If String.IsNullOrEmpty(teamGuid) Then
            Log($"Get {label} Players: no team selected.")
            ' Returning Nothing without ReportApiFailure means a missing team selection does not
            ' block exports.
            Return Nothing
        End If

        Dim endpoint = $"/public/teams/{teamGuid}/players"
        Log($"GET {endpoint}")

        Dim res = Await ApiClient.GetAsync(ApiClient.ApiEnvironment.Prod, endpoint)
        Log($"  -> HTTP {res.StatusCode} {res.ReasonPhrase} ({If(res.Body, "").Length} bytes)")

        If Not res.IsSuccess Then
            ReportApiFailure($"{label} players", res)
            Return Nothing
        End If

        If My.Settings.Debug Then
            Dim debugDir = IO.Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                "ObraVia", "gartaNo")
            Directory.CreateDirectory(debugDir)
            Dim debugPath = IO.Path.Combine(debugDir, fileName)
            File.WriteAllText(debugPath, res.Body)
            Log($"  saved: {debugPath}")
        End If

        Return res.Body
    End Function

    ''' <summary>
    ''' Fetch the seasonal stat line for a roster player that has no
    ''' seasonal stats yet.  The endpoint is
    ''' <c>/player-stats/{guid}/stat-line</c> and the response is the
    ''' bare <c>PlayerStats</c> body (no segment wrapper).  On success
    ''' the four "overall" blocks (batting, running, fielding, pitching)
    ''' are stamped onto the player's corresponding Seasonal*Stats
    ''' properties.  Returns True when the stat line was applied; False
    ''' otherwise (including API failure).
    ''' </summary>
    Private Async Function FetchAndApplyPlayerSeasonalStatsAsync(player As Player) As Task(Of Boolean)

        If player Is Nothing OrElse String.IsNullOrEmpty(player.Guid) Then
            Return False
        End If

        Dim endpoint = $"/player-stats/{player.Guid}/stat-line"
        Dim res = Await ApiClient.GetAsync(ApiClient.ApiEnvironment.Prod, endpoint)

        If Not res.IsSuccess Then
            ' Only a transport failure (StatusCode 0) latches the export gate. An HTTP error
            ' status only counts the player as failed, nothing is stamped on the player, and the
            ' export still runs.
            If res.StatusCode = 0 Then
                ReportApiFailure($"Player stats ({If(String.IsNullOrEmpty(player.Name), player.Guid, player.Name)})", res)
            End If
            Return False
        End If

        Dim stats = PlayerStats.Parse(res.Body)
        If stats Is Nothing Then Return False

        player.SeasonalBattingStats = stats.Batting?.Overall
        player.SeasonalRunningStats = stats.Running?.Overall
        player.SeasonalFieldingStats = stats.Fielding?.Overall
        player.SeasonalPitchingStats = stats.Pitching?.Overall
        Return True
    End Function

    ''' <summary>
    ''' Fetch the latest-score snapshot for the current game from the
    ''' internal latest-score endpoint and cache the payload in
    ''' <see cref="_latest"/> for the recompute and export passes.
    ''' </summary>
    Private Async Function GetLatestScoreAsync() As System.Threading.Tasks.Task

        Dim gameGuid = My.Settings.selectedGameGUID
        ' A missing game selection is logged but not treated as a URL failure, so the export still
        ' runs.
        If String.IsNullOrEmpty(gameGuid) Then
            Log("Get Latest Score: no game selected.")
            Return
        End If

        Dim endpoint = $"/games/{gameGuid}/latest-score/internal"
        Log($"GET {endpoint}")

        Dim res = Await ApiClient.GetAsync(ApiClient.ApiEnvironment.Prod, endpoint)
        Log($"  -> HTTP {res.StatusCode} {res.ReasonPhrase} ({If(res.Body, "").Length} bytes)")

        If Not res.IsSuccess Then
            ReportApiFailure("Latest score", res)
            Return
        End If

        If My.Settings.Debug Then
            Dim debugDir = IO.Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                "ObraVia", "gartaNo")
            Directory.CreateDirectory(debugDir)
            Dim debugPath = IO.Path.Combine(debugDir, "latest-score_internal.json")
            File.WriteAllText(debugPath, res.Body)
            Log($"  saved: {debugPath}")
        End If

        ' A failed fetch returns before this line, so _latest keeps the previous snapshot. A parse
        ' that yields Nothing replaces it.
        _latest = Latest.Parse(res.Body)
        If _latest IsNot Nothing Then
            Log($"  latest parsed: status={If(_latest.Status, "?")}")
            LogLatestDetail(_latest)
        End If

    End Function

    ''' <summary>
    ''' During a full cycle, walk every roster player and fetch the
    ''' seasonal stat line for each one that has no seasonal stats yet, so
    ''' the export JSON / XML carry per-player seasonal batting / running /
    ''' fielding / pitching.  Sequential (one API call at a time) so the
    ''' server isn't hammered.
    ''' </summary>
    Private Async Function FetchAllRosterStatsAsync() As System.Threading.Tasks.Task
        ' Both rosters are required. If either side's players fetch has never succeeded, no
        ' seasonal stats are fetched for either side.
        If _homeRoster Is Nothing OrElse _awayRoster Is Nothing Then
            Log("Get Player Stats: rosters not loaded.")
            Return
        End If

        Log($"Fetching player stats: home={_homeRoster.Count}, away={_awayRoster.Count}")
        Dim ok As Integer = 0, fail As Integer = 0, skip As Integer = 0

        ' The awaits run one after another, so a full cycle takes at least one round-trip per
        ' player still lacking seasonal stats. Ticks that fire meanwhile are skipped.
        For Each p In _homeRoster
            If p.HasSeasonalStats Then
                skip += 1
                Continue For
            End If
            If Await FetchAndApplyPlayerSeasonalStatsAsync(p) Then
                ok += 1
            Else
                fail += 1
            End If
        Next

        For Each p In _awayRoster
            If p.HasSeasonalStats Then
                skip += 1
                Continue For
            End If
            If Await FetchAndApplyPlayerSeasonalStatsAsync(p) Then
                ok += 1
            Else
                fail += 1
            End If
        Next

        Log($"Stats fetched: {ok} ok, {fail} failed, {skip} skipped (already had seasonal stats).")
    End Function

    ''' <summary>
    ''' Fetch the live box score for the current game, log the run/hit/error
    ''' totals, and walk the Players dictionary so per-player in-game stats
    ''' flow into the roster references we already track.
    ''' 
    ''' Also applies the box score lineup's slots and substitution flags to
    ''' the rosters' LineUpSlot stamps, so that when a substitute shares a
    ''' slot number with a starter only the player actually in the game
    ''' keeps the slot.
    ''' </summary>
    Private Async Function FetchAndApplyPlayerInGameStatsAsync() As System.Threading.Tasks.Task

        If _homeRoster Is Nothing OrElse _awayRoster Is Nothing Then
            Log("Get In-Game Stats: rosters not loaded.")
            Return
        End If

        Dim gameGuid = My.Settings.selectedGameGUID
        If String.IsNullOrEmpty(gameGuid) Then
            Log("Get In-Game Stats: no game selected.")
            Return
        End If

        Dim endpoint = $"/public/games/{gameGuid}/boxScore"
        Log($"GET {endpoint}")

        Dim res = Await ApiClient.GetAsync(ApiClient.ApiEnvironment.Prod, endpoint)
        Log($"  -> HTTP {res.StatusCode} {res.ReasonPhrase} ({If(res.Body, "").Length} bytes)")

        If Not res.IsSuccess Then
            ' This follows the same rule as the seasonal fetch: an HTTP error status returns
            ' without latching. In-game stats and box score slots then keep their previous values,
            ' and the export still runs.
            If res.StatusCode = 0 Then
                ReportApiFailure("In-game stats", res)
            End If
            Return
        End If

        If My.Settings.Debug Then
            Dim debugDir = IO.Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                "ObraVia", "gartaNo")
            Directory.CreateDirectory(debugDir)
            Dim debugPath = IO.Path.Combine(debugDir, "boxscore.json")
            File.WriteAllText(debugPath, res.Body)
            Log($"  saved: {debugPath}")
        End If

        ' Parsing runs on a pool thread. The Await resumes on the UI thread, so the roster changes
        ' below stay on the same thread as Log and the tick handler.
        Dim box = Await Task.Run(Function() BoxScore.Parse(res.Body))

        ' Log the team totals; a missing score node is flagged on the line.
        Log($"  Score HOME: R={box.HomeScore.Runs} H={box.HomeScore.Hits} E={box.HomeScore.Errors}" &
            If(box.HomeScore.HasValues, "", "  (no score node)"))
        Log($"  Score AWAY: R={box.AwayScore.Runs} H={box.AwayScore.Hits} E={box.AwayScore.Errors}" &
            If(box.AwayScore.HasValues, "", "  (no score node)"))

        ' Populate each roster player's four InGame blocks from the live
        ' boxscore "overall" stat line, keyed on Player.Guid matched
        ' against the payload's playerID (same UUID namespace).
        Dim homeStatsApplied = ApplyInGameStats(_homeRoster, box)
        Dim awayStatsApplied = ApplyInGameStats(_awayRoster, box)
        Log($"In-game stats applied to {homeStatsApplied + awayStatsApplied} player(s); " &
            $"box score has {box.Players.Count} player entries.")

        ' Refine the lineup slots with the box score's lineup.  The slot
        ' clear runs unconditionally so two-players-same-slot cases don't
        ' persist into ApplyAtBatToRosters or the next export; subs are
        ' annotated only when NoteLineUpSub is on.
        Dim homeSubsApplied = ApplyBoxScoreLineupToRoster(box.HomeLineup, _homeRoster)
        Dim awaySubsApplied = ApplyBoxScoreLineupToRoster(box.AwayLineup, _awayRoster)
        Log($"Box score lineup applied: home subs={homeSubsApplied}, " &
            $"away subs={awaySubsApplied}.")

    End Function

End Class
