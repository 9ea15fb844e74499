' Wraps one SOAP search operation as a .NET client proxy: a caller fills an itemSearchParam, calls
' operationItemSearch (or the Begin/End pair), and gets back an itemSearchResult built from the
' response XML. The base SoapHttpClientProtocol serializes the parameter into the request body,
' posts it to Url, and deserializes the reply into the classes below. Those classes carry no
' logic; their XmlSerializer attributes alone decide element names and namespaces on the wire.
' Renaming a field or changing an attribute therefore changes the XML exchanged and can break the
' exchange with the service.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace ItemSearch20071025Service

''' <summary>
''' The binding name and namespace here must match the service's WSDL binding, because the base
''' class looks up each method's SOAP settings through this attribute.
''' </summary>
<System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="ItemSearch20071025PortBinding", [Namespace]:="http://soap.rws.rakuten.co.jp/")>  _
Public Class ItemSearch20071025Service
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' Each instance starts with a fixed endpoint. Callers may reassign Url, Timeout or Credentials
    ''' after construction and before the first call, since the base class reads them on each
    ''' request.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.Url = "http://api.rakuten.co.jp:80/rws/soap/ItemSearch/2007-10-25"
    End Sub
    
    ''' <summary>
    ''' The empty SOAPAction, literal use and wrapped style mean the request body is one element
    ''' named after the method in this namespace, with param as an unqualified child. The reply is a
    ''' wrapper whose unqualified child "return" holds the result.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://soap.rws.rakuten.co.jp/", ResponseNamespace:="http://soap.rws.rakuten.co.jp/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function operationItemSearch(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal param As itemSearchParam) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> itemSearchResult
        ' Invoke blocks until the reply arrives. A SOAP fault is raised as a SoapException and an
        ' HTTP failure as a WebException, so no result is returned in either case.
        Dim results() As Object = Me.Invoke("operationItemSearch", New Object() {param})
        ' With the wrapped style and one return value, Invoke yields a one-element array, so index
        ' 0 is the whole result. A missing or nil "return" element yields Nothing rather than an
        ' exception.
        Return CType(results(0),itemSearchResult)
    End Function
    
    ''' <summary>
    ''' Starts the same request without blocking; the callback runs when the reply arrives. Each
    ''' call must be matched by one EndoperationItemSearch call that passes back the returned
    ''' IAsyncResult.
    ''' </summary>
    Public Function BeginoperationItemSearch(ByVal param As itemSearchParam, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("operationItemSearch", New Object() {param}, callback, asyncState)
    End Function
    
    ''' <summary>
    ''' Any fault or transport error from the asynchronous call surfaces here rather than in Begin.
    ''' If the call has not finished, this blocks until it does.
    ''' </summary>
    Public Function EndoperationItemSearch(ByVal asyncResult As System.IAsyncResult) As itemSearchResult
        ' EndInvoke unpacks the reply the same way Invoke does, so results(0) again holds the
        ' single returned object.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),itemSearchResult)
    End Function
End Class

''' <summary>
''' Request payload. Every field is a String, so numbers and flags travel as text exactly as
''' assigned; for example, hits = "30" is sent as &lt;hits&gt;30&lt;/hits&gt;. The serializer does
''' not check whether the text is numeric.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://soap.rws.rakuten.co.jp/")>  _
Public Class itemSearchParam
    
    ''' <summary>
    ''' A field left as Nothing is omitted from the request instead of being sent empty. Only the
    ''' fields the caller sets reach the service.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public affiliateId As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public apiVersion As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public availability As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public carrier As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public catalogCode As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public developerId As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public field As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public genreId As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public genreInformationFlag As String
    
    ''' <summary>
    ''' Because this is text, a value such as "abc" is serialized without complaint; any range check
    ''' happens only on the service side.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public hits As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public imageFlag As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public keyword As String
    
    ''' <summary>
    ''' A price bound travels as text with no numeric checks here. Setting minPrice above maxPrice
    ''' is not caught before the request is sent.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public maxPrice As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public minPrice As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public NGKeyword As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public orFlag As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public page As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public shopCode As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public sort As String
