''' <summary>
''' Checks the start page's lookup by mobile number. Each test makes its own Tournament, types its
''' number (or an unknown one) into TxtPhoneNumber, clicks Button2, and reads labels and grids from
''' the returned HTML. The expected texts come from the rows that Tournament inserts.
''' </summary>
Public Class LookupTests
    Private Const NoEntry = "No Tournament today OR Mobile Number is incorrect!"

    <Fact>
    Public Sub NumberWithTodaysEntryShowsEntryFixturesAndResultsTable()
        Using tournament As New Tournament(rounds:=2)
            Dim site As New SiteClient
            site.Open("")
            site.Click("Button2", "TxtPhoneNumber", tournament.Number)

            Assert.Equal("", site.Text("lblMessage"))
            Assert.Equal("Welcome: Piet", site.Text("lblPlayer"))
            Assert.Equal("Winter Cup", site.Text("lblTournament"))
            Assert.Equal("Date: " & Date.Today.ToString("yyyy/MM/dd"), site.Text("lblDate1"))
            Assert.Equal("Venue: Jukskei Park", site.Text("lblVenue1"))
            Assert.Equal("My Team: Eagles", site.Text("lblMyTeam1"))
            Dim fixtures = site.Grid("GVNames")
            Assert.Equal({"ROUND", "VSTeam", "Time", "Field"}, fixtures(0))
            ' The WebOpponent rows are inserted as rounds 2, 3 and 1, so this checks that the page
            ' lists them in round order.
            Assert.Equal({"Round 1", "Round 2", "Round 3"}, fixtures.Skip(1).Select(Function(row) row(0)))
            Assert.Equal({"Round 2", "Hawks", "10:00", "F2"}, fixtures(2))
            ' One column per round up to the entry's two rounds, highest Total first.
            Dim results = site.Grid("GVResults")
            Assert.Equal({"Team", "1", "2", "Total"}, results(0))
            Assert.Equal({"Lions", "Eagles", "Hawks"}, results.Skip(1).Select(Function(row) row(0)))
            Assert.Equal({"Eagles", "5.00", "0.00", "5.00"}, results(2))
            Assert.NotNull(site.Control("Button6"))
        End Using
    End Sub

    <Fact>
    Public Sub UnknownNumberAndEntryOfAnotherDayShowNoTournamentAndNoResultsButton()
        Using tomorrow As New Tournament(day:=Date.Today.AddDays(1))
            ' 0000000000 is never an entry, because fixture numbers start with 08. Tomorrow's
            ' number does have an entry, but not for today. Both must give the same message.
            For Each number In {"0000000000", tomorrow.Number}
                Dim site As New SiteClient
                site.Open("")
                site.Click("Button2", "TxtPhoneNumber", number)

                Assert.Equal(NoEntry, site.Text("lblMessage"))
                Assert.Equal("", site.Text("lblPlayer"))
                Assert.Null(site.Control("Button6"))
                ' Grid also returns an empty list when the table is not rendered at all, so this
                ' holds either way.
                Assert.Empty(site.Grid("GVResults"))
            Next
        End Using
    End Sub
End Class
