' Stand-in page engine for Mono's WebBrowser control, loaded by Mono when MONO_BROWSER_ENGINE=webkit
' (assembly mono-webkit, class Mono.WebKit.WebBrowser). It renders nothing. A navigation requests
' the address with a plain GET (a failure is ignored, as a browser shows an error page), then
' raises LoadStarted, LoadCommited and LoadFinished for that address. Its document reports that
' address as Url and has a body whose style can be set and read back; every other member does
' nothing and returns nothing.
'
' Visual Basic cannot declare IWebBrowser.CreateNewWindow (its handler type returns a value), so
' WebBrowser is a context-bound class whose instances are proxies: Engine answers every call made
' through IWebBrowser and through the navigation, document and body it hands out, which are itself.
' The proxy stands for the interface, not for the context-bound class, so that calls from threads
' without a context (the finalizer's) still reach Engine.
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Runtime.Remoting.Services
Imports Mono.WebBrowser

Namespace Mono.WebKit
    <EngineProxy()>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Friend Class EngineProxyAttribute
        Inherits ProxyAttribute

        Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
            Return New Engine(GetType(IWebBrowser)).GetTransparentProxy()
        End Function
    End Class

    Friend Class Engine
        Inherits RealProxy
        Implements IRemotingTypeInfo

        Private host As System.Windows.Forms.Control
        Private handlers As New Dictionary(Of String, [Delegate])
        Private url As String = "about:blank"
        Private style As String = ""

        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
            Dim acall As IMethodCallMessage = msg
            Dim ret As Object = Nothing
            If TypeOf msg Is IConstructionCallMessage Then
                Return EnterpriseServicesHelper.CreateConstructionReturnMessage(msg, GetTransparentProxy())
            End If
            Select Case acall.MethodName
                Case "Load"
                    host = System.Windows.Forms.Control.FromHandle(acall.InArgs(0))
                    ret = True
                Case "get_Navigation", "get_Document", "get_Body"
                    ret = GetTransparentProxy()
                Case "Go"
                    If TypeOf acall.InArgs(0) Is String Then Request(acall.InArgs(0))
                Case "get_Url"
                    ret = url
                Case "get_Style"
                    ret = style
                Case "set_Style"
                    style = acall.InArgs(0)
                Case "add_LoadStarted", "add_LoadCommited", "add_LoadFinished"
                    handlers(acall.MethodName.Substring(4)) = acall.InArgs(0)
                Case Else
                    Dim type As Type = CType(acall.MethodBase, Reflection.MethodInfo).ReturnType
                    If type.IsValueType AndAlso type IsNot GetType(Void) Then ret = Activator.CreateInstance(type)
            End Select
            Return New ReturnMessage(ret, Nothing, 0, acall.LogicalCallContext, acall)
        End Function

        ' The page is requested on another thread; the load is reported on the control's thread.
        Private Sub Request(ByVal address As String)
            Dim worker As New Threading.Thread(
                Sub()
                    Try
                        Using client As New Net.WebClient()
                            client.DownloadData(address)
                        End Using
                    Catch ex As System.Exception
                    End Try
                    host.BeginInvoke(New Action(Of String)(AddressOf Loaded), address)
                End Sub)
            worker.IsBackground = True
            worker.Start()
        End Sub

        Private Sub Loaded(ByVal address As String)
            Dim started As New LoadStartedEventArgs(address, "")
            handlers("LoadStarted").DynamicInvoke(GetTransparentProxy(), started)
            If started.Cancel Then Exit Sub
            url = address
            style = ""
            handlers("LoadCommited").DynamicInvoke(GetTransparentProxy(), New LoadCommitedEventArgs(address))
            handlers("LoadFinished").DynamicInvoke(GetTransparentProxy(), New LoadFinishedEventArgs(address))
        End Sub

        Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return fromType.IsInterface
        End Function

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName
    End Class
End Namespace
