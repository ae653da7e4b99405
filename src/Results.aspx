<%@ Page Language="C#" AutoEventWireup="false" CodeBehind="Results.aspx.vb" Inherits="JukskeiOnPointWeb.Results" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>Jukskei On Point - Results</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Panel ID="Panel1" runat="server">
            <asp:Label ID="Label3" runat="server" Text="Jukskei On Point" Font-Bold="true" Font-Size="X-Large"></asp:Label>
        </asp:Panel>
        <asp:Panel ID="Panel2" runat="server">
            <asp:Label ID="Label1" runat="server" Text="Select a Round:"></asp:Label>
            <asp:Label ID="Label6" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblPNumber" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblRound" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblTotRounds" runat="server" Visible="false"></asp:Label>
            <br />
            <asp:Button ID="B1" runat="server" Text="1" />
            <asp:Button ID="B2" runat="server" Text="2" />
            <asp:Button ID="B3" runat="server" Text="3" />
            <asp:Button ID="B4" runat="server" Text="4" />
            <asp:Button ID="B5" runat="server" Text="5" />
            <asp:Button ID="B6" runat="server" Text="6" />
            <asp:Button ID="B7" runat="server" Text="7" />
            <asp:Button ID="B8" runat="server" Text="8" />
            <asp:Button ID="B9" runat="server" Text="9" />
            <asp:Button ID="B10" runat="server" Text="10" />
            <asp:Button ID="B11" runat="server" Text="11" />
            <asp:Button ID="B12" runat="server" Text="12" />
            <br />
            <asp:Label ID="Label5" runat="server" Font-Bold="true"></asp:Label>
        </asp:Panel>
        <asp:Panel ID="Panel3" runat="server">
            <asp:Label ID="Label2" runat="server" Text="Select the Score:"></asp:Label>
            <asp:Label ID="L12" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="L13" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblMyTot" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblVsTot" runat="server" Visible="false"></asp:Label>
            <asp:Label ID="lblMTot" runat="server" Visible="false"></asp:Label>
            <br />
            <asp:Button ID="S1" runat="server" Text="0 - 15" />
            <asp:Button ID="S2" runat="server" Text="2 - 13" />
            <asp:Button ID="S3" runat="server" Text="2.50 - 12.50" />
            <asp:Button ID="S4" runat="server" Text="3 - 12" />
            <asp:Button ID="S5" runat="server" Text="4.50 - 10.50" />
            <asp:Button ID="S6" runat="server" Text="5 - 10" />
            <asp:Button ID="S7" runat="server" Text="5.50 - 9.50" />
            <asp:Button ID="S8" runat="server" Text="7 - 8" />
            <asp:Button ID="S9" runat="server" Text="7.50 - 7.50" />
            <asp:Button ID="S10" runat="server" Text="8 - 7" />
            <asp:Button ID="S11" runat="server" Text="9.50 - 5.50" />
            <asp:Button ID="S12" runat="server" Text="10 - 5" />
            <asp:Button ID="S13" runat="server" Text="10.50 - 4.50" />
            <asp:Button ID="S15" runat="server" Text="12 - 3" />
            <asp:Button ID="S16" runat="server" Text="12.50 - 2.50" />
            <asp:Button ID="S17" runat="server" Text="13 - 2" />
            <asp:Button ID="S18" runat="server" Text="15 - 0" />
            <br />
            <asp:Button ID="btnCancel" runat="server" Text="Cancel" />
            <br />
            <asp:Label ID="Label7" runat="server" ForeColor="Red"></asp:Label>
        </asp:Panel>
    </form>
</body>
</html>
