<%@ Page Language="C#" AutoEventWireup="false" CodeBehind="Default.aspx.vb" Inherits="JukskeiOnPointWeb._Default" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>Jukskei On Point</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Panel ID="Panel4" runat="server">
            <asp:Label ID="Label3" runat="server" Text="Jukskei On Point" Font-Bold="true" Font-Size="X-Large"></asp:Label>
        </asp:Panel>
        <asp:Panel ID="Panel1" runat="server">
            <asp:Label ID="Label2" runat="server" Text="Mobile Number:"></asp:Label>
            <asp:TextBox ID="TxtPhoneNumber" runat="server"></asp:TextBox>
            <asp:Button ID="Button2" runat="server" Text="Search" />
            <br />
            <asp:Label ID="lblCDate" runat="server"></asp:Label>
            <br />
            <asp:Label ID="lblMessage" runat="server" ForeColor="Red"></asp:Label>
        </asp:Panel>
        <asp:Panel ID="Panel5" runat="server">
            <asp:TextBox ID="txtTeamID" runat="server" Visible="false"></asp:TextBox>
            <asp:TextBox ID="txtItemOrder" runat="server" Visible="false"></asp:TextBox>
            <asp:TextBox ID="txtTotTeams" runat="server" Visible="false"></asp:TextBox>
            <asp:TextBox ID="txtFieldBox" runat="server" Visible="false"></asp:TextBox>
            <asp:TextBox ID="txtOpponent" runat="server" Visible="false"></asp:TextBox>
            <asp:TextBox ID="TextBox2" runat="server" Visible="false"></asp:TextBox>
            <asp:TextBox ID="TextBox3" runat="server" Visible="false"></asp:TextBox>
            <asp:TextBox ID="txtIndex" runat="server" Visible="false"></asp:TextBox>
            <asp:TextBox ID="TextBox1" runat="server" Visible="false"></asp:TextBox>
            <asp:Label ID="LVS1" runat="server"></asp:Label>
            <asp:Label ID="lblVSID1" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="LVS2" runat="server"></asp:Label>
            <asp:Label ID="lblVSID2" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="LVS3" runat="server"></asp:Label>
            <asp:Label ID="lblVSID3" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="LVS4" runat="server"></asp:Label>
            <asp:Label ID="lblVSID4" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="LVS5" runat="server"></asp:Label>
            <asp:Label ID="lblVSID5" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="LVS6" runat="server"></asp:Label>
            <asp:Label ID="lblVSID6" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="LVS7" runat="server"></asp:Label>
            <asp:Label ID="lblVSID7" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="LVS8" runat="server"></asp:Label>
            <asp:Label ID="lblVSID8" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="LVS9" runat="server"></asp:Label>
            <asp:Label ID="lblVSID9" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="LVS10" runat="server"></asp:Label>
            <asp:Label ID="lblVSID10" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="LVS11" runat="server"></asp:Label>
            <asp:Label ID="lblVSID11" runat="server" Visible="false"></asp:Label>
            <p>
                <asp:Label ID="lblPlayer" runat="server" Font-Bold="true"></asp:Label><br />
                <asp:Label ID="lblDate1" runat="server"></asp:Label><br />
                <asp:Label ID="lblVenue1" runat="server"></asp:Label><br />
                <asp:Label ID="lblTournament" runat="server"></asp:Label><br />
                <asp:Label ID="lblMyTeam1" runat="server"></asp:Label>
            </p>
            <asp:Label ID="lblDiv" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblSDiv" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblDate" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblVenue" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblMyTeam" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblListRound" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblVS" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblTime" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblField" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblCnt" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblMe" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblVSTOT" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblop1" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblMyTot" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="txtDiff" runat="server" Visible="false"></asp:Label>
            <asp:TextBox ID="txtVS" runat="server" Visible="false"></asp:TextBox>
            <asp:Label ID="lblVSID" runat="server" Visible="false"></asp:Label>
            <h3><asp:Label ID="lblRst" runat="server" Text="My Fixtures"></asp:Label></h3>
            <asp:GridView ID="GVNames" runat="server" AutoGenerateColumns="true"></asp:GridView>
            <h3><asp:Label ID="lblGR" runat="server" Text="Results"></asp:Label></h3>
            <asp:GridView ID="GVResults" runat="server" AutoGenerateColumns="true"></asp:GridView>
            <br />
            <asp:Button ID="Button6" runat="server" Text="Capture Results" />
        </asp:Panel>
    </form>
</body>
</html>
