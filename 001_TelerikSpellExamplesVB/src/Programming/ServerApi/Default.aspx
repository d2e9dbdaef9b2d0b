<%@ Page Language="C#" AutoEventWireup="false" Inherits="Telerik.SpellExamplesVB.Programming.ServerApi.DefaultVB" %>
<html>
<head><title>Server API</title></head>
<body>
<form runat="server">
	<p>The text is checked by the SpellCheckerServiceVB web service.</p>
	<asp:TextBox ID="text" runat="server" TextMode="MultiLine" Rows="4" Columns="60" Text="Type a text with a mistaek or two and chek it." />
	<asp:Button ID="spellButton" runat="server" Text="Check" />
	<asp:Panel ID="spellResults" runat="server">
		<asp:Repeater ID="results" runat="server">
			<ItemTemplate>
				<p><asp:Label ID="wordLabel" runat="server" Font-Bold="true" />:
				<asp:ListBox ID="suggestionsBox" runat="server" Rows="3" /></p>
			</ItemTemplate>
		</asp:Repeater>
	</asp:Panel>
</form>
</body>
</html>
