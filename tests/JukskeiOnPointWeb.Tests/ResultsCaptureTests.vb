''' <summary>
''' Tests the results capture that Button6 opens. Each test builds its own Tournament, reaches the
''' capture through OpenResults, clicks a round button (B1 to B12) and then a score button (S1 to
''' S18). It then reads ResultsTBL back through tournament.Result. The expectations rest on the
''' fixture: Lions in round 1, Hawks in round 2 and a bye in round 3.
''' </summary>
Public Class ResultsCaptureTests
    ''' <summary>Looks the tournament's number up and opens the results capture.</summary>
    Private Shared Function OpenResults(tournament As Tournament) As SiteClient
        Dim site As New SiteClient
        site.Open("")
        site.Click("Button2", "TxtPhoneNumber", tournament.Number)
        site.Click("Button6")
        Return site
    End Function

    Private Shared Function Disabled(site As SiteClient, button As String) As Boolean
        ' Attribute only finds a disabled attribute written with a quoted value, such as
        ' disabled="disabled". A bare disabled would read as enabled.
        Return SiteClient.Attribute(site.Control(button), "disabled") IsNot Nothing
    End Function

    <Fact>
    Public Sub ResultsButtonShowsRoundButtonsUpToTheEntrysRounds()
        Using tournament As New Tournament(rounds:=3)
            Dim site = OpenResults(tournament)
            For round = 1 To 12
                Assert.Equal(round <= 3, site.Control("B" & round) IsNot Nothing)
            Next
            ' S3's caption gives the Eagles' score first and the opponent's second. The scoring
            ' test later finds exactly these values stored for round 2.
            Assert.Equal("2.50 - 12.50", SiteClient.Attribute(site.Control("S3"), "value"))
        End Using
    End Sub

    <Fact>
    Public Sub RoundShowsItsOpponentAndAByeDisablesTheScoresUntilANormalRound()
        Using tournament As New Tournament
            Dim site = OpenResults(tournament)
            site.Click("B1")
            Assert.Equal("Eagles vs Lions", site.Text("Label5"))
            Assert.False(Disabled(site, "S1"))

            site.Click("B3")
            ' S1 and S18 are checked as the first and last score buttons.
            Assert.Equal("Eagles vs LOS/BYE", site.Text("Label5"))
            Assert.True(Disabled(site, "S1"))
            Assert.True(Disabled(site, "S18"))

            ' Picking a normal round after the bye must enable the buttons again, so the disabled
            ' state must not carry over between postbacks.
            site.Click("B2")
            Assert.Equal("Eagles vs Hawks", site.Text("Label5"))
            Assert.False(Disabled(site, "S1"))
            Assert.False(Disabled(site, "S18"))
        End Using
    End Sub

    <Fact>
    Public Sub ScoreWritesBothTeamsRoundRecomputesBothTotalsAndReturnsToTheStartPage()
        Using tournament As New Tournament
            ' A stale Total shows that the totals are added up from the stored rounds.
            tournament.Execute("UPDATE dbo.ResultsTBL SET Total = 99 WHERE TournID = @Code")
            Dim site = OpenResults(tournament)
            site.Click("B2")
            site.Click("S3")

            ' The Eagles get 2.50, Hawks' id 3 and name, and Total 5 + 2.50 = 7.50 (the stale 99
            ' is gone). The Hawks get 12.50, the Eagles' id 1, and Total 0 + 12.50 = 12.50.
            Assert.Equal({"2.50", "3", "Hawks", "7.50"}, {"RN2", "TIDRn2", "TNmeRn2", "Total"}.Select(Function(c) tournament.Result("Eagles", c)))
            Assert.Equal({"12.50", "1", "Eagles", "12.50"}, {"RN2", "TIDRn2", "TNmeRn2", "Total"}.Select(Function(c) tournament.Result("Hawks", c)))
            ' Only the two teams of the match are recomputed, so the Lions keep the stale 99.
            Assert.Equal("99.00", tournament.Result("Lions", "Total"))
            Assert.Equal(tournament.Number, SiteClient.Attribute(site.Control("TxtPhoneNumber"), "value"))
            Assert.Equal("Welcome: Piet", site.Text("lblPlayer"))
            Dim results = site.Grid("GVResults")
            ' This is the order by Total after the score: Lions 99, Hawks 12.50, Eagles 7.50.
            Assert.Equal({"Lions", "Hawks", "Eagles"}, results.Skip(1).Select(Function(row) row(0)))
            Assert.Equal({"Hawks", "0.00", "12.50", "0.00", "12.50"}, results(2))
        End Using
    End Sub

    <Fact>
    Public Sub BothTotalsCountTheTwelfthRound()
        Using tournament As New Tournament(rounds:=12)
            ' Round 12 gets 1 point for the Eagles (id 1) and the Hawks (id 3). After S3 in round
            ' 2, the totals are 5 + 2.50 + 1 = 8.50 and 0 + 12.50 + 1 = 13.50.
            tournament.Execute("UPDATE dbo.ResultsTBL SET RN12 = 1 WHERE TournID = @Code AND Teamid IN (1, 3)")
            Dim site = OpenResults(tournament)
            site.Click("B2")
            site.Click("S3")

            Assert.Equal("8.50", tournament.Result("Eagles", "Total"))
            Assert.Equal("13.50", tournament.Result("Hawks", "Total"))
        End Using
    End Sub

    <Fact>
    Public Sub AScoreTheDatabaseRefusesIsNotShownAsSaved()
        Using tournament As New Tournament
            ' The database refuses a round 1 score of 0, as the captain's own cell gets from S1.
            tournament.Execute("ALTER TABLE dbo.ResultsTBL ADD CONSTRAINT refuse_round1_zero CHECK (RN1 <> 0) NOT VALID")
            ' NOT VALID leaves existing rows unchecked, so the Hawks' stored RN1 of 0 does not
            ' stop the constraint from being added.
            Try
                Dim site = OpenResults(tournament)
                site.Click("B1")
                ' The site answers the refused write with a failing status, and
                ' EnsureSuccessStatusCode in Click turns that into the exception.
                Assert.Throws(Of HttpRequestException)(Sub() site.Click("S1"))
                ' Neither team's Total has changed, so the Lions' side of the match was not
                ' written either.
                Assert.Equal({"5.00", "10.00"}, {"Eagles", "Lions"}.Select(Function(team) tournament.Result(team, "Total")))
            Finally
                ' The constraint is on the shared table, so it is dropped even when an assertion
                ' fails. This keeps it out of later tests.
                tournament.Execute("ALTER TABLE dbo.ResultsTBL DROP CONSTRAINT refuse_round1_zero")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ScoreBeforeAnyRoundAsksForARoundAndWritesNothing()
        Using tournament As New Tournament
            Dim site = OpenResults(tournament)
            site.Click("S3")

            Assert.Equal("First select a Round from the list!", site.Text("Label7"))
            Assert.NotNull(site.Control("B1"))
            ' The fixture leaves RN2 and RN3 at 0 and TNmeRn1 null, so any write made by S3 would
            ' be counted here.
            Assert.Equal(0, CInt(tournament.Execute("SELECT count(*) FROM dbo.ResultsTBL WHERE TournID = @Code AND (RN2 <> 0 OR RN3 <> 0 OR TNmeRn1 IS NOT NULL)")))
        End Using
    End Sub

    <Fact>
    Public Sub CancelReturnsToTheStartPageForTheSameNumberAndWritesNothing()
        Using tournament As New Tournament
            Dim site = OpenResults(tournament)
            site.Click("B2")
            site.Click("btnCancel")

            Assert.Equal(tournament.Number, SiteClient.Attribute(site.Control("TxtPhoneNumber"), "value"))
            Assert.Equal("Welcome: Piet", site.Text("lblPlayer"))
            Assert.NotNull(site.Control("Button6"))
            ' A null cell comes back from ExecuteScalar as DBNull, whose text is empty. So ""
            ' means the opponent name for round 2 is still empty or null.
            Assert.Equal({"0.00", "", "5.00"}, {"RN2", "TNmeRn2", "Total"}.Select(Function(c) tournament.Result("Eagles", c)))
        End Using
    End Sub
End Class
