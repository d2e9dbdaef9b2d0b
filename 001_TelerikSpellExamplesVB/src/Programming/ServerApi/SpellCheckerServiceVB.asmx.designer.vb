Option Strict On
Option Explicit On


Namespace Programming.ServerApi
    '''<summary>
    '''SpellCheckerService
    '''</summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Web.Services.WebServiceBindingAttribute(Name:="SpellCheckerServiceVBSoap", [Namespace]:="http://tempuri.org/")> _
    Public Class SpellCheckerService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        '''<remarks/>
        Public Sub New()
            MyBase.New()
            Dim urlSetting As String = System.Configuration.ConfigurationSettings.AppSettings("SpellExamplesCS.Programming.ServerApi.SpellCheckerServiceVB")
            If (Not (urlSetting) Is Nothing) Then
                Me.Url = urlSetting
            Else
                Me.Url = "http://localhost/spellQSF/Spell/Examples/Programming/ServerApi/SpellCheckerServiceVB.asmx"
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SpellCheckText", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SpellCheckText(ByVal text As String) As SpellCheckError()
            Dim results() As Object = Me.Invoke("SpellCheckText", New Object() {text})
            Return CType(results(0), SpellCheckError())
        End Function

        '''<remarks/>
        Public Function BeginSpellCheckText(ByVal text As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SpellCheckText", New Object() {text}, callback, asyncState)
        End Function

        '''<remarks/>
        Public Function EndSpellCheckText(ByVal asyncResult As System.IAsyncResult) As SpellCheckError()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), SpellCheckError())
        End Function
    End Class

    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")> _
    Public Class SpellCheckError
        '''<remarks/>
        Public OffsetInText As Integer

        '''<remarks/>
        Public Suggestions() As String

        '''<remarks/>
        Public MistakenWord As String
    End Class
End Namespace
