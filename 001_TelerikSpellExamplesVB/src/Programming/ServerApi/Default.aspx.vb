' Sends the text box content to a spell-check web service and lists what it reports.
' spellButton_Click calls the service through a SpellCheckerService proxy and binds the returned
' SpellCheckError array to the results repeater. results_ItemDataBound then fills each repeater
' item with the mistaken word and its suggestions. OnInit attaches both handlers before the base
' initialization.
Imports System.Web.UI.WebControls

Namespace Programming.ServerApi
    Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Protected text As Global.System.Web.UI.WebControls.TextBox
        Protected spellButton As Global.System.Web.UI.WebControls.Button
        Protected results As Global.System.Web.UI.WebControls.Repeater
        Protected spellResults As Global.System.Web.UI.WebControls.Panel

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            'Put user code to initialize the page here
        End Sub

        Protected Overloads Overrides Sub OnInit(ByVal e As EventArgs)
            'CODEGEN: This call is required by the ASP.NET Web Form Designer.
            AddHandler spellButton.Click, AddressOf Me.spellButton_Click
            AddHandler results.ItemDataBound, AddressOf Me.results_ItemDataBound
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub


        
        Private Sub InitializeComponent()

        End Sub
        
        ''' <summary>
        ''' The proxy is pointed at the service on the scheme, host and port of the current request
        ''' instead of its configured address.
        ''' </summary>
        Private Sub spellButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim spell As New SpellCheckerService
            Dim host As String = Request.Url.GetLeftPart(UriPartial.Authority)
            Dim ws As String = Me.Page.ResolveUrl("~/Programming/ServerApi/SpellCheckerServiceVB.asmx")
            spell.Url = String.Concat(host, ws)
            Dim errors As SpellCheckError() = spell.SpellCheckText(text.Text)
            results.DataSource = errors
            results.DataBind()

        End Sub
        
        Private Sub results_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs)
            ' Header, footer and separator items carry no data item, so only Item and
            ' AlternatingItem rows are filled.
            If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
                Dim spellError As SpellCheckError = CType(e.Item.DataItem, SpellCheckError)
                Dim wordLabel As Label = CType(e.Item.FindControl("wordLabel"), Label)
                wordLabel.Text = spellError.MistakenWord
                Dim suggestions As ListBox = CType(e.Item.FindControl("suggestionsBox"), ListBox)
                Dim suggestion As String
                ' Adds one ListItem per suggestion, in the order the array holds them.
                For Each suggestion In spellError.Suggestions
                    suggestions.Items.Add(New ListItem(suggestion))
                Next
            End If

        End Sub
        
    End Class
End Namespace
