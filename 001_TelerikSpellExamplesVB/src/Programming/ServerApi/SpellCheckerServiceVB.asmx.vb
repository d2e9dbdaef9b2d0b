Option Strict On

Imports System.ComponentModel
Imports System.Web
Imports System.Web.Services

Imports Telerik.WebControls

Namespace Programming.ServerApi
    ''' <summary>
    ''' Routing by request element dispatches each SOAP message by the name of its body element
    ''' rather than by the SOAPAction header.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentService(RoutingStyle:=System.Web.Services.Protocols.SoapServiceRoutingStyle.RequestElement), _
     WebService(Namespace:="http://tempuri.org/")> _
    Public Class SpellCheckerServiceVB
        Inherits System.Web.Services.WebService

        Public Sub New()
            MyBase.New()

            'This call is required by the Component Designer.
            InitializeComponent()
        End Sub

#Region "Component Designer generated code"

        'Required by the Component Designer
        Private components As System.ComponentModel.IContainer

        'Do not modify the following code with the Code Editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            components = New System.ComponentModel.Container()
        End Sub

        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            'CODEGEN: This method is required by the Component Designer
            'Do not remove
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

#End Region

        ''' <summary>
        ''' The checker is built from the dictionary folder under the application root on every
        ''' call, so no state is kept between requests.
        ''' </summary>
        <WebMethod()> _
        Public Function SpellCheckText(ByVal text As String) As SpellCheckErrors
            Dim spellCheck As SpellChecker
            Try
                spellCheck = New SpellChecker(Server.MapPath("~/RadControls/Spell/TDF"))
                spellCheck.Text = text
                ' Errors is read before the Finally block disposes the checker.
                Return spellCheck.Errors
            Finally
                spellCheck.Dispose()
            End Try

        End Function
    End Class
End Namespace
