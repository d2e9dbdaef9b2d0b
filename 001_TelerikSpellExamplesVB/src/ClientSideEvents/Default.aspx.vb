' Lets the user choose which RadSpell client-side events get a handler. ApplyFilter_Click reads
' the nine check boxes and sets each matching OnClient property of spell1 either to a fixed
' function name or to String.Empty. On the first request Page_Load calls that method directly, so
' the initial state of the boxes decides the first handlers. OnInit wires the button's Click to
' the same method before the base initialization runs.
Namespace ClientSideEvents
    Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Protected spell1 As Global.Telerik.WebControls.RadSpell
        Protected CheckStarted As Global.System.Web.UI.WebControls.CheckBox
        Protected CheckFinished As Global.System.Web.UI.WebControls.CheckBox
        Protected WordCorrected As Global.System.Web.UI.WebControls.CheckBox
        Protected WordIgnored As Global.System.Web.UI.WebControls.CheckBox
        Protected CheckCancelled As Global.System.Web.UI.WebControls.CheckBox
        Protected DialogClosing As Global.System.Web.UI.WebControls.CheckBox
        Protected CustomWordAdded As Global.System.Web.UI.WebControls.CheckBox
        Protected IgnoreUndone As Global.System.Web.UI.WebControls.CheckBox
        Protected ApplyFilter As Global.System.Web.UI.WebControls.Button
        Protected ChangeUndone As Global.System.Web.UI.WebControls.CheckBox

        ''' <summary>
        ''' Each OnClient property gets its name only while its own box is checked. For example,
        ''' with only WordIgnored checked, OnClientWordIgnored becomes "onWordIgnored" and the other
        ''' eight become String.Empty. The sender and e arguments are never read, which is why
        ''' Page_Load can pass Nothing for both.
        ''' </summary>
        Protected Sub ApplyFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            spell1.OnClientCheckStarted = GetConditionalValue(CheckStarted.Checked, "onCheckStarted", String.Empty)
            spell1.OnClientCheckFinished = GetConditionalValue(CheckFinished.Checked, "onCheckFinished", String.Empty)
            spell1.OnClientCheckCancelled = GetConditionalValue(CheckCancelled.Checked, "onCheckCancelled", String.Empty)
            spell1.OnClientDialogClosing = GetConditionalValue(DialogClosing.Checked, "onDialogClosing", String.Empty)
            spell1.OnClientWordCorrected = GetConditionalValue(WordCorrected.Checked, "onWordCorrected", String.Empty)
            spell1.OnClientWordIgnored = GetConditionalValue(WordIgnored.Checked, "onWordIgnored", String.Empty)
            spell1.OnClientCustomWordAdded = GetConditionalValue(CustomWordAdded.Checked, "onCustomWordAdded", String.Empty)
            spell1.OnClientIgnoreUndone = GetConditionalValue(IgnoreUndone.Checked, "onIgnoreUndone", String.Empty)
            spell1.OnClientChangeUndone = GetConditionalValue(ChangeUndone.Checked, "onChangeUndone", String.Empty)
        End Sub

        ''' <summary>
        ''' Returns trueValue when condition is True, else falseValue; both strings are evaluated by
        ''' the caller before the choice is made.
        ''' </summary>
        Private Function GetConditionalValue(ByVal condition As Boolean, ByVal trueValue As String, ByVal falseValue As String) As String
            If condition Then
                Return trueValue
            Else
                Return falseValue
            End If
        End Function

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' Only the first request calls the method directly; on later requests the handlers
            ' change only through the button's Click.
            If Not Page.IsPostBack Then
                ApplyFilter_Click(Nothing, Nothing)
            End If
        End Sub

        Protected Overloads Overrides Sub OnInit(ByVal e As EventArgs)
            'CODEGEN: This call is required by the ASP.NET Web Form Designer.
            AddHandler ApplyFilter.Click, AddressOf Me.ApplyFilter_Click
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub


        
        Private Sub InitializeComponent()

        End Sub

    End Class
End Namespace
