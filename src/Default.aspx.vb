' Looks up a player's tournament entry for today from a phone number, shows the team, venue and
' division details, fills up to eleven per-round opponent slots, and binds an opponent grid and a
' standings grid. All database work shares the one connection field myCon. Opponent, GridOpponent
' and GVResultsView close it before opening it, because Entry and Opponent can return with it
' still open. The call order is fixed: Entry fills the hidden text boxes and labels that the other
' three methods read as query parameters, so calling them in another order queries with stale or
' empty values. Button6 repeats the lookup and hands the collected values to Results.aspx through
' session state.
Imports System.Web.Configuration
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class _Default
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Built once per page instance from the connection string in configuration and shared by every
    ''' method below. SqlConnection.Open throws if the connection is already open, so each method
    ''' must leave it in a state the next one expects.
    ''' </summary>
    Dim myCon As New SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("Jukskei.My.MySettings.JukskeiConnectionString").ConnectionString)
    ''' <summary>
    ''' Holds the round number of the opponent row being read, parsed from lblListRound. It only
    ''' chooses which of the eleven round slots receives that row.
    ''' </summary>
    Dim Cnt As Integer = 0

    ''' <summary>
    ''' Runs on every request, postbacks included, before any click handler. It always hides the
    ''' round controls first. When a phone number is waiting in session, it restores that number and
    ''' runs the full lookup as if Button2 had been clicked.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Request.Browser.IsMobileDevice Then
            ' Mobile browsers are shown the server clock plus eight hours. For example, 10:00 on
            ' the server displays as 18:00. Desktop browsers get the server time unchanged. Both
            ' use a 24-hour format.
            lblCDate.Text = DateTime.Now.AddHours(8).ToString("yyyy/MM/dd HH:mm:ss")
        Else
            lblCDate.Text = DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss")
        End If

        If Not Session("PNr1") Is Nothing Then
            TxtPhoneNumber.Enabled = True
            SCVisible()
            ' Closing an already closed SqlConnection does nothing, so this is harmless on a fresh
            ' page.
            myCon.Close()
            TxtPhoneNumber.Text = CStr(Session("PNr1"))
            ' The handler is called directly with a new, empty EventArgs. Button2_Click does not
            ' use its arguments.
            Button2_Click(sender, New System.EventArgs)
        Else
            TxtPhoneNumber.Enabled = True
            SCVisible()
            myCon.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clears the stored number, hides the round controls, then runs the four lookups in dependency
    ''' order. Entry supplies TextBox1, txtTeamID, lblDiv, lblSDiv and TextBox2, which the later
    ''' three methods use as parameters.
    ''' </summary>
    Protected Sub Button2_Click(sender As Object, e As System.EventArgs) Handles Button2.Click
        ' Clearing PNr1 means the automatic lookup in Page_Load happens only on the first load
        ' after the value is stored.
        Session("PNr1") = Nothing
        SCVisible()
        Entry()
        Opponent()
        GridOpponent()
        GVResultsView()
    End Sub

    ''' <summary>
    ''' Resets the page to the state it has before an entry is found. It hides the eleven LVS round
    ''' labels, Button6 and the two result headings. Entry re-shows lblGR and lblRst, and Opponent
    ''' re-shows Button6, when data is found.
    ''' </summary>
    Private Sub SCVisible()
        LVS1.Visible = False
        Button6.Visible = False
        LVS2.Visible = False
        LVS3.Visible = False
        LVS4.Visible = False
        LVS5.Visible = False
        LVS6.Visible = False
        LVS7.Visible = False
        LVS8.Visible = False
        LVS9.Visible = False
        LVS10.Visible = False
        LVS11.Visible = False
        lblGR.Visible = False
        lblRst.Visible = False
    End Sub

    ''' <summary>
    ''' Finds the WebEntry row for the typed phone number and today's date, then copies its columns
    ''' into labels and hidden text boxes. On no match, or on any error, it clears those same fields
    ''' and shows one shared message.
    ''' </summary>
    Private Sub Entry()
        Try
            lblMessage.Text = Nothing
            myCon.Open()

            ' The code reads this row by column position, not by name. Column 1 becomes TextBox1,
            ' the id later used as TNTourID and TournID. Columns 2 and 3 are the division and
            ' sub-division, 4 is the date, 5 the team, 7 the player, 9 the tournament, 10 the
            ' venue, 12 to 14 the team id, item order and team total, and 15 the round count.
            ' Reordering the table's columns shifts every one of these fields.
            Using chkusercmd As New SqlCommand("Select * FROM dbo.WebEntry WHERE CellNr = @CNR and TNDate = @Date", myCon)
                chkusercmd.Parameters.AddWithValue("@CNR", TxtPhoneNumber.Text)
                ' The date is sent as text in the server culture's short-date format, so the match
                ' relies on the database converting that text to equal TNDate.
                chkusercmd.Parameters.AddWithValue("@Date", DateTime.Now.ToShortDateString)

                ' ExecuteScalar returns Nothing only when the query yields no row. So this test
                ' decides found versus not found before the rows are read again through the
                ' reader.
                If chkusercmd.ExecuteScalar() IsNot Nothing Then
                    Dim dr As SqlDataReader = chkusercmd.ExecuteReader()
                    If dr.HasRows Then
                        ' If several rows match, each one overwrites the same controls, and the
                        ' last row read is what the page shows.
                        While dr.Read()
                            TextBox1.Text = dr.GetValue(1).ToString()
                            lblTournament.Text = dr.GetValue(9).ToString
                            ' Column 4 is turned into text and parsed back with CDate using the
                            ' current culture. A value that fails to parse throws, and the outer
                            ' Catch then clears the page.
                            Dim TNDate = CDate(dr.GetValue(4).ToString)
                            lblDate.Text = TNDate.ToString("yyyy/MM/dd")
                            lblDate1.Text = "Date: " & TNDate.ToString("yyyy/MM/dd")
                            lblVenue.Text = dr.GetValue(10).ToString
                            lblVenue1.Text = "Venue: " + dr.GetValue(10).ToString
                            txtTeamID.Text = dr.GetValue(12).ToString()
                            txtItemOrder.Text = dr.GetValue(13).ToString()
                            txtTotTeams.Text = dr.GetValue(14).ToString()
                            lblMyTeam.Text = dr.GetValue(5).ToString
                            lblMyTeam1.Text = "My Team: " + dr.GetValue(5).ToString
                            lblPlayer.Text = "Welcome: " + dr.GetValue(7).ToString
                            lblDiv.Text = dr.GetValue(2).ToString
                            lblSDiv.Text = dr.GetValue(3).ToString
                            TextBox2.Text = dr.GetValue(15).ToString()
                            lblGR.Visible = True
                            lblRst.Visible = True
                            lblMessage.Text = Nothing

                        End While
                        ' Returns with myCon still open. This is why Opponent closes the
                        ' connection before opening it.
                        Exit Sub
                    End If
                Else
                    ' After this clearing, Button2_Click still runs the remaining lookups, and
                    ' they use these emptied fields as their parameters.
                    lblMessage.Text = "No Tournament today OR Mobile Number is incorrect!"
                    TextBox1.Text = Nothing
                    lblTournament.Text = Nothing
                    lblDate.Text = Nothing
                    lblDate1.Text = Nothing
                    lblVenue.Text = Nothing
                    lblVenue1.Text = Nothing
                    TxtPhoneNumber.Text = Nothing
                    txtTeamID.Text = Nothing
                    txtItemOrder.Text = Nothing
                    txtTotTeams.Text = Nothing
                    lblMyTeam.Text = Nothing
                    lblPlayer.Text = Nothing
                    lblDiv.Text = Nothing
                    lblSDiv.Text = Nothing
                    TextBox2.Text = Nothing
                    lblMyTeam1.Text = Nothing
                    Button6.Visible = False
                    lblGR.Visible = False
                    lblRst.Visible = False
                    SCVisible()
                    myCon.Close()
                End If
            End Using
        Catch ex As Exception
            ' Any failure, such as an unreachable database or a bad date, ends up here. It gets
            ' the same message and clearing as the no-match branch, so the user cannot tell the
            ' two apart.
            lblMessage.Text = "No Tournament today OR Mobile Number is incorrect!"
            TextBox1.Text = Nothing
            lblTournament.Text = Nothing
            lblDate.Text = Nothing
            lblDate1.Text = Nothing
            lblVenue.Text = Nothing
            lblVenue1.Text = Nothing
            TxtPhoneNumber.Text = Nothing
            txtTeamID.Text = Nothing
            txtItemOrder.Text = Nothing
            txtTotTeams.Text = Nothing
            lblMyTeam.Text = Nothing
            lblPlayer.Text = Nothing
            lblDiv.Text = Nothing
            lblSDiv.Text = Nothing
            TextBox2.Text = Nothing
            lblMyTeam1.Text = Nothing
            Button6.Visible = False
            lblGR.Visible = False
            lblRst.Visible = False
            SCVisible()
            myCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the WebOpponent rows for the tournament in TextBox1 and the team in txtTeamID, one row
    ''' per round. Columns are read by position: 6 is the round number, 7 the time, 8 the opponent,
    ''' 9 the field and 10 the opponent id.
    ''' </summary>
    Private Sub Opponent()
        myCon.Close()
        ' Closing first makes Open safe whether or not Entry left the connection open.
        myCon.Open()
        Try
            Using chkcmd As New SqlCommand("Select * FROM dbo.WebOpponent WHERE TNTourID = @TID and TeamID = @TeamID", myCon)
                chkcmd.Parameters.AddWithValue("@TID", TextBox1.Text)
                chkcmd.Parameters.AddWithValue("@TeamID", txtTeamID.Text)
                ' Button6 becomes visible only when at least one opponent row exists for this
                ' team.
                If chkcmd.ExecuteScalar IsNot Nothing Then
                    Button6.Visible = True
                    Dim dr As SqlDataReader = chkcmd.ExecuteReader()

                    If dr.HasRows Then
                        While dr.Read()
                            ' lblVS, lblTime, lblField and lblVSID act as scratch values for the
                            ' current row. After the loop they hold the last row read.
                            lblVS.Text = dr.GetValue(8).ToString()
                            lblTime.Text = dr.GetValue(7).ToString()
                            lblListRound.Text = dr.GetValue(6).ToString()
                            lblField.Text = dr.GetValue(9).ToString()
                            lblVSID.Text = dr.GetValue(10).ToString()
                            ' A round number that is not numeric makes CInt throw, which lands in
                            ' the Catch below. A number outside 1 to 11 matches no Case and is
                            ' silently dropped. For example, a row with round 3 fills LVS3 and
                            ' lblVSID3.
                            Cnt = CInt(lblListRound.Text)
                            Select Case Cnt
                                Case 1
                                    LVS1.Text = lblVS.Text
                                    lblVSID1.Text = lblVSID.Text
                                Case 2
                                    LVS2.Text = lblVS.Text
                                    lblVSID2.Text = lblVSID.Text
                                Case 3
                                    LVS3.Text = lblVS.Text
                                    lblVSID3.Text = lblVSID.Text
                                Case 4
                                    LVS4.Text = lblVS.Text
                                    lblVSID4.Text = lblVSID.Text
                                Case 5
                                    LVS5.Text = lblVS.Text
                                    lblVSID5.Text = lblVSID.Text
                                Case 6
                                    LVS6.Text = lblVS.Text
                                    lblVSID6.Text = lblVSID.Text
                                Case 7
                                    LVS7.Text = lblVS.Text
                                    lblVSID7.Text = lblVSID.Text
                                Case 8
                                    LVS8.Text = lblVS.Text
                                    lblVSID8.Text = lblVSID.Text
                                Case 9
                                    LVS9.Text = lblVS.Text
                                    lblVSID9.Text = lblVSID.Text
                                Case 10
                                    LVS10.Text = lblVS.Text
                                    lblVSID10.Text = lblVSID.Text
                                Case 11
                                    LVS11.Text = lblVS.Text
                                    lblVSID11.Text = lblVSID.Text
                            End Select
                            lblMessage.Text = Nothing
                        End While
                        ' Like Entry, this returns with the connection still open, and
                        ' GridOpponent closes it first.
                        Exit Sub
                    End If
                Else
                    ' This branch leaves TextBox1, lblDiv, lblSDiv and TextBox2 as Entry set them,
                    ' so GVResultsView can still bind standings. It does clear lblTournament,
                    ' which stops Button6_Click from transferring.
                    lblMessage.Text = "No Tournament today OR Mobile Number is incorrect!"
                    lblTournament.Text = Nothing
                    lblDate.Text = Nothing
                    lblDate1.Text = Nothing
                    lblVenue.Text = Nothing
                    lblVenue1.Text = Nothing
                    TxtPhoneNumber.Text = Nothing
                    txtTeamID.Text = Nothing
                    txtItemOrder.Text = Nothing
                    txtTotTeams.Text = Nothing
                    lblMyTeam1.Text = Nothing
                    Button6.Visible = False
                    myCon.Close()
                End If
            End Using
        Catch ex As Exception
            lblTournament.Text = Nothing
            lblDate.Text = Nothing
            lblDate1.Text = Nothing
            lblVenue.Text = Nothing
            lblVenue1.Text = Nothing
            lblMyTeam1.Text = Nothing
            TxtPhoneNumber.Text = Nothing
            txtTeamID.Text = Nothing
            txtItemOrder.Text = Nothing
            txtTotTeams.Text = Nothing
            Button6.Visible = False
            myCon.Close()
            ' The message is set last here, after the same fields as the no-row branch have been
            ' cleared.
            lblMessage.Text = "No Tournament today OR Mobile Number is incorrect!"
        End Try
    End Sub

    ''' <summary>
    ''' Re-runs Entry and Opponent from the posted phone number, so the values handed on come from
    ''' the database rather than from what the page last showed. Transfer happens only when
    ''' lblTournament is non-empty after both lookups. That requires Entry to find a row and
    ''' Opponent to find at least one opponent row.
    ''' </summary>
    Protected Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Entry()
        Opponent()
        myCon.Close()
        ' In VB, comparing a string with Nothing treats Nothing as an empty string, so an empty
        ' tournament label fails this test.
        If lblTournament.Text <> Nothing Then
            Session("TotRounds") = TextBox2.Text
            Session("TCode") = TextBox1.Text
            Session("DIV") = lblDiv.Text
            Session("SUB") = lblSDiv.Text
            Session("IOrder") = txtItemOrder.Text
            ' Slots for rounds that had no opponent row are not filled in this request, so they
            ' pass on whatever text the controls currently hold.
            Session("VSID1") = lblVSID1.Text
            Session("VSID2") = lblVSID2.Text
            Session("VSID3") = lblVSID3.Text
            Session("VSID4") = lblVSID4.Text
            Session("VSID5") = lblVSID5.Text
            Session("VSID6") = lblVSID6.Text
            Session("VSID7") = lblVSID7.Text
            Session("VSID8") = lblVSID8.Text
            Session("VSID9") = lblVSID9.Text
            Session("VSID10") = lblVSID10.Text
            Session("VSID11") = lblVSID11.Text
            Session("VS1") = LVS1.Text
            Session("VS2") = LVS2.Text
            Session("VS3") = LVS3.Text
            Session("VS4") = LVS4.Text
            Session("VS5") = LVS5.Text
            Session("VS6") = LVS6.Text
            Session("VS7") = LVS7.Text
            Session("VS8") = LVS8.Text
            Session("VS9") = LVS9.Text
            Session("VS10") = LVS10.Text
            Session("VS11") = LVS11.Text
            Session("MT") = lblMyTeam.Text
            Session("MTID") = txtTeamID.Text
            ' The number is stored under PNr, while Page_Load reads PNr1.
            Session("PNr") = TxtPhoneNumber.Text
            ' Server.Transfer runs Results.aspx within this same request, and the browser's
            ' address stays on this page. The session values set above are available there.
            Server.Transfer("Results.aspx")
        End If
    End Sub

    ''' <summary>
    ''' Binds the opponent list by column name, in LISTROUND order. Errors are swallowed and leave
    ''' the grid empty.
    ''' </summary>
    Private Sub GridOpponent()
        ' Opponent may have returned with the connection open, so it is closed before reopening.
        myCon.Close()
        myCon.Open()
        Try
            ' Columns are selected by name here, unlike Opponent's positional reads, so table
            ' column order does not matter. TOP (100) PERCENT returns every matching row, in
            ' LISTROUND order.
            Using cmd As New SqlCommand("Select TOP (100) PERCENT ROUND, VSTeam, Time, Field FROM dbo.WebOpponent WHERE TNTourID = @TID and TeamID = @TeamID ORDER BY LISTROUND", myCon)
                cmd.Parameters.AddWithValue("@TID", TextBox1.Text)
                cmd.Parameters.AddWithValue("@TeamID", txtTeamID.Text)
                ' The grid reads the forward-only reader during DataBind. The reader can only be
                ' closed after binding has consumed all rows.
                Dim Reader As SqlDataReader = cmd.ExecuteReader()
                GVNames.DataSource = Reader
                GVNames.DataBind()
                Reader.Close()
            End Using
        Catch ex As Exception
            GVNames.DataSource = Nothing
            GVNames.DataBind()

        Finally
            ' Runs on success and on failure, so GVResultsView always starts with a closed
            ' connection.
            myCon.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Builds a standings query whose round columns match the round count Entry put in TextBox2.
    ''' For example, a count of 3 selects Team, 1, 2, 3 and Total, highest Total first. Each case
    ''' filters by tournament, division and sub-division. A count outside 1 to 11 matches no Case,
    ''' and GVResults is not bound in that request.
    ''' </summary>
    Private Sub GVResultsView()
        myCon.Close()
        myCon.Open()
        Try
            ' An empty or non-numeric round count makes CInt throw. The outer Catch then empties
            ' the results grid.
            If (TextBox2.Text IsNot Nothing) Then
                ' Each Case differs only in how many RN columns it selects. Adding a twelfth round
                ' means adding another Case with RN1 through RN12.
                Select Case CInt(TextBox2.Text)
                    Case 1
                        ' The inner Catch is empty. A failing query therefore leaves GVResults
                        ' unbound instead of reaching the outer Catch that binds an empty grid.
                        Try
                            ' The aliases [1], [2] and so on become the column names seen by the
                            ' grid, and Team and Total frame them.
                            Using chkcmd As New SqlCommand("Select TOP (100) PERCENT TeamName AS [Team], RN1 AS [1], Total FROM dbo.ResultsTBL WHERE TournID = @TID and TourDIV = @TDIV and TourSub = @TSUB ORDER BY Total DESC", myCon)
                                chkcmd.Parameters.AddWithValue("@TID", TextBox1.Text)
                                chkcmd.Parameters.AddWithValue("@TDIV", lblDiv.Text)
                                chkcmd.Parameters.AddWithValue("@TSUB", lblSDiv.Text)
                                Dim dra As SqlDataReader = chkcmd.ExecuteReader()
                                GVResults.DataSource = dra
                                GVResults.DataBind()
                                dra.Close()
                            End Using
                        Catch ex As Exception

                        Finally
                            ' The inner Finally closes the connection. The outer Finally closes it
                            ' again, which does nothing on a closed connection.
                            myCon.Close()
                        End Try
                    Case 2
                        Try
                            Using chkcmd As New SqlCommand("Select TOP (100) PERCENT TeamName AS [Team], RN1 AS [1], RN2 AS [2], Total FROM dbo.ResultsTBL WHERE TournID = @TID and TourDIV = @TDIV and TourSub = @TSUB ORDER BY Total DESC", myCon)
                                chkcmd.Parameters.AddWithValue("@TID", TextBox1.Text)
                                chkcmd.Parameters.AddWithValue("@TDIV", lblDiv.Text)
                                chkcmd.Parameters.AddWithValue("@TSUB", lblSDiv.Text)
                                Dim dra As SqlDataReader = chkcmd.ExecuteReader()
                                GVResults.DataSource = dra
                                GVResults.DataBind()
                                dra.Close()
                            End Using
                        Catch ex As Exception

                        Finally
                            myCon.Close()
                        End Try
                    Case 3
                        Try
                            Using chkcmd As New SqlCommand("Select TOP (100) PERCENT TeamName AS [Team], RN1 AS [1], RN2 AS [2], RN3 AS [3], Total FROM dbo.ResultsTBL WHERE TournID = @TID and TourDIV = @TDIV and TourSub = @TSUB ORDER BY Total DESC", myCon)
                                chkcmd.Parameters.AddWithValue("@TID", TextBox1.Text)
                                chkcmd.Parameters.AddWithValue("@TDIV", lblDiv.Text)
                                chkcmd.Parameters.AddWithValue("@TSUB", lblSDiv.Text)
                                Dim dra As SqlDataReader = chkcmd.ExecuteReader()
                                GVResults.DataSource = dra
                                GVResults.DataBind()
                                dra.Close()
                            End Using
                        Catch ex As Exception

                        Finally
                            myCon.Close()
                        End Try
                    Case 4
                        Try
                            Using chkcmd As New SqlCommand("Select TOP (100) PERCENT TeamName AS [Team], RN1 AS [1], RN2 AS [2], RN3 AS [3], RN4 AS [4], Total FROM dbo.ResultsTBL WHERE TournID = @TID and TourDIV = @TDIV and TourSub = @TSUB ORDER BY Total DESC", myCon)
                                chkcmd.Parameters.AddWithValue("@TID", TextBox1.Text)
                                chkcmd.Parameters.AddWithValue("@TDIV", lblDiv.Text)
                                chkcmd.Parameters.AddWithValue("@TSUB", lblSDiv.Text)
                                Dim dra As SqlDataReader = chkcmd.ExecuteReader()
                                GVResults.DataSource = dra
                                GVResults.DataBind()
                                dra.Close()
                            End Using
                        Catch ex As Exception

                        Finally
                            myCon.Close()
                        End Try
                    Case 5
                        Try
                            Using chkcmd As New SqlCommand("Select TOP (100) PERCENT TeamName AS [Team], RN1 AS [1], RN2 AS [2], RN3 AS [3], RN4 AS [4], RN5 AS [5], Total FROM dbo.ResultsTBL WHERE TournID = @TID and TourDIV = @TDIV and TourSub = @TSUB ORDER BY Total DESC", myCon)
                                chkcmd.Parameters.AddWithValue("@TID", TextBox1.Text)
                                chkcmd.Parameters.AddWithValue("@TDIV", lblDiv.Text)
                                chkcmd.Parameters.AddWithValue("@TSUB", lblSDiv.Text)
                                Dim dra As SqlDataReader = chkcmd.ExecuteReader()
                                GVResults.DataSource = dra
                                GVResults.DataBind()
                                dra.Close()
                            End Using
                        Catch ex As Exception

                        Finally
                            myCon.Close()
                        End Try
                    Case 6
                        Try
                            Using chkcmd As New SqlCommand("Select TOP (100) PERCENT TeamName AS [Team], RN1 AS [1], RN2 AS [2], RN3 AS [3], RN4 AS [4], RN5 AS [5], RN6 AS [6], Total FROM dbo.ResultsTBL WHERE TournID = @TID and TourDIV = @TDIV and TourSub = @TSUB ORDER BY Total DESC", myCon)
                                chkcmd.Parameters.AddWithValue("@TID", TextBox1.Text)
                                chkcmd.Parameters.AddWithValue("@TDIV", lblDiv.Text)
                                chkcmd.Parameters.AddWithValue("@TSUB", lblSDiv.Text)
                                Dim dra As SqlDataReader = chkcmd.ExecuteReader()
                                GVResults.DataSource = dra
                                GVResults.DataBind()
                                dra.Close()
                            End Using
                        Catch ex As Exception

                        Finally
                            myCon.Close()
                        End Try
                    Case 7
                        Try
                            Using chkcmd As New SqlCommand("Select TOP (100) PERCENT TeamName AS [Team], RN1 AS [1], RN2 AS [2], RN3 AS [3], RN4 AS [4], RN5 AS [5], RN6 AS [6], RN7 AS [7], Total FROM dbo.ResultsTBL WHERE TournID = @TID and TourDIV = @TDIV and TourSub = @TSUB ORDER BY Total DESC", myCon)
                                chkcmd.Parameters.AddWithValue("@TID", TextBox1.Text)
                                chkcmd.Parameters.AddWithValue("@TDIV", lblDiv.Text)
                                chkcmd.Parameters.AddWithValue("@TSUB", lblSDiv.Text)
                                Dim dra As SqlDataReader = chkcmd.ExecuteReader()
                                GVResults.DataSource = dra
                                GVResults.DataBind()
                                dra.Close()
                            End Using
                        Catch ex As Exception

                        Finally
                            myCon.Close()
                        End Try
                    Case 8
                        Try
                            Using chkcmd As New SqlCommand("Select TOP (100) PERCENT TeamName AS [Team], RN1 AS [1], RN2 AS [2], RN3 AS [3], RN4 AS [4], RN5 AS [5], RN6 AS [6], RN7 AS [7], RN8 AS [8], Total FROM dbo.ResultsTBL WHERE TournID = @TID and TourDIV = @TDIV and TourSub = @TSUB ORDER BY Total DESC", myCon)
                                chkcmd.Parameters.AddWithValue("@TID", TextBox1.Text)
                                chkcmd.Parameters.AddWithValue("@TDIV", lblDiv.Text)
                                chkcmd.Parameters.AddWithValue("@TSUB", lblSDiv.Text)
                                Dim dra As SqlDataReader = chkcmd.ExecuteReader()
                                GVResults.DataSource = dra
                                GVResults.DataBind()
                                dra.Close()
                            End Using
                        Catch ex As Exception

                        Finally
                            myCon.Close()
                        End Try
                    Case 9
                        Try
                            ' The nine-round list has an extra space before Total, which SQL
                            ' ignores.
                            Using chkcmd As New SqlCommand("Select TOP (100) PERCENT TeamName AS [Team], RN1 AS [1], RN2 AS [2], RN3 AS [3], RN4 AS [4], RN5 AS [5], RN6 AS [6], RN7 AS [7], RN8 AS [8], RN9 AS [9],  Total FROM dbo.ResultsTBL WHERE TournID = @TID and TourDIV = @TDIV and TourSub = @TSUB ORDER BY Total DESC", myCon)
                                chkcmd.Parameters.AddWithValue("@TID", TextBox1.Text)
                                chkcmd.Parameters.AddWithValue("@TDIV", lblDiv.Text)
                                chkcmd.Parameters.AddWithValue("@TSUB", lblSDiv.Text)
                                Dim dra As SqlDataReader = chkcmd.ExecuteReader()
                                GVResults.DataSource = dra
                                GVResults.DataBind()
                                dra.Close()
                            End Using
                        Catch ex As Exception

                        Finally
                            myCon.Close()
                        End Try
                    Case 10
                        Try
                            Using chkcmd As New SqlCommand("Select TOP (100) PERCENT TeamName AS [Team], RN1 AS [1], RN2 AS [2], RN3 AS [3], RN4 AS [4], RN5 AS [5], RN6 AS [6], RN7 AS [7], RN8 AS [8], RN9 AS [9], RN10 AS [10], Total FROM dbo.ResultsTBL WHERE TournID = @TID and TourDIV = @TDIV and TourSub = @TSUB ORDER BY Total DESC", myCon)
                                chkcmd.Parameters.AddWithValue("@TID", TextBox1.Text)
                                chkcmd.Parameters.AddWithValue("@TDIV", lblDiv.Text)
                                chkcmd.Parameters.AddWithValue("@TSUB", lblSDiv.Text)
                                Dim dra As SqlDataReader = chkcmd.ExecuteReader()
                                GVResults.DataSource = dra
                                GVResults.DataBind()
                                dra.Close()
                            End Using
                        Catch ex As Exception

                        Finally
                            myCon.Close()
                        End Try
                    ' Eleven is the highest count handled, matching the eleven opponent slots that
                    ' Opponent fills.
                    Case 11
                        Try
                            Using chkcmd As New SqlCommand("Select TOP (100) PERCENT TeamName AS [Team], RN1 AS [1], RN2 AS [2], RN3 AS [3], RN4 AS [4], RN5 AS [5], RN6 AS [6], RN7 AS [7], RN8 AS [8], RN9 AS [9], RN10 AS [10], RN11 AS [11], Total FROM dbo.ResultsTBL WHERE TournID = @TID and TourDIV = @TDIV and TourSub = @TSUB ORDER BY Total DESC", myCon)
                                chkcmd.Parameters.AddWithValue("@TID", TextBox1.Text)
                                chkcmd.Parameters.AddWithValue("@TDIV", lblDiv.Text)
                                chkcmd.Parameters.AddWithValue("@TSUB", lblSDiv.Text)
                                Dim dra As SqlDataReader = chkcmd.ExecuteReader()
                                GVResults.DataSource = dra
                                GVResults.DataBind()
                                dra.Close()
                            End Using
                        Catch ex As Exception

                        Finally
                            myCon.Close()
                        End Try
                End Select
            End If
        Catch ex As Exception
            ' This is reached mainly when CInt rejects the round count. Binding Nothing renders
            ' the results grid with no rows.
            GVResults.DataSource = Nothing
            GVResults.DataBind()

        Finally
            ' Guarantees the shared connection is closed when the page finishes its lookups.
            myCon.Close()

        End Try
    End Sub
End Class
