' Points RadSpell1 at a custom dictionary source by its assembly-qualified type name. The name is
' built on every load from a fixed type name plus the full name of the assembly running this code.
Imports System
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Reflection

Namespace Programming.CustomDictionary
    Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Protected textBox1 As Global.System.Web.UI.WebControls.TextBox
        Protected RadSpell1 As Global.Telerik.WebControls.RadSpell

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Dim dictionarySourceTypeName As String = "Telerik.SpellExamplesVBNET.Programming.CustomDictionary.CustomSource"
            Dim executingAssembly As Assembly = Assembly.GetExecutingAssembly
            ' The result has the form "TypeName, AssemblyFullName", so the type is looked up in
            ' this assembly rather than in the control's own.
            RadSpell1.CustomDictionarySourceTypeName = String.Concat(dictionarySourceTypeName, ", ", executingAssembly.FullName)
        End Sub

        Protected Overloads Overrides Sub OnInit(ByVal e As EventArgs)
            'CODEGEN: This call is required by the ASP.NET Web Form Designer.
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub

        Private Sub InitializeComponent()

        End Sub

    End Class
End Namespace
