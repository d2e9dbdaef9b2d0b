<%@ Page Language="C#" AutoEventWireup="false" Inherits="Telerik.SpellExamplesVB.Programming.CustomDictionary.DefaultVB" %>
<html>
<head><title>Custom dictionary</title></head>
<body>
<form runat="server">
	<p>Words added to the dictionary are kept in the application cache.</p>
	<asp:TextBox ID="textBox1" runat="server" TextMode="MultiLine" Rows="4" Columns="60" Text="Our Zorblax widget is grate." />
	<rad:RadSpell ID="RadSpell1" runat="server" ControlToCheck="textBox1" />
</form>
</body>
</html>
