Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Data
Imports System.Linq
''' <summary>
''' The captain picks a round with B1 to B12, sees the opponent, then picks one of the fixed score
''' pairs with the S buttons. A score click writes both teams' round cells, recomputes both Totals
''' and transfers to Default.aspx. When a round's opponent is "LOS/BYE", the score buttons are
''' disabled.
''' </summary>
Public Class Results
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Created with the page instance and shared by every method below. If the named connection
    ''' string is absent, ConnectionStrings returns Nothing and reading ConnectionString throws
    ''' while the page is being constructed.
    ''' </summary>
    Private myCon As New SqlConnection(ConfigurationManager.ConnectionStrings("Jukskei.My.MySettings.JukskeiConnectionString").ConnectionString)
    ''' <summary>
    ''' Runs on every request, including postbacks, before any click handler. Round-button
    ''' visibility is therefore recomputed from Session("TotRounds") each time.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' PNr is copied into the label here. The score and cancel handlers pass it on to
        ' Default.aspx as PNr1.
        lblPNumber.Text = Session("PNr")
        ' With no TotRounds in the session, the round buttons keep their current visibility.
        If Session("TotRounds") Is Nothing Then
        Else
            lblTotRounds.Text = Session("TotRounds")
            ' CInt throws on an empty or non-numeric value, and this handler has no Try.
            Select Case CInt(lblTotRounds.Text)
                ' Only the first N round buttons are shown, for N from 1 to 12. For example, 4
                ' shows B1 to B4 and hides B5 to B12.
                Case 1
                    ' Visible is kept in view state, so this handler sets all twelve buttons on
                    ' every request. A button shown under an earlier, larger round count is hidden
                    ' again here once Session("TotRounds") drops.
                    B1.Visible = True
                    B2.Visible = False
                    B3.Visible = False
                    B4.Visible = False
                    B5.Visible = False
                    B6.Visible = False
                    B7.Visible = False
                    B8.Visible = False
                    B9.Visible = False
                    B10.Visible = False
                    B11.Visible = False
                    B12.Visible = False
                ' Two rounds: B1 and B2 are shown and B3 to B12 are set hidden, for the same
                ' reason as in Case 1.
                Case 2
                    B1.Visible = True
                    B2.Visible = True
                    B3.Visible = False
                    B4.Visible = False
                    B5.Visible = False
                    B6.Visible = False
                    B7.Visible = False
                    B8.Visible = False
                    B9.Visible = False
                    B10.Visible = False
                    B11.Visible = False
                    B12.Visible = False
                ' Three rounds: B1 to B3 are shown. Each further Case moves the cut-off by one
                ' button, and the pattern stays the same up to Case 12.
                Case 3
                    B1.Visible = True
                    B2.Visible = True
                    B3.Visible = True
                    B4.Visible = False
                    B5.Visible = False
                    B6.Visible = False
                    B7.Visible = False
                    B8.Visible = False
                    B9.Visible = False
                    B10.Visible = False
                    B11.Visible = False
                    B12.Visible = False
                Case 4
                    B1.Visible = True
                    B2.Visible = True
                    B3.Visible = True
                    B4.Visible = True
                    B5.Visible = False
                    B6.Visible = False
                    B7.Visible = False
                    B8.Visible = False
                    B9.Visible = False
                    B10.Visible = False
                    B11.Visible = False
                    B12.Visible = False
                Case 5
                    B1.Visible = True
                    B2.Visible = True
                    B3.Visible = True
                    B4.Visible = True
                    B5.Visible = True
                    B6.Visible = False
                    B7.Visible = False
                    B8.Visible = False
                    B9.Visible = False
                    B10.Visible = False
                    B11.Visible = False
                    B12.Visible = False
                ' Six rounds: B1 to B6 are shown. A hidden button is not rendered, so the captain
                ' cannot pick a round above the count from this page.
                Case 6
                    B1.Visible = True
                    B2.Visible = True
                    B3.Visible = True
                    B4.Visible = True
                    B5.Visible = True
                    B6.Visible = True
                    B7.Visible = False
                    B8.Visible = False
                    B9.Visible = False
                    B10.Visible = False
                    B11.Visible = False
                    B12.Visible = False
                Case 7
                    B1.Visible = True
                    B2.Visible = True
                    B3.Visible = True
                    B4.Visible = True
                    B5.Visible = True
                    B6.Visible = True
                    B7.Visible = True
                    B8.Visible = False
                    B9.Visible = False
                    B10.Visible = False
                    B11.Visible = False
                    B12.Visible = False
                Case 8
                    B1.Visible = True
                    B2.Visible = True
                    B3.Visible = True
                    B4.Visible = True
                    B5.Visible = True
                    B6.Visible = True
                    B7.Visible = True
                    B8.Visible = True
                    B9.Visible = False
                    B10.Visible = False
                    B11.Visible = False
                    B12.Visible = False
                ' Nine rounds: B1 to B9 are shown and B10 to B12 are hidden.
                Case 9
                    B1.Visible = True
                    B2.Visible = True
                    B3.Visible = True
                    B4.Visible = True
                    B5.Visible = True
                    B6.Visible = True
                    B7.Visible = True
                    B8.Visible = True
                    B9.Visible = True
                    B10.Visible = False
                    B11.Visible = False
                    B12.Visible = False
                Case 10
                    B1.Visible = True
                    B2.Visible = True
                    B3.Visible = True
                    B4.Visible = True
                    B5.Visible = True
                    B6.Visible = True
                    B7.Visible = True
                    B8.Visible = True
                    B9.Visible = True
                    B10.Visible = True
                    B11.Visible = False
                    B12.Visible = False
                Case 11
                    B1.Visible = True
                    B2.Visible = True
                    B3.Visible = True
                    B4.Visible = True
                    B5.Visible = True
                    B6.Visible = True
                    B7.Visible = True
                    B8.Visible = True
                    B9.Visible = True
                    B10.Visible = True
                    B11.Visible = True
                    B12.Visible = False
                ' Twelve is the largest count with its own Case, and here every round button is
                ' shown.
                Case 12
                    B1.Visible = True
                    B2.Visible = True
                    B3.Visible = True
                    B4.Visible = True
                    B5.Visible = True
                    B6.Visible = True
                    B7.Visible = True
                    B8.Visible = True
                    B9.Visible = True
                    B10.Visible = True
                    B11.Visible = True
                    B12.Visible = True
                ' Zero, a negative number or anything above 12 hides every round button, leaving
                ' no round to pick.
                Case Else
                    ' With every round button hidden, no round handler can run and lblRound stays
                    ' empty. Any score click then only shows the prompt and writes nothing.
                    B1.Visible = False
                    B2.Visible = False
                    B3.Visible = False
                    B4.Visible = False
                    B5.Visible = False
                    B6.Visible = False
                    B7.Visible = False
                    B8.Visible = False
                    B9.Visible = False
                    B10.Visible = False
                    B11.Visible = False
                    B12.Visible = False
            End Select
        End If


    End Sub

    ''' <summary>
    ''' Leaves without writing anything. PNr1 carries the player number back to the start page.
    ''' </summary>
    Protected Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' lblPNumber was filled from Session("PNr") by Page_Load earlier in this same request.
        ' PNr1 therefore carries the current PNr value, or empty text when PNr is missing.
        Session("PNr1") = lblPNumber.Text
        ' No round or score chosen on this page is stored, because only the score handlers call
        ' the write methods. Server.Transfer ends this request, so nothing after this line runs.
        Server.Transfer("Default.aspx")
    End Sub

    ''' <summary>
    ''' Selecting a round only changes the page; nothing is written until a score button is clicked.
    ''' Round n reads Session("VSn") and Session("VSIDn"), so those keys must exist for every
    ''' visible round.
    ''' </summary>
    Protected Sub B1_Click(sender As Object, e As EventArgs) Handles B1.Click
        ' Resets the score labels and highlight left from a previously selected round before
        ' switching to this one.
        Call CLEARSCORE()
        ' LoadRoundToText and ResultsVS switch on this text with string Case labels. It must be
        ' exactly "1", because a value such as " 1" would match no Case, and then nothing would be
        ' written.
        lblRound.Text = "1"

        ' The chosen round turns MediumVioletRed and all others go back to Green, since colours
        ' persist across postbacks.
        B1.BackColor = System.Drawing.Color.MediumVioletRed
        B2.BackColor = System.Drawing.Color.Green
        B3.BackColor = System.Drawing.Color.Green
        B4.BackColor = System.Drawing.Color.Green
        B5.BackColor = System.Drawing.Color.Green
        B6.BackColor = System.Drawing.Color.Green
        B7.BackColor = System.Drawing.Color.Green
        B8.BackColor = System.Drawing.Color.Green
        B9.BackColor = System.Drawing.Color.Green
        B10.BackColor = System.Drawing.Color.Green
        B11.BackColor = System.Drawing.Color.Green
        B12.BackColor = System.Drawing.Color.Green

        ' The & operator turns a missing session value into empty text, so an absent VS1 shows as
        ' the team name followed by " vs " and nothing else. This label is display only, and no
        ' write step reads it.
        Label5.Text = Session("MT") & " vs " & Session("VS1")
        ' Label6 holds the opponent id for TotVSUpdate and keeps it until the score click through
        ' view state.
        Label6.Text = Session("VSID1")
        ' Clears the prompt that CLEARSCORE sets while lblRound is still empty on the first round
        ' click.
        Label7.Text = Nothing
        ' The text must match "LOS/BYE" exactly. Any other opponent name, including a missing
        ' session value, leads to the score buttons being enabled.
        If Session("VS1") = "LOS/BYE" Then
            ' CLEARSCORE has already emptied both score labels. After LOS there is no enabled
            ' score button, so a bye round cannot receive a score from this page.
            Call LOS()
        Else
            ' Needed for normal rounds because a bye round picked earlier leaves the score buttons
            ' disabled across postbacks.
            Call NieLOS()
        End If
    End Sub

    ''' <summary>
    ''' B2 to B12 follow the same steps as B1_Click, each with its own round number and VSn and
    ''' VSIDn session keys.
    ''' </summary>
    Protected Sub B2_Click(sender As Object, e As EventArgs) Handles B2.Click
        ' CLEARSCORE runs while lblRound still holds the previous round number. Its prompt branch
        ' is therefore skipped on every round click after the first.
        Call CLEARSCORE()
        ' With "2" here, a later score click makes LoadRoundToText write RN2, TIDRn2 and TNmeRn2
        ' in the own row. ResultsVS writes the same three columns in the opponent row.
        lblRound.Text = "2"

        B2.BackColor = System.Drawing.Color.MediumVioletRed
        B1.BackColor = System.Drawing.Color.Green
        B3.BackColor = System.Drawing.Color.Green
        B4.BackColor = System.Drawing.Color.Green
        B5.BackColor = System.Drawing.Color.Green
        B6.BackColor = System.Drawing.Color.Green
        B7.BackColor = System.Drawing.Color.Green
        B8.BackColor = System.Drawing.Color.Green
        B9.BackColor = System.Drawing.Color.Green
        B10.BackColor = System.Drawing.Color.Green
        B11.BackColor = System.Drawing.Color.Green
        B12.BackColor = System.Drawing.Color.Green

        ' Session("VS2") is read again on the score click, by LoadRoundToText and ResultsVS. If
        ' the session value changes between the two requests, the stored opponent name comes from
        ' the later request.
        Label5.Text = Session("MT") & " vs " & Session("VS2")
        ' Label6 freezes the opponent id at the time of the round click. LoadRoundToText and
        ' ResultsVS read Session("VSID2") again on the score click, so the two ids only agree
        ' while the session value is unchanged.
        Label6.Text = Session("VSID2")
        Label7.Text = Nothing
        If Session("VS2") = "LOS/BYE" Then
            Call LOS()
        Else
            Call NieLOS()
        End If
    End Sub

    ''' <summary>
    ''' Round 3. Session("VS3") supplies the opponent name for Label5 and the bye check, and
    ''' Session("VSID3") the id kept in Label6.
    ''' </summary>
    Protected Sub B3_Click(sender As Object, e As EventArgs) Handles B3.Click
        Call CLEARSCORE()
        ' A later score click with "3" here writes RN3, TIDRn3 and TNmeRn3. For example, S3 puts
        ' "2.50" in the own row and "12.50" in the opponent's row.
        lblRound.Text = "3"

        B3.BackColor = System.Drawing.Color.MediumVioletRed
        B2.BackColor = System.Drawing.Color.Green
        B1.BackColor = System.Drawing.Color.Green
        B4.BackColor = System.Drawing.Color.Green
        B5.BackColor = System.Drawing.Color.Green
        B6.BackColor = System.Drawing.Color.Green
        B7.BackColor = System.Drawing.Color.Green
        B8.BackColor = System.Drawing.Color.Green
        B9.BackColor = System.Drawing.Color.Green
        B10.BackColor = System.Drawing.Color.Green
        B11.BackColor = System.Drawing.Color.Green
        B12.BackColor = System.Drawing.Color.Green
        Label5.Text = Session("MT") & " vs " & Session("VS3")
        ' A missing VSID3 leaves Label6 empty. The opponent write in ResultsVS uses
        ' Session("VSID3") directly, while TotVSUpdate uses this label.
        Label6.Text = Session("VSID3")
        Label7.Text = Nothing
        If Session("VS3") = "LOS/BYE" Then
            Call LOS()
        Else
            Call NieLOS()
        End If
    End Sub

    ''' <summary>
    ''' Round 4 follows the same steps, keyed on Session("VS4") and Session("VSID4").
    ''' </summary>
    Protected Sub B4_Click(sender As Object, e As EventArgs) Handles B4.Click
        Call CLEARSCORE()
        lblRound.Text = "4"

        B4.BackColor = System.Drawing.Color.MediumVioletRed
        B2.BackColor = System.Drawing.Color.Green
        B3.BackColor = System.Drawing.Color.Green
        B1.BackColor = System.Drawing.Color.Green
        B5.BackColor = System.Drawing.Color.Green
        B6.BackColor = System.Drawing.Color.Green
        B7.BackColor = System.Drawing.Color.Green
        B8.BackColor = System.Drawing.Color.Green
        B9.BackColor = System.Drawing.Color.Green
        B10.BackColor = System.Drawing.Color.Green
        B11.BackColor = System.Drawing.Color.Green
        B12.BackColor = System.Drawing.Color.Green
        Label5.Text = Session("MT") & " vs " & Session("VS4")
        Label6.Text = Session("VSID4")
        Label7.Text = Nothing
        ' For a bye in round 4, LOS runs after CLEARSCORE. The labels are empty, the buttons are
        ' disabled, and no score for round 4 can be posted until a non-bye round is picked.
        If Session("VS4") = "LOS/BYE" Then
            Call LOS()
        Else
            Call NieLOS()
        End If
    End Sub

    ''' <summary>
    ''' Round 5, keyed on Session("VS5") and Session("VSID5").
    ''' </summary>
    Protected Sub B5_Click(sender As Object, e As EventArgs) Handles B5.Click
        Call CLEARSCORE()
        lblRound.Text = "5"

        B5.BackColor = System.Drawing.Color.MediumVioletRed
        B2.BackColor = System.Drawing.Color.Green
        B3.BackColor = System.Drawing.Color.Green
        B4.BackColor = System.Drawing.Color.Green
        B1.BackColor = System.Drawing.Color.Green
        B6.BackColor = System.Drawing.Color.Green
        B7.BackColor = System.Drawing.Color.Green
        B8.BackColor = System.Drawing.Color.Green
        B9.BackColor = System.Drawing.Color.Green
        B10.BackColor = System.Drawing.Color.Green
        B11.BackColor = System.Drawing.Color.Green
        B12.BackColor = System.Drawing.Color.Green
        ' For example, with MT "Team A" and VS5 "Team B", the label reads "Team A vs Team B".
        Label5.Text = Session("MT") & " vs " & Session("VS5")
        Label6.Text = Session("VSID5")
        Label7.Text = Nothing
        If Session("VS5") = "LOS/BYE" Then
            Call LOS()
        Else
            Call NieLOS()
        End If
    End Sub

    ''' <summary>
    ''' Round 6, keyed on Session("VS6") and Session("VSID6").
    ''' </summary>
    Protected Sub B6_Click(sender As Object, e As EventArgs) Handles B6.Click
        Call CLEARSCORE()
        lblRound.Text = "6"

        ' Button colours are kept in view state. The highlight therefore survives a postback that
        ' only shows the prompt, and it is replaced only by another round click.
        B6.BackColor = System.Drawing.Color.MediumVioletRed
        B2.BackColor = System.Drawing.Color.Green
        B3.BackColor = System.Drawing.Color.Green
        B4.BackColor = System.Drawing.Color.Green
        B5.BackColor = System.Drawing.Color.Green
        B1.BackColor = System.Drawing.Color.Green
        B7.BackColor = System.Drawing.Color.Green
        B8.BackColor = System.Drawing.Color.Green
        B9.BackColor = System.Drawing.Color.Green
        B10.BackColor = System.Drawing.Color.Green
        B11.BackColor = System.Drawing.Color.Green
        B12.BackColor = System.Drawing.Color.Green
        Label5.Text = Session("MT") & " vs " & Session("VS6")
        Label6.Text = Session("VSID6")
        Label7.Text = Nothing
        If Session("VS6") = "LOS/BYE" Then
            Call LOS()
        Else
            Call NieLOS()
        End If
    End Sub

    ''' <summary>
    ''' Round 7, keyed on Session("VS7") and Session("VSID7").
    ''' </summary>
    Protected Sub B7_Click(sender As Object, e As EventArgs) Handles B7.Click
        Call CLEARSCORE()
        ' lblRound keeps only the most recent round click. If round 3 is picked and then round 7,
        ' a score click writes the round 7 columns.
        lblRound.Text = "7"

        B7.BackColor = System.Drawing.Color.MediumVioletRed
        B2.BackColor = System.Drawing.Color.Green
        B3.BackColor = System.Drawing.Color.Green
        B4.BackColor = System.Drawing.Color.Green
        B5.BackColor = System.Drawing.Color.Green
        B6.BackColor = System.Drawing.Color.Green
        B1.BackColor = System.Drawing.Color.Green
        B8.BackColor = System.Drawing.Color.Green
        B9.BackColor = System.Drawing.Color.Green
        B10.BackColor = System.Drawing.Color.Green
        B11.BackColor = System.Drawing.Color.Green
        B12.BackColor = System.Drawing.Color.Green
        Label5.Text = Session("MT") & " vs " & Session("VS7")
        Label6.Text = Session("VSID7")
        Label7.Text = Nothing
        If Session("VS7") = "LOS/BYE" Then
            Call LOS()
        Else
            Call NieLOS()
        End If
    End Sub

    ''' <summary>
    ''' Round 8, keyed on Session("VS8") and Session("VSID8").
    ''' </summary>
    Protected Sub B8_Click(sender As Object, e As EventArgs) Handles B8.Click
        Call CLEARSCORE()
        lblRound.Text = "8"

        B8.BackColor = System.Drawing.Color.MediumVioletRed
        B2.BackColor = System.Drawing.Color.Green
        B3.BackColor = System.Drawing.Color.Green
        B4.BackColor = System.Drawing.Color.Green
        B5.BackColor = System.Drawing.Color.Green
        B6.BackColor = System.Drawing.Color.Green
        B7.BackColor = System.Drawing.Color.Green
        B1.BackColor = System.Drawing.Color.Green
        B9.BackColor = System.Drawing.Color.Green
        B10.BackColor = System.Drawing.Color.Green
        B11.BackColor = System.Drawing.Color.Green
        B12.BackColor = System.Drawing.Color.Green
        Label5.Text = Session("MT") & " vs " & Session("VS8")
        ' Label6 is overwritten on each round click. TotVSUpdate therefore recomputes the total of
        ' the opponent of the last round picked.
        Label6.Text = Session("VSID8")
        Label7.Text = Nothing
        If Session("VS8") = "LOS/BYE" Then
            Call LOS()
        Else
            Call NieLOS()
        End If
    End Sub

    ''' <summary>
    ''' Round 9, keyed on Session("VS9") and Session("VSID9").
    ''' </summary>
    Protected Sub B9_Click(sender As Object, e As EventArgs) Handles B9.Click
        Call CLEARSCORE()
        lblRound.Text = "9"

        B9.BackColor = System.Drawing.Color.MediumVioletRed
        B2.BackColor = System.Drawing.Color.Green
        B3.BackColor = System.Drawing.Color.Green
        B4.BackColor = System.Drawing.Color.Green
        B5.BackColor = System.Drawing.Color.Green
        B6.BackColor = System.Drawing.Color.Green
        B7.BackColor = System.Drawing.Color.Green
        B8.BackColor = System.Drawing.Color.Green
        B1.BackColor = System.Drawing.Color.Green
        B10.BackColor = System.Drawing.Color.Green
        B11.BackColor = System.Drawing.Color.Green
        B12.BackColor = System.Drawing.Color.Green
        Label5.Text = Session("MT") & " vs " & Session("VS9")
        Label6.Text = Session("VSID9")
        Label7.Text = Nothing
        ' An opponent name such as "LOS/BYE " with a trailing space does not match, because the
        ' comparison is exact. The score buttons are then enabled for that round.
        If Session("VS9") = "LOS/BYE" Then
            Call LOS()
        Else
            Call NieLOS()
        End If
    End Sub

    ''' <summary>
    ''' Round 10, keyed on Session("VS10") and Session("VSID10").
    ''' </summary>
    Protected Sub B10_Click(sender As Object, e As EventArgs) Handles B10.Click
        Call CLEARSCORE()
        ' "10" is matched as a whole string by Case "10" in the writers. It cannot fall into Case
        ' "1".
        lblRound.Text = "10"

        B10.BackColor = System.Drawing.Color.MediumVioletRed
        B2.BackColor = System.Drawing.Color.Green
        B3.BackColor = System.Drawing.Color.Green
        B4.BackColor = System.Drawing.Color.Green
        B5.BackColor = System.Drawing.Color.Green
        B6.BackColor = System.Drawing.Color.Green
        B7.BackColor = System.Drawing.Color.Green
        B8.BackColor = System.Drawing.Color.Green
        B9.BackColor = System.Drawing.Color.Green
        B1.BackColor = System.Drawing.Color.Green
        B11.BackColor = System.Drawing.Color.Green
        B12.BackColor = System.Drawing.Color.Green

        Label5.Text = Session("MT") & " vs " & Session("VS10")
        Label6.Text = Session("VSID10")
        Label7.Text = Nothing
        If Session("VS10") = "LOS/BYE" Then
            Call LOS()
        Else
            Call NieLOS()
        End If
    End Sub

    ''' <summary>
    ''' Round 11, keyed on Session("VS11") and Session("VSID11").
    ''' </summary>
    Protected Sub B11_Click(sender As Object, e As EventArgs) Handles B11.Click
        Call CLEARSCORE()
        lblRound.Text = "11"

        B11.BackColor = System.Drawing.Color.MediumVioletRed
        B2.BackColor = System.Drawing.Color.Green
        B3.BackColor = System.Drawing.Color.Green
        B4.BackColor = System.Drawing.Color.Green
        B5.BackColor = System.Drawing.Color.Green
        B6.BackColor = System.Drawing.Color.Green
        B7.BackColor = System.Drawing.Color.Green
        B8.BackColor = System.Drawing.Color.Green
        B9.BackColor = System.Drawing.Color.Green
        B10.BackColor = System.Drawing.Color.Green
        B1.BackColor = System.Drawing.Color.Green
        B12.BackColor = System.Drawing.Color.Green
        Label5.Text = Session("MT") & " vs " & Session("VS11")
        ' The id kept here for round 11 is the Teamid that TotVSUpdate looks up. It must equal the
        ' opponent row's Teamid for its Total to be recomputed.
        Label6.Text = Session("VSID11")
        Label7.Text = Nothing
        If Session("VS11") = "LOS/BYE" Then
            Call LOS()
        Else
            Call NieLOS()
        End If
    End Sub

    ''' <summary>
    ''' Round 12 is the last round with a button. It is keyed on Session("VS12") and
    ''' Session("VSID12").
    ''' </summary>
    Protected Sub B12_Click(sender As Object, e As EventArgs) Handles B12.Click
        Call CLEARSCORE()
        lblRound.Text = "12"

        B12.BackColor = System.Drawing.Color.MediumVioletRed
        B2.BackColor = System.Drawing.Color.Green
        B3.BackColor = System.Drawing.Color.Green
        B4.BackColor = System.Drawing.Color.Green
        B5.BackColor = System.Drawing.Color.Green
        B6.BackColor = System.Drawing.Color.Green
        B7.BackColor = System.Drawing.Color.Green
        B8.BackColor = System.Drawing.Color.Green
        B9.BackColor = System.Drawing.Color.Green
        B10.BackColor = System.Drawing.Color.Green
        B11.BackColor = System.Drawing.Color.Green
        B1.BackColor = System.Drawing.Color.Green

        ' Like every round handler, this builds the heading from Session("MT"). That is the same
        ' value ResultsVS writes into the opponent's TNmeRn cell.
        Label5.Text = Session("MT") & " vs " & Session("VS12")
        Label6.Text = Session("VSID12")
        Label7.Text = Nothing
        If Session("VS12") = "LOS/BYE" Then
            Call LOS()
        Else
            Call NieLOS()
        End If
    End Sub
    ''' <summary>
    ''' Score button for the pair 0 to 15. Once a round is set, the four database steps run in a
    ''' fixed order and then the transfer follows. An exception from any step ends the handler
    ''' before PNr1 is set, and any write already done stays in the table.
    ''' </summary>
    Protected Sub S1_Click(sender As Object, e As EventArgs) Handles S1.Click
        ' In Visual Basic, comparing a String to Nothing with = treats Nothing as an empty string,
        ' so this is true whenever the label is empty. lblRound keeps its text across postbacks
        ' through view state, which links the round click to this later score click.
        If lblRound.Text = Nothing Then
            ' Label7 keeps this text through view state until the next round click clears it.
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        Else
            ' Pair 0 for this team and 15 for the opponent. Every pair below adds up to 15.
            lblMyTot.Text = "0"
            ' lblMyTot is read by LoadRoundToText and lblVsTot by ResultsVS. Both must be set
            ' before the calls below, or the cells get the empty text left by CLEARSCORE.
            lblVsTot.Text = "15"

            ' The colours only show if this page renders again. After a successful
            ' Server.Transfer, the browser receives the output of Default.aspx.
            S1.BackColor = System.Drawing.Color.MediumVioletRed

            S2.BackColor = System.Drawing.Color.Green
            S3.BackColor = System.Drawing.Color.Green
            S4.BackColor = System.Drawing.Color.Green
            S5.BackColor = System.Drawing.Color.Green
            S6.BackColor = System.Drawing.Color.Green
            S7.BackColor = System.Drawing.Color.Green
            S8.BackColor = System.Drawing.Color.Green
            S9.BackColor = System.Drawing.Color.Green
            S10.BackColor = System.Drawing.Color.Green
            S11.BackColor = System.Drawing.Color.Green
            S12.BackColor = System.Drawing.Color.Green
            S13.BackColor = System.Drawing.Color.Green
            S15.BackColor = System.Drawing.Color.Green
            S16.BackColor = System.Drawing.Color.Green
            S17.BackColor = System.Drawing.Color.Green
            S18.BackColor = System.Drawing.Color.Green
            ' A prompt left from an earlier empty click is cleared here. It has no effect on what
            ' is written.
            Label7.Text = Nothing
            ' The order matters: both round cells are written first, then each Total is recomputed
            ' from the stored rows. Running a total update before the writes would compute it from
            ' the previous round values.
            Call LoadRoundToText()
            ' This writes the opponent row for the same round, keyed by the session's VSIDn. It
            ' therefore needs the same lblRound value that LoadRoundToText just used.
            Call ResultsVS()
            ' This reads the own row back by Session("MTID"), so it sees the round cell
            ' LoadRoundToText has just stored.
            Call TotUpdate()
            ' This reads the opponent row back by Label6, so it sees the mirror value ResultsVS
            ' has just stored.
            Call TotVSUpdate()
            ' Default.aspx gets the player number back from PNr1 after the transfer.
            Session("PNr1") = lblPNumber.Text
            ' Server.Transfer hands the request to Default.aspx on the server and ends this
            ' response. The browser address still shows this page.
            Server.Transfer("Default.aspx")
        End If
    End Sub

    ''' <summary>
    ''' Same flow as S1_Click. Only the two label values and the highlighted button differ.
    ''' </summary>
    Protected Sub S2_Click(sender As Object, e As EventArgs) Handles S2.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        Else
            ' Pair 2 to 13.
            lblMyTot.Text = "2"
            ' Worked check: 2 + 13 = 15, so the two rows for this round add up to 15, as with
            ' every pair.
            lblVsTot.Text = "13"

            S2.BackColor = System.Drawing.Color.MediumVioletRed

            S1.BackColor = System.Drawing.Color.Green
            S3.BackColor = System.Drawing.Color.Green
            S4.BackColor = System.Drawing.Color.Green
            S5.BackColor = System.Drawing.Color.Green
            S6.BackColor = System.Drawing.Color.Green
            S7.BackColor = System.Drawing.Color.Green
            S8.BackColor = System.Drawing.Color.Green
            S9.BackColor = System.Drawing.Color.Green
            S10.BackColor = System.Drawing.Color.Green
            S11.BackColor = System.Drawing.Color.Green
            S12.BackColor = System.Drawing.Color.Green
            S13.BackColor = System.Drawing.Color.Green
            S15.BackColor = System.Drawing.Color.Green
            S16.BackColor = System.Drawing.Color.Green
            S17.BackColor = System.Drawing.Color.Green
            S18.BackColor = System.Drawing.Color.Green
            Label7.Text = Nothing
            ' For round 5, for example, this writes "2" into RN5 of the own row. ResultsVS then
            ' writes "13" into RN5 of the opponent row.
            Call LoadRoundToText()
            Call ResultsVS()
            Call TotUpdate()
            Call TotVSUpdate()
            Session("PNr1") = lblPNumber.Text
            ' This line is reached only when all four steps completed without an exception.
            Server.Transfer("Default.aspx")
        End If
    End Sub

    ''' <summary>
    ''' Pair 2.50 to 12.50. In the totals, CDec reads "2.50" back as 2.50.
    ''' </summary>
    Protected Sub S3_Click(sender As Object, e As EventArgs) Handles S3.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        Else
            ' Pair 2.50 to 12.50. The two decimals are kept as typed because the value is stored
            ' as text.
            lblMyTot.Text = "2.50"
            ' For example, if the opponent row already holds 8 and 5 in two earlier rounds and
            ' zeros elsewhere, its total becomes 8 + 5 + 12.50 = 25.50.
            lblVsTot.Text = "12.50"

            S3.BackColor = System.Drawing.Color.MediumVioletRed

            S2.BackColor = System.Drawing.Color.Green
            S1.BackColor = System.Drawing.Color.Green
            S4.BackColor = System.Drawing.Color.Green
            S5.BackColor = System.Drawing.Color.Green
            S6.BackColor = System.Drawing.Color.Green
            S7.BackColor = System.Drawing.Color.Green
            S8.BackColor = System.Drawing.Color.Green
            S9.BackColor = System.Drawing.Color.Green
            S10.BackColor = System.Drawing.Color.Green
            S11.BackColor = System.Drawing.Color.Green
            S12.BackColor = System.Drawing.Color.Green
            S13.BackColor = System.Drawing.Color.Green
            S15.BackColor = System.Drawing.Color.Green
            S16.BackColor = System.Drawing.Color.Green
            S17.BackColor = System.Drawing.Color.Green
            S18.BackColor = System.Drawing.Color.Green
            Label7.Text = Nothing
            ' The text "2.50" is stored unchanged. The decimals survive because the parameter is
            ' NVarChar, not a numeric type.
            Call LoadRoundToText()
            Call ResultsVS()
            Call TotUpdate()
            Call TotVSUpdate()
            Session("PNr1") = lblPNumber.Text
            Server.Transfer("Default.aspx")
        End If
    End Sub

    ''' <summary>
    ''' Unlike S1 to S3, the round check returns early and the rest of the handler follows End If.
    ''' The effect is the same.
    ''' </summary>
    Protected Sub S4_Click(sender As Object, e As EventArgs) Handles S4.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If

        ' Here Label7 is cleared before the labels and colours are set, rather than after. Nothing
        ' reads Label7 in between, so the order has no effect.
        Label7.Text = Nothing
        ' Pair 3 to 12.
        lblMyTot.Text = "3"
        ' 3 + 12 = 15.
        lblVsTot.Text = "12"

        S4.BackColor = System.Drawing.Color.MediumVioletRed

        S2.BackColor = System.Drawing.Color.Green
        S3.BackColor = System.Drawing.Color.Green
        S1.BackColor = System.Drawing.Color.Green
        S5.BackColor = System.Drawing.Color.Green
        S6.BackColor = System.Drawing.Color.Green
        S7.BackColor = System.Drawing.Color.Green
        S8.BackColor = System.Drawing.Color.Green
        S9.BackColor = System.Drawing.Color.Green
        S10.BackColor = System.Drawing.Color.Green
        S11.BackColor = System.Drawing.Color.Green
        S12.BackColor = System.Drawing.Color.Green
        S13.BackColor = System.Drawing.Color.Green
        S15.BackColor = System.Drawing.Color.Green
        S16.BackColor = System.Drawing.Color.Green
        S17.BackColor = System.Drawing.Color.Green
        S18.BackColor = System.Drawing.Color.Green

        ' lblRound still holds the round from the earlier round click, kept through view state.
        ' This call relies on that value.
        Call LoadRoundToText()
        Call ResultsVS()
        Call TotUpdate()
        Call TotVSUpdate()
        Session("PNr1") = lblPNumber.Text
        ' Server.Transfer ends the request, so nothing after it in this handler would run.
        Server.Transfer("Default.aspx")
    End Sub

    ''' <summary>
    ''' Pair 4.50 to 10.50, with 4.50 + 10.50 = 15.
    ''' </summary>
    Protected Sub S5_Click(sender As Object, e As EventArgs) Handles S5.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If

        Label7.Text = Nothing
        ' Pair 4.50 to 10.50.
        lblMyTot.Text = "4.50"
        ' ResultsVS stores "10.50" in the opponent row. TotVSUpdate adds it into that team's
        ' Total.
        lblVsTot.Text = "10.50"

        S5.BackColor = System.Drawing.Color.MediumVioletRed

        S2.BackColor = System.Drawing.Color.Green
        S3.BackColor = System.Drawing.Color.Green
        S4.BackColor = System.Drawing.Color.Green
        S1.BackColor = System.Drawing.Color.Green
        S6.BackColor = System.Drawing.Color.Green
        S7.BackColor = System.Drawing.Color.Green
        S8.BackColor = System.Drawing.Color.Green
        S9.BackColor = System.Drawing.Color.Green
        S10.BackColor = System.Drawing.Color.Green
        S11.BackColor = System.Drawing.Color.Green
        S12.BackColor = System.Drawing.Color.Green
        S13.BackColor = System.Drawing.Color.Green
        S15.BackColor = System.Drawing.Color.Green
        S16.BackColor = System.Drawing.Color.Green
        S17.BackColor = System.Drawing.Color.Green
        S18.BackColor = System.Drawing.Color.Green

        ' If this write throws, for example because a session key is missing, the error
        ' propagates. The opponent row and both totals are then left as they were.
        Call LoadRoundToText()
        Call ResultsVS()
        Call TotUpdate()
        Call TotVSUpdate()
        Session("PNr1") = lblPNumber.Text

        Server.Transfer("Default.aspx")

    End Sub

    ''' <summary>
    ''' Pair 5 to 10.
    ''' </summary>
    Protected Sub S6_Click(sender As Object, e As EventArgs) Handles S6.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If

        Label7.Text = Nothing
        ' Pair 5 to 10.
        lblMyTot.Text = "5"
        ' 5 + 10 = 15. The mirror button S12 stores the same two numbers the other way round.
        lblVsTot.Text = "10"

        S6.BackColor = System.Drawing.Color.MediumVioletRed

        S2.BackColor = System.Drawing.Color.Green
        S3.BackColor = System.Drawing.Color.Green
        S4.BackColor = System.Drawing.Color.Green
        S5.BackColor = System.Drawing.Color.Green
        S1.BackColor = System.Drawing.Color.Green
        S7.BackColor = System.Drawing.Color.Green
        S8.BackColor = System.Drawing.Color.Green
        S9.BackColor = System.Drawing.Color.Green
        S10.BackColor = System.Drawing.Color.Green
        S11.BackColor = System.Drawing.Color.Green
        S12.BackColor = System.Drawing.Color.Green
        S13.BackColor = System.Drawing.Color.Green
        S15.BackColor = System.Drawing.Color.Green
        S16.BackColor = System.Drawing.Color.Green
        S17.BackColor = System.Drawing.Color.Green
        S18.BackColor = System.Drawing.Color.Green

        ' The own row is found here by Session("IOrder"), while TotUpdate uses Session("MTID").
        ' Both must point at the same row for this score to count in Total.
        Call LoadRoundToText()
        Call ResultsVS()
        Call TotUpdate()
        Call TotVSUpdate()
        Session("PNr1") = lblPNumber.Text

        Server.Transfer("Default.aspx")

    End Sub

    ''' <summary>
    ''' Pair 5.50 to 9.50.
    ''' </summary>
    Protected Sub S7_Click(sender As Object, e As EventArgs) Handles S7.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If

        Label7.Text = Nothing
        ' Pair 5.50 to 9.50.
        lblMyTot.Text = "5.50"
        ' 5.50 + 9.50 = 15.
        lblVsTot.Text = "9.50"

        S7.BackColor = System.Drawing.Color.MediumVioletRed

        S2.BackColor = System.Drawing.Color.Green
        S3.BackColor = System.Drawing.Color.Green
        S4.BackColor = System.Drawing.Color.Green
        S5.BackColor = System.Drawing.Color.Green
        S6.BackColor = System.Drawing.Color.Green
        S1.BackColor = System.Drawing.Color.Green
        S8.BackColor = System.Drawing.Color.Green
        S9.BackColor = System.Drawing.Color.Green
        S10.BackColor = System.Drawing.Color.Green
        S11.BackColor = System.Drawing.Color.Green
        S12.BackColor = System.Drawing.Color.Green
        S13.BackColor = System.Drawing.Color.Green
        S15.BackColor = System.Drawing.Color.Green
        S16.BackColor = System.Drawing.Color.Green
        S17.BackColor = System.Drawing.Color.Green
        S18.BackColor = System.Drawing.Color.Green

        ' The values written are the literal label texts "5.50" and "9.50", not numbers formatted
        ' by the current culture.
        Call LoadRoundToText()
        Call ResultsVS()
        Call TotUpdate()
        Call TotVSUpdate()
        Session("PNr1") = lblPNumber.Text

        Server.Transfer("Default.aspx")

    End Sub

    ''' <summary>
    ''' Pair 7 to 8, the closest non-drawn result.
    ''' </summary>
    Protected Sub S8_Click(sender As Object, e As EventArgs) Handles S8.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If

        Label7.Text = Nothing
        ' Pair 7 to 8.
        lblMyTot.Text = "7"
        ' 7 + 8 = 15.
        lblVsTot.Text = "8"

        S8.BackColor = System.Drawing.Color.MediumVioletRed

        S2.BackColor = System.Drawing.Color.Green
        S3.BackColor = System.Drawing.Color.Green
        S4.BackColor = System.Drawing.Color.Green
        S5.BackColor = System.Drawing.Color.Green
        S6.BackColor = System.Drawing.Color.Green
        S7.BackColor = System.Drawing.Color.Green
        S1.BackColor = System.Drawing.Color.Green
        S9.BackColor = System.Drawing.Color.Green
        S10.BackColor = System.Drawing.Color.Green
        S11.BackColor = System.Drawing.Color.Green
        S12.BackColor = System.Drawing.Color.Green
        S13.BackColor = System.Drawing.Color.Green
        S15.BackColor = System.Drawing.Color.Green
        S16.BackColor = System.Drawing.Color.Green
        S17.BackColor = System.Drawing.Color.Green
        S18.BackColor = System.Drawing.Color.Green

        ' If the round's opponent id does not match any Teamid, ResultsVS updates no row. No error
        ' is raised, and the steps continue.
        Call LoadRoundToText()
        Call ResultsVS()
        Call TotUpdate()
        Call TotVSUpdate()
        Session("PNr1") = lblPNumber.Text

        Server.Transfer("Default.aspx")

    End Sub

    ''' <summary>
    ''' Pair 7.50 to 7.50, a draw.
    ''' </summary>
    Protected Sub S9_Click(sender As Object, e As EventArgs) Handles S9.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If

        Label7.Text = Nothing
        ' Pair 7.50 to 7.50, the only drawn pair.
        lblMyTot.Text = "7.50"
        ' Both rows get the same text "7.50", and each Total rises by 7.50.
        lblVsTot.Text = "7.50"

        S9.BackColor = System.Drawing.Color.MediumVioletRed

        S2.BackColor = System.Drawing.Color.Green
        S3.BackColor = System.Drawing.Color.Green
        S4.BackColor = System.Drawing.Color.Green
        S5.BackColor = System.Drawing.Color.Green
        S6.BackColor = System.Drawing.Color.Green
        S7.BackColor = System.Drawing.Color.Green
        S8.BackColor = System.Drawing.Color.Green
        S1.BackColor = System.Drawing.Color.Green
        S10.BackColor = System.Drawing.Color.Green
        S11.BackColor = System.Drawing.Color.Green
        S12.BackColor = System.Drawing.Color.Green
        S13.BackColor = System.Drawing.Color.Green
        S15.BackColor = System.Drawing.Color.Green
        S16.BackColor = System.Drawing.Color.Green
        S17.BackColor = System.Drawing.Color.Green
        S18.BackColor = System.Drawing.Color.Green

        ' After a draw, each team's Total includes the same 7.50 for this round.
        Call LoadRoundToText()
        Call ResultsVS()
        Call TotUpdate()
        Call TotVSUpdate()
        Session("PNr1") = lblPNumber.Text

        Server.Transfer("Default.aspx")

    End Sub

    ''' <summary>
    ''' Pair 8 to 7, the mirror of S8.
    ''' </summary>
    Protected Sub S10_Click(sender As Object, e As EventArgs) Handles S10.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If

        Label7.Text = Nothing
            ' Pair 8 to 7, the mirror of S8.
            lblMyTot.Text = "8"
            ' 8 + 7 = 15.
            lblVsTot.Text = "7"

            S10.BackColor = System.Drawing.Color.MediumVioletRed
            S2.BackColor = System.Drawing.Color.Green
            S3.BackColor = System.Drawing.Color.Green
            S4.BackColor = System.Drawing.Color.Green
            S5.BackColor = System.Drawing.Color.Green
            S6.BackColor = System.Drawing.Color.Green
            S7.BackColor = System.Drawing.Color.Green
            S8.BackColor = System.Drawing.Color.Green
            S9.BackColor = System.Drawing.Color.Green
            S1.BackColor = System.Drawing.Color.Green
            S11.BackColor = System.Drawing.Color.Green
            S12.BackColor = System.Drawing.Color.Green
            S13.BackColor = System.Drawing.Color.Green
            S15.BackColor = System.Drawing.Color.Green
            S16.BackColor = System.Drawing.Color.Green
            S17.BackColor = System.Drawing.Color.Green
            S18.BackColor = System.Drawing.Color.Green

            ' Clicking a score for a round that already holds values overwrites both rows' cells
            ' for that round. The totals are then recomputed from the rows, so they do not count
            ' the round twice.
            Call LoadRoundToText()
            Call ResultsVS()
            Call TotUpdate()
            Call TotVSUpdate()
            Session("PNr1") = lblPNumber.Text

            Server.Transfer("Default.aspx")

    End Sub

    ''' <summary>
    ''' Pair 9.50 to 5.50, the mirror of S7.
    ''' </summary>
    Protected Sub S11_Click(sender As Object, e As EventArgs) Handles S11.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If

        Label7.Text = Nothing
        ' Pair 9.50 to 5.50, the mirror of S7.
        lblMyTot.Text = "9.50"
        ' 9.50 + 5.50 = 15.
        lblVsTot.Text = "5.50"

        S11.BackColor = System.Drawing.Color.MediumVioletRed
        S2.BackColor = System.Drawing.Color.Green
        S3.BackColor = System.Drawing.Color.Green
        S4.BackColor = System.Drawing.Color.Green
        S5.BackColor = System.Drawing.Color.Green
        S6.BackColor = System.Drawing.Color.Green
        S7.BackColor = System.Drawing.Color.Green
        S8.BackColor = System.Drawing.Color.Green
        S9.BackColor = System.Drawing.Color.Green
        S10.BackColor = System.Drawing.Color.Green
        S1.BackColor = System.Drawing.Color.Green
        S12.BackColor = System.Drawing.Color.Green
        S13.BackColor = System.Drawing.Color.Green
        S15.BackColor = System.Drawing.Color.Green
        S16.BackColor = System.Drawing.Color.Green
        S17.BackColor = System.Drawing.Color.Green
        S18.BackColor = System.Drawing.Color.Green

        ' The totals are recomputed from all twelve round cells of each row. For this to succeed,
        ' each of those cells must hold text that CDec can read.
        Call LoadRoundToText()
        Call ResultsVS()
        Call TotUpdate()
        Call TotVSUpdate()
        Session("PNr1") = lblPNumber.Text

        Server.Transfer("Default.aspx")

    End Sub

    ''' <summary>
    ''' Pair 10 to 5, the mirror of S6.
    ''' </summary>
    Protected Sub S12_Click(sender As Object, e As EventArgs) Handles S12.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If

        Label7.Text = Nothing
            ' Pair 10 to 5, the mirror of S6.
            lblMyTot.Text = "10"
            ' 10 + 5 = 15.
            lblVsTot.Text = "5"

            S12.BackColor = System.Drawing.Color.MediumVioletRed
            S2.BackColor = System.Drawing.Color.Green
            S3.BackColor = System.Drawing.Color.Green
            S4.BackColor = System.Drawing.Color.Green
            S5.BackColor = System.Drawing.Color.Green
            S6.BackColor = System.Drawing.Color.Green
            S7.BackColor = System.Drawing.Color.Green
            S8.BackColor = System.Drawing.Color.Green
            S9.BackColor = System.Drawing.Color.Green
            S10.BackColor = System.Drawing.Color.Green
            S11.BackColor = System.Drawing.Color.Green
            S1.BackColor = System.Drawing.Color.Green
            S13.BackColor = System.Drawing.Color.Green
            S15.BackColor = System.Drawing.Color.Green
            S16.BackColor = System.Drawing.Color.Green
            S17.BackColor = System.Drawing.Color.Green
            S18.BackColor = System.Drawing.Color.Green

            ' The steps run one after another on the same myCon, and each one closes it before the
            ' next one opens it again.
            Call LoadRoundToText()
            Call ResultsVS()
            Call TotUpdate()
            Call TotVSUpdate()
            Session("PNr1") = lblPNumber.Text

            Server.Transfer("Default.aspx")

    End Sub

    ''' <summary>
    ''' Pair 10.50 to 4.50, the mirror of S5.
    ''' </summary>
    Protected Sub S13_Click(sender As Object, e As EventArgs) Handles S13.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If
        Label7.Text = Nothing
            ' Pair 10.50 to 4.50, the mirror of S5.
            lblMyTot.Text = "10.50"
            ' 10.50 + 4.50 = 15.
            lblVsTot.Text = "4.50"

            S13.BackColor = System.Drawing.Color.MediumVioletRed
            S2.BackColor = System.Drawing.Color.Green
            S3.BackColor = System.Drawing.Color.Green
            S4.BackColor = System.Drawing.Color.Green
            S5.BackColor = System.Drawing.Color.Green
            S6.BackColor = System.Drawing.Color.Green
            S7.BackColor = System.Drawing.Color.Green
            S8.BackColor = System.Drawing.Color.Green
            S9.BackColor = System.Drawing.Color.Green
            S10.BackColor = System.Drawing.Color.Green
            S11.BackColor = System.Drawing.Color.Green
            S12.BackColor = System.Drawing.Color.Green
            S1.BackColor = System.Drawing.Color.Green
            S15.BackColor = System.Drawing.Color.Green
            S16.BackColor = System.Drawing.Color.Green
            S17.BackColor = System.Drawing.Color.Green
            S18.BackColor = System.Drawing.Color.Green

            ' The opponent row is chosen by the round's VSIDn in the session. TotVSUpdate uses
            ' Label6, which was set from that same key on the round click.
            Call LoadRoundToText()
            Call ResultsVS()
            Call TotUpdate()
            Call TotVSUpdate()
            Session("PNr1") = lblPNumber.Text

            Server.Transfer("Default.aspx")

    End Sub

    ''' <summary>
    ''' Pair 12 to 3, the mirror of S4.
    ''' </summary>
    Protected Sub S15_Click(sender As Object, e As EventArgs) Handles S15.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If

        Label7.Text = Nothing
            ' Pair 12 to 3, the mirror of S4.
            lblMyTot.Text = "12"
            ' 12 + 3 = 15.
            lblVsTot.Text = "3"

            S15.BackColor = System.Drawing.Color.MediumVioletRed
            S2.BackColor = System.Drawing.Color.Green
            S3.BackColor = System.Drawing.Color.Green
            S4.BackColor = System.Drawing.Color.Green
            S5.BackColor = System.Drawing.Color.Green
            S6.BackColor = System.Drawing.Color.Green
            S7.BackColor = System.Drawing.Color.Green
            S8.BackColor = System.Drawing.Color.Green
            S9.BackColor = System.Drawing.Color.Green
            S10.BackColor = System.Drawing.Color.Green
            S11.BackColor = System.Drawing.Color.Green
            S12.BackColor = System.Drawing.Color.Green
            S13.BackColor = System.Drawing.Color.Green
            S1.BackColor = System.Drawing.Color.Green
            S16.BackColor = System.Drawing.Color.Green
            S17.BackColor = System.Drawing.Color.Green
            S18.BackColor = System.Drawing.Color.Green

            ' A round with value "12" and a score of 12 are unrelated. lblRound picks the columns
            ' and lblMyTot the value.
            Call LoadRoundToText()
            Call ResultsVS()
            Call TotUpdate()
            Call TotVSUpdate()
            Session("PNr1") = lblPNumber.Text

            Server.Transfer("Default.aspx")

    End Sub

    ''' <summary>
    ''' Pair 12.50 to 2.50, the mirror of S3.
    ''' </summary>
    Protected Sub S16_Click(sender As Object, e As EventArgs) Handles S16.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If

        Label7.Text = Nothing
            ' Pair 12.50 to 2.50, the mirror of S3.
            lblMyTot.Text = "12.50"
            ' 12.50 + 2.50 = 15.
            lblVsTot.Text = "2.50"

            S16.BackColor = System.Drawing.Color.MediumVioletRed
            S2.BackColor = System.Drawing.Color.Green
            S3.BackColor = System.Drawing.Color.Green
            S4.BackColor = System.Drawing.Color.Green
            S5.BackColor = System.Drawing.Color.Green
            S6.BackColor = System.Drawing.Color.Green
            S7.BackColor = System.Drawing.Color.Green
            S8.BackColor = System.Drawing.Color.Green
            S9.BackColor = System.Drawing.Color.Green
            S10.BackColor = System.Drawing.Color.Green
            S11.BackColor = System.Drawing.Color.Green
            S12.BackColor = System.Drawing.Color.Green
            S13.BackColor = System.Drawing.Color.Green
            S15.BackColor = System.Drawing.Color.Green
            S1.BackColor = System.Drawing.Color.Green
            S17.BackColor = System.Drawing.Color.Green
            S18.BackColor = System.Drawing.Color.Green

            ' For round 1, this writes "12.50" into RN1 of the own row. ResultsVS then writes
            ' "2.50" into RN1 of the opponent row.
            Call LoadRoundToText()
            Call ResultsVS()
            Call TotUpdate()
            Call TotVSUpdate()
            Session("PNr1") = lblPNumber.Text

            Server.Transfer("Default.aspx")

    End Sub

    ''' <summary>
    ''' Pair 13 to 2, the mirror of S2.
    ''' </summary>
    Protected Sub S17_Click(sender As Object, e As EventArgs) Handles S17.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If

        Label7.Text = Nothing
            ' Pair 13 to 2, the mirror of S2.
            lblMyTot.Text = "13"
            ' 13 + 2 = 15.
            lblVsTot.Text = "2"

            S17.BackColor = System.Drawing.Color.MediumVioletRed
            S2.BackColor = System.Drawing.Color.Green
            S3.BackColor = System.Drawing.Color.Green
            S4.BackColor = System.Drawing.Color.Green
            S5.BackColor = System.Drawing.Color.Green
            S6.BackColor = System.Drawing.Color.Green
            S7.BackColor = System.Drawing.Color.Green
            S8.BackColor = System.Drawing.Color.Green
            S9.BackColor = System.Drawing.Color.Green
            S10.BackColor = System.Drawing.Color.Green
            S11.BackColor = System.Drawing.Color.Green
            S12.BackColor = System.Drawing.Color.Green
            S13.BackColor = System.Drawing.Color.Green
            S15.BackColor = System.Drawing.Color.Green
            S16.BackColor = System.Drawing.Color.Green
            S1.BackColor = System.Drawing.Color.Green
            S18.BackColor = System.Drawing.Color.Green

            ' If the own row's Total already reflects earlier rounds, TotUpdate replaces it with a
            ' fresh sum of all twelve cells. It does not add 13 to the old Total.
            Call LoadRoundToText()
            Call ResultsVS()
            Call TotUpdate()
            Call TotVSUpdate()
            Session("PNr1") = lblPNumber.Text

            Server.Transfer("Default.aspx")

    End Sub

    ''' <summary>
    ''' Pair 15 to 0, the mirror of S1.
    ''' </summary>
    Protected Sub S18_Click(sender As Object, e As EventArgs) Handles S18.Click
        If lblRound.Text = Nothing Then
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If

        Label7.Text = Nothing
            ' Pair 15 to 0, the mirror of S1.
            lblMyTot.Text = "15"
            ' The opponent row gets the text "0". CDec reads it back as zero in the opponent's
            ' total.
            lblVsTot.Text = "0"

            S18.BackColor = System.Drawing.Color.MediumVioletRed
            S2.BackColor = System.Drawing.Color.Green
            S3.BackColor = System.Drawing.Color.Green
            S4.BackColor = System.Drawing.Color.Green
            S5.BackColor = System.Drawing.Color.Green
            S6.BackColor = System.Drawing.Color.Green
            S7.BackColor = System.Drawing.Color.Green
            S8.BackColor = System.Drawing.Color.Green
            S9.BackColor = System.Drawing.Color.Green
            S10.BackColor = System.Drawing.Color.Green
            S11.BackColor = System.Drawing.Color.Green
            S12.BackColor = System.Drawing.Color.Green
            S13.BackColor = System.Drawing.Color.Green
            S15.BackColor = System.Drawing.Color.Green
            S16.BackColor = System.Drawing.Color.Green
            S17.BackColor = System.Drawing.Color.Green
            S1.BackColor = System.Drawing.Color.Green

            ' Once these four calls succeed, both rows hold this round's result and freshly summed
            ' totals.
            Call LoadRoundToText()
            Call ResultsVS()
            Call TotUpdate()
            Call TotVSUpdate()
            Session("PNr1") = lblPNumber.Text

            ' Default.aspx receives the player number through Session("PNr1"), which was set just
            ' above.
            Server.Transfer("Default.aspx")


    End Sub
    ''' <summary>
    ''' Resets both score labels and every score button to Green, so a score picked for one round is
    ''' not shown against another.
    ''' </summary>
    Private Sub CLEARSCORE()
        ' Empty score labels are never written. Every score handler sets both labels again before
        ' it calls the writers.
        lblMyTot.Text = ""
        lblVsTot.Text = ""

        ' The order in which the buttons are reset has no effect. Only the state after the last
        ' line is rendered.
        S18.BackColor = System.Drawing.Color.Green

        S2.BackColor = System.Drawing.Color.Green
        S3.BackColor = System.Drawing.Color.Green
        S4.BackColor = System.Drawing.Color.Green
        S5.BackColor = System.Drawing.Color.Green
        S6.BackColor = System.Drawing.Color.Green
        S7.BackColor = System.Drawing.Color.Green
        S8.BackColor = System.Drawing.Color.Green
        S9.BackColor = System.Drawing.Color.Green
        S10.BackColor = System.Drawing.Color.Green
        S11.BackColor = System.Drawing.Color.Green
        S12.BackColor = System.Drawing.Color.Green
        S13.BackColor = System.Drawing.Color.Green
        S15.BackColor = System.Drawing.Color.Green
        S16.BackColor = System.Drawing.Color.Green
        S17.BackColor = System.Drawing.Color.Green
        S1.BackColor = System.Drawing.Color.Green

        ' Round handlers call this before setting lblRound, so on the first round click this
        ' branch sets the prompt. The caller then clears it.
        If lblRound.Text = Nothing Then
            ' The Exit Sub here skips only the Label7 reset below, because the labels and colours
            ' are already cleared.
            Label7.Text = "First select a Round from the list!"
            Exit Sub
        End If
        ' On every round click after the first, lblRound still holds the previous round. This line
        ' therefore clears a prompt left from an empty score click.
        Label7.Text = Nothing
    End Sub

    ''' <summary>
    ''' Writes this team's score for the round held in lblRound, together with that round's opponent
    ''' id and name from Session("VSIDn") and Session("VSn"). Errors are passed on to the caller, so
    ''' a failed write does not go on to the totals and the transfer.
    ''' </summary>
    Private Sub LoadRoundToText()
        ' lblRound is set only by the round handlers, to "1" through "12". Text of any other kind
        ' matches no Case and writes nothing.
        Select Case lblRound.Text
            ' Round 1 writes into the RN1, TIDRn1 and TNmeRn1 columns of the own team's row.
            Case "1"
                ' Each Case has its own Try, so the Catch below applies only to that Case's
                ' connection and command.
                Try
                    ' Close is allowed on a connection that is already closed. Calling it first
                    ' keeps Open from failing when an earlier step left the shared connection
                    ' open.
                    myCon.Close()
                    ' If Open fails, for example because the server cannot be reached, the Catch
                    ' closes and rethrows. The score handler then stops before ResultsVS.
                    myCon.Open()
                    ' The own team's row is found by TeamOrder = Session("IOrder"), while
                    ' TotUpdate reads it back by Teamid = Session("MTID"). Both keys must identify
                    ' the same row. Otherwise the score lands in one row and the total is computed
                    ' from another.
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN1 = @RN1, TIDRn1 = @TIDRN1, TNmeRn1 = @TNmeRN1 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And TeamOrder = @TOrder"
                    ' Using disposes the command at End Using. The shared connection is not part
                    ' of the Using and is closed explicitly after it.
                    Using command As New SqlCommand(query, myCon)
                        ' A session key that is Nothing leaves this parameter without a value.
                        ' ExecuteNonQuery then fails, and the Catch passes the error on.
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        ' IOrder is the only own-row key used for writing round cells. The totals
                        ' step finds the row by Teamid instead.
                        command.Parameters.Add("@TOrder", SqlDbType.NVarChar).Value = Session("IOrder")
                        ' Stored as text through NVarChar, exactly as the label shows it, e.g.
                        ' "2.50". The total recalculation later parses it back with CDec.
                        command.Parameters.Add("@RN1", SqlDbType.NVarChar).Value = lblMyTot.Text
                        ' Parameter names here differ in case from the query text (@TIDRn1 against
                        ' @TIDRN1). SQL Server parameter names are not case sensitive, so they
                        ' still bind. The same holds in every Case below.
                        command.Parameters.Add("@TIDRn1", SqlDbType.NVarChar).Value = Session("VSID1")
                        ' The opponent name is written into the own row next to the opponent id,
                        ' so the row records who it played in round 1.
                        command.Parameters.Add("@TNmeRn1", SqlDbType.NVarChar).Value = Session("VS1")
                        ' The affected row count is not checked. If no row matches the WHERE
                        ' clause, nothing is written and no error is raised.
                        command.ExecuteNonQuery()

                    End Using
                    ' This closes the connection on success so that the next step's Open starts
                    ' from a closed connection.
                    myCon.Close()
                Catch ex As Exception
                    ' The connection is closed before the exception is passed on, so it does not
                    ' stay open while the error unwinds the page.
                    myCon.Close()
                    ' Throw without an argument rethrows the same exception with its original
                    ' stack trace.
                    Throw
                End Try
            ' Each Case targets only its round's three columns. Nothing but the column suffix and
            ' the VSn and VSIDn session keys changes between Cases.
            Case "2"
                Try
                    myCon.Close()
                    myCon.Open()
                    ' Same statement as Case 1 with the suffix 2. The WHERE clause again selects
                    ' the own row by TeamOrder.
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN2 = @RN2, TIDRn2 = @TIDRN2, TNmeRn2 = @TNmeRN2 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And TeamOrder = @TOrder"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        command.Parameters.Add("@TOrder", SqlDbType.NVarChar).Value = Session("IOrder")
                        ' For S2, for example, the value bound here is "2", the first number of
                        ' the pair.
                        command.Parameters.Add("@RN2", SqlDbType.NVarChar).Value = lblMyTot.Text
                        command.Parameters.Add("@TIDRn2", SqlDbType.NVarChar).Value = Session("VSID2")
                        command.Parameters.Add("@TNmeRn2", SqlDbType.NVarChar).Value = Session("VS2")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "3"
                Try
                    myCon.Close()
                    myCon.Open()
                    ' Round 3 columns. With S3, RN3 of the own row becomes "2.50".
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN3 = @RN3, TIDRn3 = @TIDRN3, TNmeRn3 = @TNmeRN3 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And TeamOrder = @TOrder"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        command.Parameters.Add("@TOrder", SqlDbType.NVarChar).Value = Session("IOrder")
                        command.Parameters.Add("@RN3", SqlDbType.NVarChar).Value = lblMyTot.Text
                        command.Parameters.Add("@TIDRn3", SqlDbType.NVarChar).Value = Session("VSID3")
                        command.Parameters.Add("@TNmeRn3", SqlDbType.NVarChar).Value = Session("VS3")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "4"
                Try
                    myCon.Close()
                    myCon.Open()
                    ' Round 4 columns. The own row's RN4 gets lblMyTot.
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN4 = @RN4, TIDRn4 = @TIDRN4, TNmeRn4 = @TNmeRN4 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And TeamOrder = @TOrder"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        command.Parameters.Add("@TOrder", SqlDbType.NVarChar).Value = Session("IOrder")
                        command.Parameters.Add("@RN4", SqlDbType.NVarChar).Value = lblMyTot.Text
                        command.Parameters.Add("@TIDRn4", SqlDbType.NVarChar).Value = Session("VSID4")
                        command.Parameters.Add("@TNmeRn4", SqlDbType.NVarChar).Value = Session("VS4")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "5"
                Try
                    myCon.Close()
                    myCon.Open()
                    ' Round 5 columns. The blank lines between parameters below do not change the
                    ' binding order, which plays no part for named parameters.
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN5 = @RN5, TIDRn5 = @TIDRN5, TNmeRn5 = @TNmeRN5 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And TeamOrder = @TOrder"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")

                        command.Parameters.Add("@TOrder", SqlDbType.NVarChar).Value = Session("IOrder")

                        command.Parameters.Add("@RN5", SqlDbType.NVarChar).Value = lblMyTot.Text

                        command.Parameters.Add("@TIDRn5", SqlDbType.NVarChar).Value = Session("VSID5")
                        command.Parameters.Add("@TNmeRn5", SqlDbType.NVarChar).Value = Session("VS5")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "6"
                Try
                    myCon.Close()
                    myCon.Open()
                    ' Round 6 columns.
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN6 = @RN6, TIDRn6 = @TIDRN6, TNmeRn6 = @TNmeRN6 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And TeamOrder = @TOrder"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        command.Parameters.Add("@TOrder", SqlDbType.NVarChar).Value = Session("IOrder")
                        command.Parameters.Add("@RN6", SqlDbType.NVarChar).Value = lblMyTot.Text
                        command.Parameters.Add("@TIDRn6", SqlDbType.NVarChar).Value = Session("VSID6")
                        command.Parameters.Add("@TNmeRn6", SqlDbType.NVarChar).Value = Session("VS6")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "7"
                Try
                    myCon.Close()
                    myCon.Open()
                    ' Round 7 columns.
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN7 = @RN7, TIDRn7 = @TIDRN7, TNmeRn7 = @TNmeRN7 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And TeamOrder = @TOrder"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        command.Parameters.Add("@TOrder", SqlDbType.NVarChar).Value = Session("IOrder")
                        command.Parameters.Add("@RN7", SqlDbType.NVarChar).Value = lblMyTot.Text
                        command.Parameters.Add("@TIDRn7", SqlDbType.NVarChar).Value = Session("VSID7")
                        command.Parameters.Add("@TNmeRn7", SqlDbType.NVarChar).Value = Session("VS7")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "8"
                Try
                    myCon.Close()
                    myCon.Open()
                    ' Round 8 columns.
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN8 = @RN8, TIDRn8 = @TIDRN8, TNmeRn8 = @TNmeRN8 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And TeamOrder = @TOrder"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        command.Parameters.Add("@TOrder", SqlDbType.NVarChar).Value = Session("IOrder")
                        command.Parameters.Add("@RN8", SqlDbType.NVarChar).Value = lblMyTot.Text
                        command.Parameters.Add("@TIDRn8", SqlDbType.NVarChar).Value = Session("VSID8")
                        command.Parameters.Add("@TNmeRn8", SqlDbType.NVarChar).Value = Session("VS8")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "9"
                Try
                    myCon.Close()
                    myCon.Open()
                    ' Round 9 columns.
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN9 = @RN9, TIDRn9 = @TIDRN9, TNmeRn9 = @TNmeRN9 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And TeamOrder = @TOrder"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        command.Parameters.Add("@TOrder", SqlDbType.NVarChar).Value = Session("IOrder")
                        command.Parameters.Add("@RN9", SqlDbType.NVarChar).Value = lblMyTot.Text
                        command.Parameters.Add("@TIDRn9", SqlDbType.NVarChar).Value = Session("VSID9")
                        command.Parameters.Add("@TNmeRn9", SqlDbType.NVarChar).Value = Session("VS9")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "10"
                Try
                    myCon.Close()
                    myCon.Open()
                    ' Round 10 columns. Case "10" matches only the exact text "10".
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN10 = @RN10, TIDRn10 = @TIDRN10, TNmeRn10 = @TNmeRN10 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And TeamOrder = @TOrder"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        command.Parameters.Add("@TOrder", SqlDbType.NVarChar).Value = Session("IOrder")
                        command.Parameters.Add("@RN10", SqlDbType.NVarChar).Value = lblMyTot.Text
                        command.Parameters.Add("@TIDRn10", SqlDbType.NVarChar).Value = Session("VSID10")
                        command.Parameters.Add("@TNmeRn10", SqlDbType.NVarChar).Value = Session("VS10")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "11"
                Try
                    myCon.Close()
                    myCon.Open()
                    ' Round 11 columns.
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN11 = @RN11, TIDRn11 = @TIDRN11, TNmeRn11 = @TNmeRN11 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And TeamOrder = @TOrder"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        command.Parameters.Add("@TOrder", SqlDbType.NVarChar).Value = Session("IOrder")
                        command.Parameters.Add("@RN11", SqlDbType.NVarChar).Value = lblMyTot.Text
                        command.Parameters.Add("@TIDRn11", SqlDbType.NVarChar).Value = Session("VSID11")
                        command.Parameters.Add("@TNmeRn11", SqlDbType.NVarChar).Value = Session("VS11")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "12"
                Try
                    myCon.Close()
                    myCon.Open()
                    ' Round 12 columns, the last round this method can write.
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN12 = @RN12, TIDRn12 = @TIDRN12, TNmeRn12 = @TNmeRN12 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And TeamOrder = @TOrder"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        command.Parameters.Add("@TOrder", SqlDbType.NVarChar).Value = Session("IOrder")
                        command.Parameters.Add("@RN12", SqlDbType.NVarChar).Value = lblMyTot.Text
                        command.Parameters.Add("@TIDRn12", SqlDbType.NVarChar).Value = Session("VSID12")
                        command.Parameters.Add("@TNmeRn12", SqlDbType.NVarChar).Value = Session("VS12")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    ' As in every Case, the error is passed on after closing. ResultsVS and the
                    ' totals therefore do not run for a failed own-row write.
                    Throw
                End Try
        End Select
    End Sub
    ''' <summary>
    ''' Writes the opponent's side of the selected round: their score, plus this team's id and name
    ''' as their opponent for that round. It must run after LoadRoundToText and before TotUpdate and
    ''' TotVSUpdate, which read these cells back. A round text outside "1" to "12" matches no Case
    ''' and writes nothing.
    ''' </summary>
    Private Sub ResultsVS()
        ' This switches on the same lblRound text as LoadRoundToText. Both writes therefore target
        ' the same round in two different rows.
        Select Case lblRound.Text
            ' Case keys are strings because lblRound.Text holds "1" to "12" exactly as the round
            ' handlers set it.
            Case "1"
                ' As in LoadRoundToText, each Case closes the shared connection before opening it.
                ' An earlier step can then not leave Open failing.
                Try
                    myCon.Close()
                    myCon.Open()
                    ' The opponent's row is matched by Teamid = Session("VSID1"), the same value
                    ' B1_Click put into Label6. TotVSUpdate later uses Label6 to recompute
                    ' that row's Total.
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN1 = @RN1, TIDRn1 = @TIDRN1, TNmeRn1 = @TNmeRN1 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB and Teamid = @TMID"
                    ' The affected row count is not checked here either. An unmatched opponent id
                    ' writes nothing and raises no error.
                    Using command As New SqlCommand(query, myCon)
                        ' Tournament, division and sub-division restrict the opponent row to the
                        ' same group as the own row.
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        ' TMID here is the round's opponent id, not the own team's id. The own
                        ' team's id goes into the opponent's TIDRn1 cell below.
                        command.Parameters.Add("@TMID", SqlDbType.NVarChar).Value = Session("VSID1")
                        ' The opponent's round cell gets the mirror value, so the two rows always
                        ' add up to 15 for a round. For example S3 stores 2.50 in the own row and
                        ' 12.50 here.
                        command.Parameters.Add("@RN1", SqlDbType.NVarChar).Value = lblVsTot.Text
                        ' MTID is the own team's id, which TotUpdate also uses as its Teamid key.
                        ' The opponent's TIDRn1 therefore points back to the own row.
                        command.Parameters.Add("@TIDRN1", SqlDbType.NVarChar).Value = Session("MTID")
                        ' The own team's name becomes the opponent row's round 1 opponent name,
                        ' mirroring TNmeRn1 in the own row.
                        command.Parameters.Add("@TNmeRN1", SqlDbType.NVarChar).Value = Session("MT")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    ' An error in this step leaves the own row already updated by LoadRoundToText.
                    ' The totals are not recomputed for either team.
                    Throw
                End Try
            Case "2"
                Try
                    myCon.Close()
                    myCon.Open()
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN2 = @RN2, TIDRn2 = @TIDRN2, TNmeRn2 = @TNmeRN2 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And Teamid = @TMID"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        ' This is the opponent id for round 2, read from the session again at
                        ' score time rather than from Label6.
                        command.Parameters.Add("@TMID", SqlDbType.NVarChar).Value = Session("VSID2")
                        ' For example, with S2, this writes "13" into the opponent's RN2.
                        command.Parameters.Add("@RN2", SqlDbType.NVarChar).Value = lblVsTot.Text
                        command.Parameters.Add("@TIDRn2", SqlDbType.NVarChar).Value = Session("MTID")
                        command.Parameters.Add("@TNmeRn2", SqlDbType.NVarChar).Value = Session("MT")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "3"
                Try
                    myCon.Close()
                    myCon.Open()
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN3 = @RN3, TIDRn3 = @TIDRN3, TNmeRn3 = @TNmeRN3 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB and Teamid = @TMID"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        ' This uses the round 3 opponent id, the same session key B3_Click copied
                        ' into Label6.
                        command.Parameters.Add("@TMID", SqlDbType.NVarChar).Value = Session("VSID3")
                        command.Parameters.Add("@RN3", SqlDbType.NVarChar).Value = lblVsTot.Text
                        command.Parameters.Add("@TIDRN3", SqlDbType.NVarChar).Value = Session("MTID")
                        command.Parameters.Add("@TNmeRN3", SqlDbType.NVarChar).Value = Session("MT")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try

            Case "4"
                Try
                    myCon.Close()
                    myCon.Open()
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN4 = @RN4, TIDRn4 = @TIDRN4, TNmeRn4 = @TNmeRN4 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And Teamid = @TMID"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        ' This uses the round 4 opponent id.
                        command.Parameters.Add("@TMID", SqlDbType.NVarChar).Value = Session("VSID4")
                        command.Parameters.Add("@RN4", SqlDbType.NVarChar).Value = lblVsTot.Text
                        command.Parameters.Add("@TIDRn4", SqlDbType.NVarChar).Value = Session("MTID")
                        command.Parameters.Add("@TNmeRn4", SqlDbType.NVarChar).Value = Session("MT")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "5"
                Try
                    myCon.Close()
                    myCon.Open()
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN5 = @RN5, TIDRn5 = @TIDRN5, TNmeRn5 = @TNmeRN5 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And Teamid = @TMID"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")

                        ' This uses the round 5 opponent id. The blank lines around it have no
                        ' effect.
                        command.Parameters.Add("@TMID", SqlDbType.NVarChar).Value = Session("VSID5")

                        command.Parameters.Add("@RN5", SqlDbType.NVarChar).Value = lblVsTot.Text

                        command.Parameters.Add("@TIDRn5", SqlDbType.NVarChar).Value = Session("MTID")
                        command.Parameters.Add("@TNmeRn5", SqlDbType.NVarChar).Value = Session("MT")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try

            Case "6"
                Try
                    myCon.Close()
                    myCon.Open()
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN6 = @RN6, TIDRn6 = @TIDRN6, TNmeRn6 = @TNmeRN6 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And Teamid = @TMID"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        ' This uses the round 6 opponent id.
                        command.Parameters.Add("@TMID", SqlDbType.NVarChar).Value = Session("VSID6")
                        command.Parameters.Add("@RN6", SqlDbType.NVarChar).Value = lblVsTot.Text
                        command.Parameters.Add("@TIDRn6", SqlDbType.NVarChar).Value = Session("MTID")
                        command.Parameters.Add("@TNmeRn6", SqlDbType.NVarChar).Value = Session("MT")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try

            Case "7"
                Try
                    myCon.Close()
                    myCon.Open()
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN7 = @RN7, TIDRn7 = @TIDRN7, TNmeRn7 = @TNmeRN7 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And Teamid = @TMID"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        ' This uses the round 7 opponent id.
                        command.Parameters.Add("@TMID", SqlDbType.NVarChar).Value = Session("VSID7")
                        command.Parameters.Add("@RN7", SqlDbType.NVarChar).Value = lblVsTot.Text
                        command.Parameters.Add("@TIDRn7", SqlDbType.NVarChar).Value = Session("MTID")
                        command.Parameters.Add("@TNmeRn7", SqlDbType.NVarChar).Value = Session("MT")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try


            Case "8"
                Try
                    myCon.Close()
                    myCon.Open()
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN8 = @RN8, TIDRn8 = @TIDRN8, TNmeRn8 = @TNmeRN8 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And Teamid = @TMID"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        ' This uses the round 8 opponent id.
                        command.Parameters.Add("@TMID", SqlDbType.NVarChar).Value = Session("VSID8")
                        command.Parameters.Add("@RN8", SqlDbType.NVarChar).Value = lblVsTot.Text
                        command.Parameters.Add("@TIDRn8", SqlDbType.NVarChar).Value = Session("MTID")
                        command.Parameters.Add("@TNmeRn8", SqlDbType.NVarChar).Value = Session("MT")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "9"
                Try
                    myCon.Close()
                    myCon.Open()
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN9 = @RN9, TIDRn9 = @TIDRN9, TNmeRn9 = @TNmeRN9 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And Teamid = @TMID"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        ' This uses the round 9 opponent id.
                        command.Parameters.Add("@TMID", SqlDbType.NVarChar).Value = Session("VSID9")
                        command.Parameters.Add("@RN9", SqlDbType.NVarChar).Value = lblVsTot.Text
                        command.Parameters.Add("@TIDRn9", SqlDbType.NVarChar).Value = Session("MTID")
                        command.Parameters.Add("@TNmeRn9", SqlDbType.NVarChar).Value = Session("MT")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "10"
                Try
                    myCon.Close()
                    myCon.Open()
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN10 = @RN10, TIDRn10 = @TIDRN10, TNmeRn10 = @TNmeRN10 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And Teamid = @TMID"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        ' This uses the round 10 opponent id.
                        command.Parameters.Add("@TMID", SqlDbType.NVarChar).Value = Session("VSID10")
                        command.Parameters.Add("@RN10", SqlDbType.NVarChar).Value = lblVsTot.Text
                        command.Parameters.Add("@TIDRn10", SqlDbType.NVarChar).Value = Session("MTID")
                        command.Parameters.Add("@TNmeRn10", SqlDbType.NVarChar).Value = Session("MT")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "11"
                Try
                    myCon.Close()
                    myCon.Open()
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN11 = @RN11, TIDRn11 = @TIDRN11, TNmeRn11 = @TNmeRN11 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And Teamid = @TMID"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        ' This uses the round 11 opponent id.
                        command.Parameters.Add("@TMID", SqlDbType.NVarChar).Value = Session("VSID11")
                        command.Parameters.Add("@RN11", SqlDbType.NVarChar).Value = lblVsTot.Text
                        command.Parameters.Add("@TIDRn11", SqlDbType.NVarChar).Value = Session("MTID")
                        command.Parameters.Add("@TNmeRn11", SqlDbType.NVarChar).Value = Session("MT")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
            Case "12"
                Try
                    myCon.Close()
                    myCon.Open()
                    Dim query As String = "UPDATE dbo.ResultsTBL SET RN12 = @RN12, TIDRn12 = @TIDRN12, TNmeRn12 = @TNmeRN12 WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB And Teamid = @TMID"
                    Using command As New SqlCommand(query, myCon)
                        command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                        command.Parameters.Add("@TDIV", SqlDbType.NVarChar).Value = Session("DIV")
                        command.Parameters.Add("@TSUB", SqlDbType.NVarChar).Value = Session("SUB")
                        ' This uses the round 12 opponent id, the last round this method can
                        ' write.
                        command.Parameters.Add("@TMID", SqlDbType.NVarChar).Value = Session("VSID12")
                        command.Parameters.Add("@RN12", SqlDbType.NVarChar).Value = lblVsTot.Text
                        command.Parameters.Add("@TIDRn12", SqlDbType.NVarChar).Value = Session("MTID")
                        command.Parameters.Add("@TNmeRn12", SqlDbType.NVarChar).Value = Session("MT")
                        command.ExecuteNonQuery()

                    End Using
                    myCon.Close()
                Catch ex As Exception
                    myCon.Close()
                    Throw
                End Try
        End Select
    End Sub
    ''' <summary>
    ''' Recomputes this team's running total from its ResultsTBL row and stores it in Total. It
    ''' reads the row back from the database rather than adding the new value, so LoadRoundToText
    ''' must already have written the round score. L12 carries the computed value from the read step
    ''' to the update step.
    ''' </summary>
    Private Sub TotUpdate()
        ' The read and the update sit in separate Try blocks. A failed read rethrows, so the
        ' update is never reached with a value from a read that failed.
        Try
            myCon.Close()
            ' The connection is closed first and then opened, as in the writers. This method is
            ' called right after ResultsVS, which has just closed it.
            myCon.Open()
            Dim READ1 As String = "Select * FROM dbo.ResultsTBL WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB and Teamid = @TMID"
            ' This command is used twice, first with ExecuteScalar and then with ExecuteReader.
            ' Both run the same query with the same parameters.
            Using cmd As New SqlCommand(READ1, myCon)
                ' AddWithValue infers the SQL type from the session object, unlike the NVarChar
                ' parameters elsewhere. A session value of Nothing leaves the parameter without a
                ' value, and the command fails into the Catch.
                cmd.Parameters.AddWithValue("@TID", Session("TCode"))
                cmd.Parameters.AddWithValue("@TDIV", Session("DIV"))
                cmd.Parameters.AddWithValue("@TSUB", Session("SUB"))
                ' MTID is the own team's id. ResultsVS wrote the same value into the opponent's
                ' TIDRn cell for this round.
                cmd.Parameters.AddWithValue("@TMID", Session("MTID"))

                ' ExecuteScalar runs the query once only to see whether a row exists; it returns
                ' Nothing when none does. ExecuteReader then runs the same query a second time to
                ' read the row.
                If cmd.ExecuteScalar IsNot Nothing Then
                    Dim dr As SqlDataReader = cmd.ExecuteReader()
                    ' ExecuteScalar has just found a row, so HasRows is true here unless that row
                    ' was removed between the two executions.
                    If dr.HasRows Then
                        ' Worked example: if the own row's twelve round cells hold "7", "10",
                        ' "2.50" and "0" in the rest, the sum is 7 + 10 + 2.50 = 19.50. L12 then
                        ' gets "19.50", because Decimal keeps the two decimals from "2.50".
                        While dr.Read
                            ' Columns are read by position from Select *, so this sum depends on
                            ' the table's column order. It adds twelve positions, 7 to 40, three
                            ' apart. Adding, dropping or reordering columns in ResultsTBL changes
                            ' which values are summed. Each value goes through ToString and CDec,
                            ' so a NULL or empty cell makes CDec throw. The Catch below then
                            ' closes the connection and passes the error on.
                            Dim total As Decimal = CDec(dr.GetValue(7).ToString) + CDec(dr.GetValue(10).ToString) + CDec(dr.GetValue(13).ToString) + CDec(dr.GetValue(16).ToString) + CDec(dr.GetValue(19).ToString) + CDec(dr.GetValue(22).ToString) + CDec(dr.GetValue(25).ToString) + CDec(dr.GetValue(28).ToString) + CDec(dr.GetValue(31).ToString) + CDec(dr.GetValue(34).ToString) + CDec(dr.GetValue(37).ToString) + CDec(dr.GetValue(40).ToString)
                            ' Assigning a Decimal to Text formats it with the current culture, so
                            ' 27.5 can come out as "27,5" where the comma is the decimal
                            ' separator. If several rows match, the last one read decides the
                            ' value.
                            L12.Text = total
                        End While
                    End If

                Else
                    ' Closes the connection when no row is found. The Close after End Using then
                    ' runs on an already closed connection, which is allowed.
                    myCon.Close()
                End If
            End Using
            ' Closing the connection also ends the reader still open on it. The update below
            ' reuses myCon, and a connection without multiple active result sets allows only one
            ' open reader.
            myCon.Close()
        Catch ex As Exception
            ' Any error in the read, including a CDec failure on a round cell, closes the
            ' connection and rethrows. TotVSUpdate and the transfer then do not run.
            myCon.Close()
            Throw
        End Try
        ' The read block always ends with the connection closed, so it has to be reopened for the
        ' update. This Open is outside any Try, so a connection failure here leaves the method
        ' with an exception, as a failed read does.
        myCon.Open()


        ' This second Try covers only the Total write. Its own Catch closes and rethrows like the
        ' read.
        Try
            ' Turns a culture decimal comma into a point before the value is stored as text, e.g.
            ' "27,5" becomes "27.5". If the read above found no row, this is L12's
            ' earlier text, not a freshly computed total.
            Dim TotDec As String = L12.Text.Replace(",", ".")
            ' This filter has only TournID and Teamid, while the read above also matches TourDiv
            ' and TourSub. Every row of this team in the tournament receives the same Total.
            Dim query As String = "UPDATE dbo.ResultsTBL SET Total = @Tot WHERE TournID = @TID and Teamid = @TMID"
            ' A new command is used here, because the read command was disposed at its End Using.
            Using command As New SqlCommand(query, myCon)
                command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                command.Parameters.Add("@TMID", SqlDbType.NVarChar).Value = Session("MTID")
                ' Total is stored as text, like the round cells.
                command.Parameters.Add("@Tot", SqlDbType.NVarChar).Value = TotDec
                ' The affected row count is not checked. If no row has this TournID and Teamid,
                ' Total is not written and no error is raised.
                command.ExecuteNonQuery()

            End Using
            ' The connection is left closed for TotVSUpdate, which opens it again itself.
            myCon.Close()
        Catch ex As Exception
            ' A failed Total update is passed on, so the score handler does not transfer to
            ' Default.aspx.
            myCon.Close()
            ' The score handler receives this exception before it sets PNr1, so the round cells
            ' written earlier stay in place.
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Same as TotUpdate, for the opponent. The opponent's id comes from Label6 rather than from
    ''' the session. Label6 must still hold the id set by the round button, which it keeps across
    ''' the postback through view state.
    ''' </summary>
    Private Sub TotVSUpdate()
        ' This mirrors TotUpdate step for step, with Label6 in place of Session("MTID") and L13 in
        ' place of L12.
        Try
            myCon.Close()
            myCon.Open()
            Dim READ1 As String = "Select * FROM dbo.ResultsTBL WHERE TournID = @TID and TourDiv = @TDIV and TourSub = @TSUB and Teamid = @TMID"
            Using cmd As New SqlCommand(READ1, myCon)
                cmd.Parameters.AddWithValue("@TID", Session("TCode"))
                cmd.Parameters.AddWithValue("@TDIV", Session("DIV"))
                ' Tournament, division and sub-division are taken from the same session keys as
                ' the own team's read. The opponent must be in the same group to be found.
                cmd.Parameters.AddWithValue("@TSUB", Session("SUB"))
                ' Label6.Text is the selected round's Session("VSIDn"). If it is empty, no row
                ' matches and L13 is not recomputed.
                cmd.Parameters.AddWithValue("@TMID", Label6.Text)
                ' When no row matches, for example because Label6 is empty, the Else branch only
                ' closes the connection, and L13 keeps its earlier text.
                If cmd.ExecuteScalar IsNot Nothing Then
                    Dim dr As SqlDataReader = cmd.ExecuteReader()
                    If dr.HasRows Then
                        ' Worked example: opponent cells "8", "5", "12.50" and "0" in the rest
                        ' give 8 + 5 + 12.50 = 25.50, so L13 gets "25.50".
                        While dr.Read
                            ' Same positional sum as in TotUpdate, for the opponent's row. A NULL
                            ' or empty cell here throws, and the Catch passes the error on.
                            Dim total As Decimal = CDec(dr.GetValue(7).ToString) + CDec(dr.GetValue(10).ToString) + CDec(dr.GetValue(13).ToString) + CDec(dr.GetValue(16).ToString) + CDec(dr.GetValue(19).ToString) + CDec(dr.GetValue(22).ToString) + CDec(dr.GetValue(25).ToString) + CDec(dr.GetValue(28).ToString) + CDec(dr.GetValue(31).ToString) + CDec(dr.GetValue(34).ToString) + CDec(dr.GetValue(37).ToString) + CDec(dr.GetValue(40).ToString)
                            ' Same culture-dependent formatting as L12. The last matching row read
                            ' wins.
                            L13.Text = total
                        End While
                    End If

                Else
                    ' This closes early when the opponent row is not found. The Close after End
                    ' Using then runs on a closed connection.
                    myCon.Close()
                End If
            End Using
            ' Closing here also ends the open reader before the update below reuses myCon.
            myCon.Close()
        Catch ex As Exception
            myCon.Close()
            ' The opponent's Total stays unchanged when its read fails. The own team's Total has
            ' already been written by TotUpdate.
            Throw
        End Try

        ' Reopens the connection for the update because the read block always closes it. An
        ' exception from this Open is not caught in this method.
        myCon.Open()


        ' The update runs even when the read found no row. In that case it writes L13's earlier
        ' text.
        Try
            ' Same normalisation for the opponent's total, e.g. "12,5" becomes "12.5". It also
            ' carries L13's earlier text if the read above found no row.
            Dim TotDec As String = L13.Text.Replace(",", ".")
            ' As in TotUpdate, this matches on TournID and Teamid only, so every row of the
            ' opponent in the tournament gets this Total.
            Dim query As String = "UPDATE dbo.ResultsTBL SET Total = @Tot WHERE TournID = @TID and Teamid = @TMID"
            Using command As New SqlCommand(query, myCon)
                command.Parameters.Add("@TID", SqlDbType.NVarChar).Value = Session("TCode")
                ' Label6 is the same id as the one the read used. The read and the write therefore
                ' target one team, while the filters differ as noted.
                command.Parameters.Add("@TMID", SqlDbType.NVarChar).Value = Label6.Text
                command.Parameters.Add("@Tot", SqlDbType.NVarChar).Value = TotDec
                ' This is the last write of a score click. After it, the score handler sets PNr1
                ' and transfers.
                command.ExecuteNonQuery()

            End Using
            myCon.Close()
        Catch ex As Exception
            myCon.Close()
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Disables all seventeen score buttons. Disabled buttons render with the disabled attribute,
    ''' so no score click is posted for a bye round and nothing is written for it.
    ''' </summary>
    Private Sub LOS()
        ' Page_Load never touches Enabled. The buttons stay disabled across later postbacks until
        ' a round click runs NieLOS.
        S1.Enabled = False
        S2.Enabled = False
        S3.Enabled = False
        S4.Enabled = False
        S5.Enabled = False
        S6.Enabled = False
        S7.Enabled = False
        S8.Enabled = False
        S9.Enabled = False
        S10.Enabled = False
        S11.Enabled = False
        S12.Enabled = False
        S13.Enabled = False
        S15.Enabled = False
        S16.Enabled = False
        S17.Enabled = False
        S18.Enabled = False
    End Sub

    ''' <summary>
    ''' Re-enables the score buttons. Enabled is kept in view state and would otherwise stay False
    ''' after a bye round was selected.
    ''' </summary>
    Private Sub NieLOS()
        ' This runs from every round click whose opponent is not "LOS/BYE". The score buttons are
        ' therefore enabled again before the captain picks a score for that round.
        S1.Enabled = True
        S2.Enabled = True
        S3.Enabled = True
        S4.Enabled = True
        S5.Enabled = True
        S6.Enabled = True
        S7.Enabled = True
        S8.Enabled = True
        S9.Enabled = True
        S10.Enabled = True
        S11.Enabled = True
        S12.Enabled = True
        S13.Enabled = True
        S15.Enabled = True
        S16.Enabled = True
        S17.Enabled = True
        S18.Enabled = True
    End Sub
End Class
