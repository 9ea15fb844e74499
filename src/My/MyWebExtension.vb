' Extends the My namespace for a web project, and is compiled only when the _MyType constant is
' not "Empty". Because of HideModuleName, the module's members surface directly as My.Application,
' My.Computer, My.User, My.Log, My.Request, My.Response and My.WebServices. Five of them return
' whatever their ThreadSafeObjectProvider field gives back from GetInstance. Request and Response
' are instead read afresh from HttpContext.Current on each access and are never stored. The nested
' MyWebServices class keeps one proxy per web service, builds it on first read and drops it when
' Nothing is assigned.
#If _MyType <> "Empty" Then

Namespace My
    ''' <summary>
    ''' 提供于扩展应用于 ASP.NET 项目类型的 My 命名空间。
    ''' </summary>
    ''' <remarks></remarks>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Module MyWebExtension
        ''' <summary>
        ''' One provider per exposed object: the properties below never construct these types
        ''' themselves, they only ask the matching provider for its instance.
        ''' </summary>
        Private s_Computer As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Devices.ServerComputer)
        Private s_User As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.ApplicationServices.WebUser)
        Private s_Log As New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Logging.AspLog)
        ''' <summary>
        ''' MyApplication is the partial class at the end of this file, which derives from
        ''' ApplicationBase, so Application exposes ApplicationBase members.
        ''' </summary>
        Private s_Application As New ThreadSafeObjectProvider(Of MyApplication)

        ''' <summary>
        ''' 返回在当前 Web 应用程序中可用的信息。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Application() As MyApplication
            Get
                Return s_Application.GetInstance()
            End Get
        End Property

        ''' <summary>
        ''' 返回表示主机计算机的信息。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Computer() As Global.Microsoft.VisualBasic.Devices.ServerComputer
            Get
                Return s_Computer.GetInstance()
            End Get
        End Property

        ''' <summary>
        ''' 返回为当前 Web 用户创建的信息。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property User() As Global.Microsoft.VisualBasic.ApplicationServices.WebUser
            Get
                Return s_User.GetInstance()
            End Get
        End Property

        ''' <summary>
        ''' 返回 Request 对象。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        <Global.System.ComponentModel.Design.HelpKeyword("My.Request")> _
        Friend ReadOnly Property Request() As Global.System.Web.HttpRequest
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                ' HttpContext.Current is Nothing when code runs outside an ASP.NET request, and
                ' then this property yields Nothing rather than failing, so callers must test the
                ' result before using it.
                Dim CurrentContext As Global.System.Web.HttpContext = Global.System.Web.HttpContext.Current
                If CurrentContext IsNot Nothing Then
                    Return CurrentContext.Request
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' 返回 Response 对象。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        <Global.System.ComponentModel.Design.HelpKeyword("My.Response")> _
        Friend ReadOnly Property Response() As Global.System.Web.HttpResponse
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                ' Same pattern as Request: the Response of the current request, or Nothing without
                ' a current HttpContext. It is fetched on every access and never cached, so it
                ' reflects the request being served at that moment.
                Dim CurrentContext As Global.System.Web.HttpContext = Global.System.Web.HttpContext.Current
                If CurrentContext IsNot Nothing Then
                    Return CurrentContext.Response
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' 返回 Asp 日志对象。
        ''' </summary>
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Log() As Global.Microsoft.VisualBasic.Logging.AspLog
            <Global.System.Diagnostics.DebuggerHidden()> _
            Get
                Return s_Log.GetInstance()
            End Get
        End Property

        ''' <summary>
        ''' Unlike the other provider fields this one is ReadOnly, so it can never be pointed at
        ''' another provider; WebServices reaches each proxy through the MyWebServices object this
        ''' provider supplies.
        ''' </summary>
        Private ReadOnly m_MyWebServicesObjectProvider As New ThreadSafeObjectProvider(Of MyWebServices)

        ''' <summary>
        ''' 提供对已添加到此项目的 Web 服务的访问。
        ''' </summary>
        <Global.System.ComponentModel.Design.HelpKeyword("My.WebServices")> _
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property WebServices() As MyWebServices
            <Global.System.Diagnostics.DebuggerHidden()> _
           Get
                Return m_MyWebServicesObjectProvider.GetInstance()
            End Get
        End Property

        ''' <summary>
        ''' 提供对此处列出的每个 Web 服务的统一访问权限，通过该访问权限可使用所有方法。
        ''' </summary>
        <Global.System.Runtime.CompilerServices.CompilerGenerated()> _
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
        Friend NotInheritable Class MyWebServices

            ''' <summary>
            ''' Equals, GetHashCode and ToString only defer to Object, so two MyWebServices objects
            ''' compare by reference.
            ''' </summary>
            <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
            Public Overrides Function Equals(ByVal o As Object) As Boolean
                Return MyBase.Equals(o)
            End Function
            <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
            Public Overrides Function GetHashCode() As Integer
                Return MyBase.GetHashCode
            End Function
            ''' <summary>
            ''' Returns the MyWebServices type directly instead of asking the runtime through
            ''' Object.GetType.
            ''' </summary>
            <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
            Friend Overloads Function [GetType]() As Global.System.Type
                Return GetType(MyWebServices)
            End Function
            <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
            Public Overrides Function ToString() As String
                Return MyBase.ToString
            End Function

            ''' <summary>
            ''' Lazy creation helper: when the value passed in is Nothing, a fresh T is built with
            ''' its parameterless constructor (hence the New constraint); otherwise the existing
            ''' object comes back unchanged. Callers store the result back into their field, so the
            ''' first read creates the object and later reads reuse it.
            ''' </summary>
            <Global.System.Diagnostics.DebuggerHidden()> _
            Private Shared Function Create__Instance__(Of T As {New})(ByVal instance As T) As T
                If instance Is Nothing Then
                    Return New T()
                Else
                    Return instance
                End If
            End Function

            ''' <summary>
            ''' ByRef lets this clear the caller's own field; nothing else is released, the old
            ''' proxy is simply no longer referenced from here.
            ''' </summary>
            <Global.System.Diagnostics.DebuggerHidden()> _
            Private Sub Dispose__Instance__(Of T)(ByRef instance As T)
                instance = Nothing
            End Sub

            <Global.System.Diagnostics.DebuggerHidden()> _
            <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Sub New()
                MyBase.New()
            End Sub

            ''' <summary>
            ''' Backing field for the proxy: Nothing until the property is first read, and again
            ''' after it is reset.
            ''' </summary>
            Public m_ItemSearch20071025Service As rakutenwebservice.ItemSearch20071025Service.ItemSearch20071025Service
            Public Property ItemSearch20071025Service() As rakutenwebservice.ItemSearch20071025Service.ItemSearch20071025Service
                Get
                    ' On the first read the field is Nothing, so a new proxy is created and
                    ' stored; later reads return that same object until the property is set to
                    ' Nothing.
                    m_ItemSearch20071025Service = Create__Instance__(m_ItemSearch20071025Service)
                    Return m_ItemSearch20071025Service
                End Get
                Set(ByVal value As rakutenwebservice.ItemSearch20071025Service.ItemSearch20071025Service)
                    ' Assigning the current proxy, or Nothing when none exists yet, is a no-op.
                    ' Any other non-Nothing value raises ArgumentException, so the only real
                    ' change allowed is a reset to Nothing. A reset clears the field, and the next
                    ' read builds a new proxy.
                    If value Is m_ItemSearch20071025Service Then Return
                    If value IsNot Nothing Then Throw New ArgumentException("Property can only be set to Nothing")
                    Dispose__Instance__(m_ItemSearch20071025Service)
                End Set
            End Property
        End Class
    End Module

    Partial Friend Class MyApplication
        Inherits Global.Microsoft.VisualBasic.ApplicationServices.ApplicationBase
    End Class

End Namespace

#End If
