''' <summary>
''' Checks three rules in isolation, without ApiStub or windows. It covers how frmPolling merges an
''' incoming roster into the kept one and how BoxScore.Parse copes with partial or repeated data. It
''' also covers how ExportData formats batting rates and leaves out unset values in XML and JSON.
''' </summary>
Public Class RulesTests

    <Fact>
    Public Sub RosterMergeKeepsPlayerObjectsAndOnlyAdds()
        Dim kept As New Player With {.Guid = "abc-1", .Name = "Old", .LineUpSlot = 3, .SeasonalRunningStats = New RunningOverall}
        Dim missing As New Player With {.Guid = "gone-1", .Name = "Gone"}
        Dim roster As New List(Of Player) From {kept, missing}
        Dim incoming As New List(Of Player) From {
            New Player With {.Guid = "ABC-1", .Name = "New"},
            New Player With {.Guid = "new-1", .Name = "First"},
            New Player With {.Guid = "NEW-1", .Name = "Again"}}

        ' MergeRoster is private and static, so it is called through the Type, and the Invoke
        ' helper then passes no instance.
        Invoke(GetType(frmPolling), "MergeRoster", roster, incoming)

        ' Guids match without regard to case. ABC-1 renames the kept object, new-1 and NEW-1
        ' become one entry with the later name, and the player missing from incoming stays.
        Assert.Equal(3, roster.Count)
        Assert.Same(kept, roster(0))
        Assert.Equal({"New", "Gone", "Again"}, roster.Select(Function(p) p.Name))
        ' Fields that the incoming player leaves unset, here the lineup slot and the seasonal
        ' stats, must survive the merge.
        Assert.Equal(3, kept.LineUpSlot)
        Assert.True(kept.HasSeasonalStats)
    End Sub

    <Fact>
    Public Sub BoxScoreParseCopesWithMissingSectionsAndRepeatedIds()
        Dim empty = BoxScore.Parse("{}")
        Assert.Empty(empty.Players)
        Assert.Empty(empty.HomeLineup)
        Assert.False(empty.AwayScore.HasValues)

        Dim box = BoxScore.Parse(
            "{""gameStatState"":{""players"":[" &
            "{""playerId"":""P1"",""stats"":{""batting"":{""overall"":{""H"":1}}}}," &
            "{""playerId"":""p1"",""stats"":{""batting"":{""overall"":{""H"":2}}}}," &
            "{""playerId"":""p2""}]}," &
            """lineups"":{""HOME"":{""score"":{""runs"":4},""lineup"":{""slots"":[" &
            "{""slot"":1,""occupants"":[{""playerId"":""p1"",""role"":""STARTER""},{""playerId"":""p3"",""role"":""sub""}]}," &
            "{""slot"":""x"",""occupants"":[{""playerId"":""p4""}]}," &
            "{""slot"":2,""occupants"":[]}]}}}}")

        ' P1 and p1 count as one player, and the later line wins with 2 hits; p2, which has no
        ' stats, is not in Players at all.
        Assert.Equal(2, box.Players.Single().Value.Batting.Overall.H)
        Dim slot = box.HomeLineup.Single()
        ' Slot 1 keeps only its sub p3, whose role is in lower case; slot x and the empty slot 2
        ' are dropped, leaving a single slot.
        Assert.Equal({"1", "p3", "True"}, {CStr(slot.Slot), slot.PlayerId, CStr(slot.IsSub)})
        Assert.Equal(4, box.HomeScore.Runs)
        Assert.True(box.HomeScore.HasValues)
        Assert.Empty(box.AwayLineup)
        Assert.False(box.AwayScore.HasValues)
    End Sub

    <Fact>
    Public Sub ExportWritesSlashLinesAsDecimalsAndDropsNilElements()
        Dim player As New Player With {
            .Guid = "a1-b2", .Name = "Jo Doe",
            .SeasonalBattingStats = New BattingOverall With {.RATES = New BattingRates With {.AVG = 0.3186, .OBP = 1.05, .OPS = 1.3686}},
            .InGameBattingStats = New BattingOverall With {.RATES = New BattingRates With {.AVG = 0.25}}}
        Dim data As New ExportData With {.Game = New ExportGame With {
            .GameGuid = "g1", .HomeTeam = New ExportTeam With {.Id = "h1", .Roster = New List(Of Player) From {player}}}}

        Dim xml = XElement.Parse(ExportData.SerializeXml(data))
        Dim exported = xml.Descendants("player").Single()
        Dim seasonal = exported.Element("seasonalbattingstats").Element("rates")
        ' Seasonal rates are written with three decimals and no leading zero below one: 0.3186
        ' gives .319 and 1.05 gives 1.050, while OPS 1.3686 is written as it is.
        Assert.Equal({".319", "1.050", "1.3686"}, {seasonal.Element("avg").Value, seasonal.Element("obp").Value, seasonal.Element("ops").Value})
        ' In the XML the in-game average stays 0.25, while the JSON below shows it as .250.
        Assert.Equal("0.25", exported.Element("battingstats").Element("rates").Element("avg").Value)
        Assert.Null(seasonal.Element("bb_k_ratio"))
        Assert.Null(exported.Element("teams"))
        Assert.Null(xml.Descendants("hometeam").Single().Element("name"))

        Dim json = ApiClient.PrettyJson(ExportData.Serialize(data))
        Assert.Contains("""AVG"": "".319""", json)
        Assert.Contains("""AVG"": "".250""", json)
        Assert.Contains("""OPS"": 1.3686", json)
    End Sub
End Class
