' Wraps a SOAP web service with two remote operations: one sends a machine description and score
' figures and returns a string, the other sends one string and returns a string. Each operation
' can be called in two ways. Called directly, the method blocks and returns the reply. Called
' through the Async method, the request goes out without blocking, and the matching private
' handler turns the completion into a typed event whose arguments class holds the reply. The Url
' and UseDefaultCredentials wrappers share a flag that decides whether credentials are dropped
' when the endpoint moves off a local address.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebReference1
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="BlackHoleServiceSoapBinding", [Namespace]:="http://services.scoreboard.example")>  _
    Partial Public Class BlackHoleServiceService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created lazily on the first asynchronous storeData call and then reused for every later
        ''' call.
        ''' </summary>
        Private storeDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Starts false only when the constructor finds a local endpoint. Any assignment through
        ''' the UseDefaultCredentials property sets it to true.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigns through the shadowing Url property, so the credential check in its setter
            ' runs during construction too.
            Me.Url = Global.Black_Hole_V4.My.MySettings.Default.Black_Hole_V4_WebReference1_BlackHoleServiceService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Comes after the assignment above because that setter always sets the flag to
                ' true. Resetting it records that the credentials were chosen automatically and
                ' were not requested by the caller.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once this is set, later Url changes no longer switch default credentials off.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event storeDataCompleted As storeDataCompletedEventHandler
        
        '''<remarks/>
        Public Event getListCompleted As getListCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://services.scoreboard.example", ResponseNamespace:="http://services.scoreboard.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function storeData(ByVal ipAddress As String, ByVal externalIpAddress As String, ByVal userName As String, ByVal processor As String, ByVal processorSpeed As Integer, ByVal totalScore As Integer, ByVal multiThreadedScore As Integer, ByVal singleThreadedScore As Integer, ByVal operatingSystem As String) As <System.Xml.Serialization.XmlElementAttribute("storeDataReturn")> String
            ' The arguments go in the same order as the parameters. Invoke returns the decoded
            ' reply parts, and the return value is the first one.
            Dim results() As Object = Me.Invoke("storeData", New Object() {ipAddress, externalIpAddress, userName, processor, processorSpeed, totalScore, multiThreadedScore, singleThreadedScore, operatingSystem})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub storeDataAsync(ByVal ipAddress As String, ByVal externalIpAddress As String, ByVal userName As String, ByVal processor As String, ByVal processorSpeed As Integer, ByVal totalScore As Integer, ByVal multiThreadedScore As Integer, ByVal singleThreadedScore As Integer, ByVal operatingSystem As String)
            ' Passes a null user state. Only one call without its own state should be pending at a
            ' time so that cancellation and results can be told apart.
            Me.storeDataAsync(ipAddress, externalIpAddress, userName, processor, processorSpeed, totalScore, multiThreadedScore, singleThreadedScore, operatingSystem, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub storeDataAsync(ByVal ipAddress As String, ByVal externalIpAddress As String, ByVal userName As String, ByVal processor As String, ByVal processorSpeed As Integer, ByVal totalScore As Integer, ByVal multiThreadedScore As Integer, ByVal singleThreadedScore As Integer, ByVal operatingSystem As String, ByVal userState As Object)
            If (Me.storeDataOperationCompleted Is Nothing) Then
                Me.storeDataOperationCompleted = AddressOf Me.OnstoreDataOperationCompleted
            End If
            ' The same argument array as the blocking call. The cached callback runs when the
            ' request finishes, fails or is cancelled.
            Me.InvokeAsync("storeData", New Object() {ipAddress, externalIpAddress, userName, processor, processorSpeed, totalScore, multiThreadedScore, singleThreadedScore, operatingSystem}, Me.storeDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnstoreDataOperationCompleted(ByVal arg As Object)
            ' storeDataCompletedEvent is the event's hidden backing delegate. When no handler is
            ' attached, the completion is dropped and no argument object is built.
            If (Not (Me.storeDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies the reply array, the error, the cancellation flag and the caller's state
                ' into the typed arguments. The error is kept there rather than thrown.
                RaiseEvent storeDataCompleted(Me, New storeDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://services.scoreboard.example", ResponseNamespace:="http://services.scoreboard.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getList(ByVal str As String) As <System.Xml.Serialization.XmlElementAttribute("getListReturn")> String
            ' A single string goes out, and the first element of the reply is cast to a string.
            Dim results() As Object = Me.Invoke("getList", New Object() {str})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getListAsync(ByVal str As String)
            ' Uses a null user state, like the storeData overload without state.
            Me.getListAsync(str, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getListAsync(ByVal str As String, ByVal userState As Object)
            ' The delegate is built once and then shared by every asynchronous getList call on
            ' this instance.
            If (Me.getListOperationCompleted Is Nothing) Then
                Me.getListOperationCompleted = AddressOf Me.OngetListOperationCompleted
            End If
            ' The completion goes to OngetListOperationCompleted, which raises getListCompleted
            ' only if a handler is attached.
            Me.InvokeAsync("getList", New Object() {str}, Me.getListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetListOperationCompleted(ByVal arg As Object)
            If (Not (Me.getListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getListCompleted(Me, New getListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call whose user state matches. Its completion event then reports
            ' Cancelled.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A null or empty address counts as not local, so the credential logic leaves it
            ' alone.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Throws if the text is not an absolute URI. The Url setter calls this on both the old
            ' and the new value, so a bad address fails there.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class storeDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The decoded reply parts from the finished call. Only the first element is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the array as given. When the call failed or was cancelled, its contents are
            ' not read because Result throws first.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws if the call was cancelled or ended with an error. Handlers should check
                ' Error or Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' The reply string, the same value the blocking storeData would return.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the getList reply parts in the same form as the storeData arguments class.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Has the same guard as the storeData result, so a failed or cancelled getList
                ' throws here instead of returning a string.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub storeDataCompletedEventHandler(ByVal sender As Object, ByVal e As storeDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getListCompletedEventHandler(ByVal sender As Object, ByVal e As getListCompletedEventArgs)
    
End Namespace
