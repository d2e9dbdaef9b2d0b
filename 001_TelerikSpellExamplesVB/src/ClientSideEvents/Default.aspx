<%@ Page Language="C#" AutoEventWireup="false" Inherits="Telerik.SpellExamplesVB.ClientSideEvents.DefaultVB" %>
<html>
<head><title>Client-side events</title></head>
<body>
<form runat="server">
	<asp:TextBox ID="textBox1" runat="server" TextMode="MultiLine" Rows="4" Columns="60" Text="Clik the buton to chek this text." />
	<rad:RadSpell ID="spell1" runat="server" ControlToCheck="textBox1" />
	<p>Call on:
		<asp:CheckBox ID="CheckStarted" runat="server" Text="check started" Checked="true" />
		<asp:CheckBox ID="CheckFinished" runat="server" Text="check finished" Checked="true" />
		<asp:CheckBox ID="CheckCancelled" runat="server" Text="check cancelled" Checked="true" />
		<asp:CheckBox ID="DialogClosing" runat="server" Text="dialog closing" Checked="true" />
		<asp:CheckBox ID="WordCorrected" runat="server" Text="word corrected" Checked="true" />
		<asp:CheckBox ID="WordIgnored" runat="server" Text="word ignored" Checked="true" />
		<asp:CheckBox ID="CustomWordAdded" runat="server" Text="custom word added" Checked="true" />
		<asp:CheckBox ID="IgnoreUndone" runat="server" Text="ignore undone" Checked="true" />
		<asp:CheckBox ID="ChangeUndone" runat="server" Text="change undone" Checked="true" />
		<asp:Button ID="ApplyFilter" runat="server" Text="Apply" />
	</p>
	<div id="eventLog"></div>
</form>
<script type="text/javascript">
	function logEvent(name) { document.getElementById('eventLog').innerHTML += name + ' ran.<br />'; }
	function onCheckStarted() { logEvent('onCheckStarted'); }
	function onCheckFinished() { logEvent('onCheckFinished'); }
	function onCheckCancelled() { logEvent('onCheckCancelled'); }
	function onDialogClosing() { logEvent('onDialogClosing'); }
	function onWordCorrected() { logEvent('onWordCorrected'); }
	function onWordIgnored() { logEvent('onWordIgnored'); }
	function onCustomWordAdded() { logEvent('onCustomWordAdded'); }
	function onIgnoreUndone() { logEvent('onIgnoreUndone'); }
	function onChangeUndone() { logEvent('onChangeUndone'); }
</script>
</body>
</html>
