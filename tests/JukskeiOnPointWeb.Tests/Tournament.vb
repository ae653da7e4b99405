''' <summary>
''' A tournament of the test's own in PostgreSQL: one division of three teams, Eagles (id 1, order
''' 1), Lions (2) and Hawks (3); the Eagles' captain Piet has an entry under a number of his own.
''' The Eagles meet Lions in round 1, Hawks in round 2 and have a bye (LOS/BYE) in round 3. The
''' results table starts at Lions 10, Eagles 5 and Hawks 0, all from round 1.
''' </summary>
Public Class Tournament
    Implements IDisposable

    Public Shared ReadOnly Database As String = If(Environment.GetEnvironmentVariable("JUKSKEI_POSTGRES"),
        "Host=localhost;Username=jukskei;Password=jukskei;Database=jukskei")
    Public ReadOnly Code As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 10)
    Public ReadOnly Number As String = "08" & Random.Shared.Next(10000000, 99999999)

    Sub New(Optional rounds As Integer = 3, Optional day As Date? = Nothing)
        Execute("INSERT INTO dbo.WebEntry (CellNr, TNTourID, TourDIV, TourSub, TNDate, TeamName, PlayerName, TourName, Venue, TeamID, TeamOrder, TotTeams, TotRounds)
                 VALUES (@Number, @Code, 'A', '1', @Day, 'Eagles', 'Piet', 'Winter Cup', 'Jukskei Park', 1, 1, 3, @Rounds)",
                "Day", If(day, Date.Today), "Rounds", rounds)
        Execute("INSERT INTO dbo.WebOpponent (TNTourID, TourDIV, TourSub, TeamID, TeamName, ROUND, LISTROUND, Time, VSTeam, Field, VSTeamID) VALUES
                 (@Code, 'A', '1', 1, 'Eagles', 'Round 2', 2, '10:00', 'Hawks', 'F2', 3),
                 (@Code, 'A', '1', 1, 'Eagles', 'Round 3', 3, '11:00', 'LOS/BYE', 'F3', NULL),
                 (@Code, 'A', '1', 1, 'Eagles', 'Round 1', 1, '09:00', 'Lions', 'F1', 2)")
        Execute("INSERT INTO dbo.ResultsTBL (TournID, TourDIV, TourSub, TeamOrder, Teamid, TeamName, RN1, Total) VALUES
                 (@Code, 'A', '1', 1, 1, 'Eagles', 5, 5), (@Code, 'A', '1', 2, 2, 'Lions', 10, 10), (@Code, 'A', '1', 3, 3, 'Hawks', 0, 0)")
    End Sub

    ''' <summary>Runs SQL with @Code and @Number of this tournament and further name, value pairs.</summary>
    Public Function Execute(sql As String, ParamArray values As Object()) As Object
        Using connection As New NpgsqlConnection(Database)
            connection.Open()
            Using command As New NpgsqlCommand(sql, connection)
                command.Parameters.AddWithValue("Code", Code)
                command.Parameters.AddWithValue("Number", Number)
                For i = 0 To values.Length - 1 Step 2
                    command.Parameters.AddWithValue(CStr(values(i)), values(i + 1))
                Next
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>A cell of a team's row of the results table, as text.</summary>
    Public Function Result(team As String, column As String) As String
        Return Execute("SELECT " & column & "::text FROM dbo.ResultsTBL WHERE TournID = @Code AND TeamName = @Team", "Team", team)?.ToString()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Execute("DELETE FROM dbo.WebEntry WHERE TNTourID = @Code; DELETE FROM dbo.WebOpponent WHERE TNTourID = @Code; DELETE FROM dbo.ResultsTBL WHERE TournID = @Code")
    End Sub
End Class
