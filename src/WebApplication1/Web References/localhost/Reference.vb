Namespace localhost

    '''<summary>
    '''Client proxy of the site's own web service BelneBexAccDet.asmx; its URL is the
    '''appSetting "WebApplication1.localhost.BelneBexAccDet" of Web.config.
    '''</summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Web.Services.WebServiceBindingAttribute(Name:="BelneBexAccDetSoap", [Namespace]:="http://tempuri.org/")> _
    Public Class BelneBexAccDet
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            ' The service address is read from configuration each time a proxy is constructed, and
            ' no other address is tried when the setting is absent.
            Me.Url = System.Configuration.ConfigurationManager.AppSettings("WebApplication1.localhost.BelneBexAccDet")
        End Sub

        ''' <summary>
        ''' Document/literal wrapped: the request body is a GetMyAccount element in the tempuri.org
        ''' namespace holding a CustomerID element, and the attribute's first argument is sent as
        ''' the SOAPAction header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMyAccount", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetMyAccount(ByVal CustomerID As String) As System.Data.DataSet
            ' Invoke serializes the arguments in array order against this method's parameters,
            ' posts the request synchronously and returns the response's out values; element 0 is
            ' the method's return value.
            Dim results() As Object = Me.Invoke("GetMyAccount", New Object() {CustomerID})
            ' The DataSet comes back as XML and is rebuilt by the serializer; a response without
            ' one passes Nothing through CType.
            Return CType(results(0), System.Data.DataSet)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMyAccountDetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetMyAccountDetails(ByVal OrderID As String) As System.Data.DataSet
            ' This is the same exchange as GetMyAccount, but the single argument is an order ID
            ' rather than a customer ID.
            Dim results() As Object = Me.Invoke("GetMyAccountDetails", New Object() {OrderID})
            Return CType(results(0), System.Data.DataSet)
        End Function
    End Class
End Namespace
