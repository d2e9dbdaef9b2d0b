' Builds the spell-check demo entirely in code on each load. SampleTextBox adds a text box with a
' misspelled sample text to contentsHolder, then Page_Load adds a RadSpell whose ControlToCheck is
' that text box's ID.
Imports Telerik.WebControls

Namespace Programming.DynamicCreation
    Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Protected contentsHolder As Global.System.Web.UI.WebControls.PlaceHolder

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            'Put user code to initialize the page here
            Dim sample As System.Web.UI.WebControls.TextBox = SampleTextBox()
            Dim spell1 As New RadSpell()
            spell1.ID = "spell1"
            ' ControlToCheck takes the ID string, so SampleTextBox must already have set it to
            ' "text1". Recreating both controls on every request keeps that ID the same across
            ' postbacks.
            spell1.ControlToCheck = sample.ID
            contentsHolder.Controls.Add(spell1)
        End Sub
        Private Function SampleTextBox() As System.Web.UI.WebControls.TextBox

            Dim textBox1 As New System.Web.UI.WebControls.TextBox
            textBox1.Text = "Thisz is a text boz with delibirate mistakrs"
            textBox1.ID = "text1"
            contentsHolder.Controls.Add(textBox1)
            Return textBox1
        End Function

        Protected Overloads Overrides Sub OnInit(ByVal e As EventArgs)
            'CODEGEN: This call is required by the ASP.NET Web Form Designer.
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub


        
        Private Sub InitializeComponent()

        End Sub

    End Class
End Namespace
