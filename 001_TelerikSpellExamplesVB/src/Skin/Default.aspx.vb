' Lets the user switch the skin of spell1 among the subfolders of the RadSpell Skins directory. On
' the first request Page_Load binds those folders to RadioButtonList1 and selects the item
' matching the current skin. A selection change then sets spell1.Skin, and PreRender rewrites each
' item's text into the skin name plus a thumbnail image.
Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Telerik.WebControls
Imports System.IO

Namespace Skin
    Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Protected WithEvents RadioButtonList1 As Global.System.Web.UI.WebControls.RadioButtonList
        Protected spell1 As Global.Telerik.WebControls.RadSpell
        Protected textBox1 As Global.System.Web.UI.WebControls.TextBox

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            'Put user code to initialize the page here
            'Populate the list with the values of the skin names
            If Not Page.IsPostBack Then
                Dim skins As String = Server.MapPath("~/RadControls/Spell/Skins")
                Dim dir As New DirectoryInfo(skins)
                Dim skinList As New ArrayList
                ' One list entry is added per subfolder; the bound items take both their text and
                ' value from these entries.
                For Each skin As DirectoryInfo In dir.GetDirectories
                    skinList.Add(skin)
                Next
                RadioButtonList1.DataSource = skinList
                RadioButtonList1.DataBind()
                ' FindByValue matches the skin spell1 currently uses, so that item starts out
                ' selected.
                Dim li As ListItem = RadioButtonList1.Items.FindByValue(spell1.Skin)
                li.Selected = True
            End If
        End Sub

        Protected Overloads Overrides Sub OnInit(ByVal e As EventArgs)
            'CODEGEN: This call is required by the ASP.NET Web Form Designer.
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub


        
        Private Sub InitializeComponent()

        End Sub
        Protected Sub RadioButtonList1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonList1.SelectedIndexChanged
            'Set the value of the control's Skin property
            spell1.Skin = RadioButtonList1.Items.Item(RadioButtonList1.SelectedIndex).Value
        End Sub
        Private Sub DefaultVB_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
            For Each li As ListItem In RadioButtonList1.Items
                ' This runs in PreRender, after binding and selection handling, so only the
                ' displayed text changes while Value keeps the bare skin name. Because the text is
                ' rebuilt from Value each time, repeated requests never stack markup. Clicking the
                ' image forwards the click to its parent element when that element has a click
                ' method.
                li.Text = String.Format("{0}<br /><img src='thumbnails/{0}.gif' alt='' onclick='if(this.parentNode.click)this.parentNode.click();'  style='cursor: hand;'/>  ", li.Value)
            Next
        End Sub
    End Class
End Namespace
