<%@ Page Language="C#" AutoEventWireup="false" Inherits="Telerik.SpellExamplesVB.Programming.DynamicCreation.DefaultVB" %>
<html>
<head><title>Dynamic creation</title></head>
<body>
<form runat="server">
	<asp:PlaceHolder ID="contentsHolder" runat="server" />
</form>
</body>
</html>
