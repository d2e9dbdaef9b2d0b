<%@ Page Language="C#" AutoEventWireup="false" Inherits="Telerik.SpellExamplesVB.WhatsNew.DefaultVB" %>
<html>
<head><title>What's new</title></head>
<body>
<form runat="server">
	<asp:Panel ID="Panel1" runat="server">
		<p>Your comment must be spelled right before it is saved.</p>
		<asp:TextBox ID="textBox1" runat="server" TextMode="MultiLine" Rows="4" Columns="60" />
		<rad:RadSpell ID="spell1" runat="server" ControlToCheck="textBox1" />
		<p>
			<asp:CheckBox ID="ignoreEmails" runat="server" AutoPostBack="true" Text="Ignore e-mail addresses" />
			<asp:CheckBox ID="phoneticAlgorithm" runat="server" AutoPostBack="true" Text="Phonetic suggestions" />
		</p>
		<rad:SpellCheckValidator ID="SpellCheckValidator1" runat="server" ControlToValidate="spell1"
			ErrorMessage="The text has spelling mistakes: check it before you save." Display="None" />
		<asp:ValidationSummary ID="summary" runat="server" />
		<asp:LinkButton ID="saveButton" runat="server" Text="Save" />
		<asp:Label ID="message" runat="server" />
	</asp:Panel>
</form>
</body>
</html>
