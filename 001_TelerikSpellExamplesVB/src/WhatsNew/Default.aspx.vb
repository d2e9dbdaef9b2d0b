' Demonstrates a save form guarded by a SpellCheckValidator, plus two options that reconfigure
' spell1. saveButton_Click shows a thank-you message only when page validation passes. The
' ignoreEmails box adds or removes the EmailAddresses flag in spell1's FragmentIgnoreOptions, and
' the phoneticAlgorithm box switches the provider between the phonetic and plain Hunspell word
' checkers. OnInit attaches all three handlers before the base initialization.
Imports System
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Telerik.WebControls

Namespace WhatsNew
    Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Protected textBox1 As Global.System.Web.UI.WebControls.TextBox
        Protected spell1 As Global.Telerik.WebControls.RadSpell
        Protected saveButton As Global.System.Web.UI.WebControls.LinkButton
        Protected SpellCheckValidator1 As Global.Telerik.WebControls.SpellCheckValidator
        Protected summary As Global.System.Web.UI.WebControls.ValidationSummary
        Protected message As Global.System.Web.UI.WebControls.Label
        Protected phoneticAlgorithm As Global.System.Web.UI.WebControls.CheckBox
        Protected ignoreEmails As Global.System.Web.UI.WebControls.CheckBox
        Protected Panel1 As Global.System.Web.UI.WebControls.Panel

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' On every load, each of the three controls gets an onkeypress attribute holding an
            ' empty function expression.
            saveButton.Attributes("onkeypress") = "function(){}"
            ignoreEmails.Attributes("onkeypress") = "function(){}"
            phoneticAlgorithm.Attributes("onkeypress") = "function(){}"
        End Sub

        Public Sub saveButton_Click(ByVal sender As System.Object, ByVal args As EventArgs)
            ' Page.IsValid reflects the validators, SpellCheckValidator1 among them, that already
            ' ran during this postback; an invalid page clears any earlier message.
            If Page.IsValid Then
                message.Text = "Thank you."
            Else
                message.Text = String.Empty
            End If
        End Sub

        Public Sub ignoreEmails_Checked(ByVal sender As System.Object, ByVal args As EventArgs)
            If ignoreEmails.Checked Then
                ' Or sets only this flag and And Not clears only it, so other ignore options
                ' survive. For example, flags A plus EmailAddresses become just A after
                ' unchecking.
                spell1.FragmentIgnoreOptions = spell1.FragmentIgnoreOptions Or FragmentIgnoreOptions.EmailAddresses
            Else
                spell1.FragmentIgnoreOptions = spell1.FragmentIgnoreOptions And Not FragmentIgnoreOptions.EmailAddresses
            End If
        End Sub

        Public Sub phoneticAlgorithm_Checked(ByVal sender As System.Object, ByVal args As EventArgs)
            If phoneticAlgorithm.Checked Then
                ' Checked selects the phonetic Hunspell provider; unchecked goes back to the plain
                ' Hunspell word provider.
                spell1.SpellCheckProvider = SpellCheckProvider.HunspellPhoneticWord
            Else
                spell1.SpellCheckProvider = SpellCheckProvider.HunspellWord
            End If
        End Sub

        Protected Overloads Overrides Sub OnInit(ByVal e As EventArgs)
            'CODEGEN: This call is required by the ASP.NET Web Form Designer.
            AddHandler saveButton.Click, AddressOf Me.saveButton_Click
            ' CheckedChanged is raised on a postback after the box's state has changed, so the new
            ' setting takes effect on that request.
            AddHandler ignoreEmails.CheckedChanged, AddressOf Me.ignoreEmails_Checked
            AddHandler phoneticAlgorithm.CheckedChanged, AddressOf Me.phoneticAlgorithm_Checked

            InitializeComponent()
            MyBase.OnInit(e)
        End Sub


        
        Private Sub InitializeComponent()

        End Sub

    End Class
End Namespace
