<%@ Page Language="C#" AutoEventWireup="false" Inherits="Telerik.SpellExamplesVB.Programming.GridSpell.DefaultVB" %>
<html>
<head><title>Spell checking in a grid</title></head>
<body>
<form runat="server">
	<asp:DataGrid ID="MyDataGrid" runat="server" AutoGenerateColumns="false" CellPadding="4"
		OnEditCommand="MyDataGrid_Edit" OnCancelCommand="MyDataGrid_Cancel"
		OnUpdateCommand="MyDataGrid_Update" OnDeleteCommand="MyDataGrid_Delete">
		<Columns>
			<asp:TemplateColumn HeaderText="ID">
				<ItemTemplate><asp:Label ID="IdLabel" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "NewsID") %>' /></ItemTemplate>
			</asp:TemplateColumn>
			<asp:BoundColumn HeaderText="Date" DataField="NewsDate" ReadOnly="true" />
			<asp:TemplateColumn HeaderText="News">
				<ItemTemplate><%# DataBinder.Eval(Container.DataItem, "NewsText") %></ItemTemplate>
				<EditItemTemplate><asp:TextBox ID="textBox1" runat="server" TextMode="MultiLine" Rows="3" Columns="50" Text='<%# DataBinder.Eval(Container.DataItem, "NewsText") %>' /></EditItemTemplate>
			</asp:TemplateColumn>
			<asp:EditCommandColumn EditText="Edit" UpdateText="Update" CancelText="Cancel" />
			<asp:ButtonColumn CommandName="Delete" Text="Delete" />
		</Columns>
	</asp:DataGrid>
	<p>In edit mode, check the news text before Update: <rad:RadSpell ID="RadSpell1" runat="server" ControlToCheck="MyDataGrid" /></p>
</form>
</body>
</html>
