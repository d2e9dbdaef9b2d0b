<%@ Page Language="C#" AutoEventWireup="false" Inherits="Telerik.SpellExamplesVB.Skin.DefaultVB" %>
<html>
<head><title>Skins</title></head>
<body>
<form runat="server">
	<asp:RadioButtonList ID="RadioButtonList1" runat="server" AutoPostBack="true" RepeatDirection="Horizontal"
		DataTextField="Name" DataValueField="Name" />
	<asp:TextBox ID="textBox1" runat="server" TextMode="MultiLine" Rows="4" Columns="60" Text="Pick a skin, then chek this text." />
	<rad:RadSpell ID="spell1" runat="server" ControlToCheck="textBox1" />
</form>
</body>
</html>