End Class

''' <summary>
''' One entry of the result's itemArray. Value-type fields such as Integer, Long and Double keep
''' their default of 0 when the element is absent from the reply. A zero here therefore cannot be
''' told apart from a missing value.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://soap.rws.rakuten.co.jp/")>  _
Public Class itemSearchResultItem
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public affiliateRate As Double
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public affiliateUrl As String
    
    ''' <summary>
    ''' This field is an Integer in the response but a String in itemSearchParam. A maintainer
    ''' copying values between the two types must convert them explicitly.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public availability As Integer
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public creditCardFlag As Integer
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public endTime As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public genreId As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public imageFlag As Integer
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public itemCaption As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public itemCode As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public itemName As String
    
    ''' <summary>
    ''' A Long is used, so prices beyond the Integer range still deserialize. A price element with
    ''' non-numeric text makes the whole deserialization fail.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public itemPrice As Long
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public itemUrl As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public mediumImageUrl As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public postageFlag As Integer
    
    ''' <summary>
    ''' Parsed as an xsd:double with invariant formatting, so the service must send a dot as the
    ''' decimal separator, as in "4.5".
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public reviewAverage As Double
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public reviewCount As Long
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public shopCode As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public shopName As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public shopOfTheYearFlag As Integer
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public shopUrl As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public smallImageUrl As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public startTime As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public taxFlag As Integer
End Class

''' <summary>
''' Describes the genre the search was run in. It has the same shape as itemSearchResultChild but is
''' a distinct XML type, so the two types cannot be swapped in the result.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://soap.rws.rakuten.co.jp/")>  _
Public Class itemSearchResultCurrent
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public genreId As Integer
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public genreLevel As Integer
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public genreName As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public itemCount As Integer
End Class

''' <summary>
''' One element of the result's childGenre array, with the same four fields as the current-genre
''' type.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://soap.rws.rakuten.co.jp/")>  _
Public Class itemSearchResultChild
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public genreId As Integer
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public genreLevel As Integer
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public genreName As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public itemCount As Integer
End Class

''' <summary>
''' A key/value/flag triple received as repeated "arg" elements in the result. Valid is a Boolean,
''' so it accepts only the XML forms true, false, 1 or 0.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://soap.rws.rakuten.co.jp/")>  _
Public Class arg
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public key As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public valid As Boolean
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public value As String
End Class

''' <summary>
''' Response root deserialized from the "return" element. It combines scalar status and paging
''' values with three repeated-element arrays and one nested object, currentGenre, which stays
''' Nothing if its element is absent.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://soap.rws.rakuten.co.jp/")>  _
Public Class itemSearchResult
    
    ''' <summary>
    ''' XmlElementAttribute on an array maps repeated sibling &lt;arg&gt; elements directly, with no
    ''' container element. IsNullable allows an xsi:nil occurrence to become a Nothing entry inside
    ''' the array, so loops over it should expect null entries.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("arg", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
    Public arg() As arg
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public carrier As Integer
    
    <System.Xml.Serialization.XmlElementAttribute("childGenre", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
    Public childGenre() As itemSearchResultChild
    
    ''' <summary>
    ''' An Integer that defaults to 0 when its element is missing. The same holds for the other
    ''' paging fields (first, hits, last, page, pageCount).
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public count As Integer
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public currentGenre As itemSearchResultCurrent
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public first As Integer
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public hits As Integer
    
    ''' <summary>
    ''' Each &lt;itemArray&gt; element in the reply is one item, despite the plural name. The array
    ''' length equals the number of such elements, and nil entries become Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("itemArray", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
    Public itemArray() As itemSearchResultItem
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public last As Integer
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public page As Integer
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public pageCount As Integer
    
    ''' <summary>
    ''' Status values are kept as raw strings. Callers must inspect status and statusMsg themselves,
    ''' because no exception is raised when the service reports a problem inside a normal reply.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public status As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
    Public statusMsg As String
End Class

End Namespace
