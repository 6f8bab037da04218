Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RensaVia
    
    ''' <summary>
    ''' Wraps five remote SOAP operations behind one client class built on SoapHttpClientProtocol,
    ''' plus result classes for their asynchronous completions. Each operation has a blocking method
    ''' that calls Invoke and casts element 0 of the returned array. Each also has an async pair
    ''' that lazily caches a SendOrPostCallback, starts InvokeAsync and, on completion, raises a
    ''' typed event whose args class throws the stored error or cancellation before handing out the
    ''' result. The shadowed Url and UseDefaultCredentials properties share one flag, so moving the
    ''' endpoint away from a localhost service can switch default credentials off.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="FenmeFenSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class FenmeFen
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each callback field is Nothing until the first async call of its operation, then holds
        ''' one delegate that every later call of that operation reuses.
        ''' </summary>
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private XMLDataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateDstOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obaviSQLkomanduOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BazaPostojiOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Only while this is false does the Url setter turn default credentials off; the
        ''' constructor and the UseDefaultCredentials setter are the only places that change it.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Reads the endpoint from application settings through the shadowed Url setter, then
        ''' decides how credentials follow later Url changes.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.Proizvodnja_RensaVia_FenmeFen
            ' For a localhost endpoint on port 1024 or higher, default credentials are switched on
            ' but counted as not explicit, so a later move off localhost switches them back off.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the assignment above, because that property's setter has just
                ' set the flag to true.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint the flag is set to true, so later Url changes never touch
                ' the credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base property so that every endpoint change passes through the credential
        ''' check below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: the current URL is localhost on port 8080, the flag is false, and the
                ' new value names a remote host on port 80, so default credentials are cleared. A
                ' new localhost URL on port 9000 leaves them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes MyBase directly so that the explicit flag stays false.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment here, true or false, fixes the credentials against later Url changes.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' These events are raised only from the completion callbacks below, and only when at least
        ''' one handler is attached.
        ''' </summary>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        Public Event XMLDataSetCompleted As XMLDataSetCompletedEventHandler
        
        Public Event UpdateDstCompleted As UpdateDstCompletedEventHandler
        
        Public Event obaviSQLkomanduCompleted As obaviSQLkomanduCompletedEventHandler
        
        Public Event BazaPostojiCompleted As BazaPostojiCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HelloWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' An empty argument array is sent; Invoke returns the response values, and element 0
            ' is the string return value.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub HelloWorldAsync()
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' userState travels unchanged into the event args and is the key that CancelAsync uses to
        ''' cancel this call.
        ''' </summary>
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' Creating the delegate once avoids a new allocation on each call; every call then
            ' shares the same completion handler.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' HelloWorldCompletedEvent is the backing delegate Visual Basic creates for the event.
            ' When no handler is attached, the completion is dropped, and any error goes with it.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                ' InvokeAsync passes its completion data as a plain Object, so it is cast back
                ' before its parts are copied into the typed args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/XMLDataSet", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function XMLDataSet(ByVal Br As Integer, ByVal StrSqlPolj() As String, ByVal ImTab() As String, ByVal IMEBAZE As String, ByVal T_CONNECTION_STRING As String) As System.Data.DataSet
            ' The array order must match the parameter order of the SOAP message: Br, StrSqlPolj,
            ' ImTab, IMEBAZE, T_CONNECTION_STRING. Element 0 of the response is cast to a DataSet.
            Dim results() As Object = Me.Invoke("XMLDataSet", New Object() {Br, StrSqlPolj, ImTab, IMEBAZE, T_CONNECTION_STRING})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub XMLDataSetAsync(ByVal Br As Integer, ByVal StrSqlPolj() As String, ByVal ImTab() As String, ByVal IMEBAZE As String, ByVal T_CONNECTION_STRING As String)
            Me.XMLDataSetAsync(Br, StrSqlPolj, ImTab, IMEBAZE, T_CONNECTION_STRING, Nothing)
        End Sub
        
        Public Overloads Sub XMLDataSetAsync(ByVal Br As Integer, ByVal StrSqlPolj() As String, ByVal ImTab() As String, ByVal IMEBAZE As String, ByVal T_CONNECTION_STRING As String, ByVal userState As Object)
            If (Me.XMLDataSetOperationCompleted Is Nothing) Then
                Me.XMLDataSetOperationCompleted = AddressOf Me.OnXMLDataSetOperationCompleted
            End If
            ' The arguments are packed in the same order as the blocking call, so both paths send
            ' an identical request.
            Me.InvokeAsync("XMLDataSet", New Object() {Br, StrSqlPolj, ImTab, IMEBAZE, T_CONNECTION_STRING}, Me.XMLDataSetOperationCompleted, userState)
        End Sub
        
        Private Sub OnXMLDataSetOperationCompleted(ByVal arg As Object)
            ' With no subscriber the DataSet result is discarded.
            If (Not (Me.XMLDataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent XMLDataSetCompleted(Me, New XMLDataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateDst", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub UpdateDst(ByVal StrSqlPolj As String, ByVal IMEBAZE As String, ByVal IMTAB As String, ByVal XTDS As System.Data.DataSet, ByVal SConn As String)
            ' The operation returns nothing, so the array returned by Invoke is ignored. Failures
            ' reach the caller only as exceptions thrown by Invoke.
            Me.Invoke("UpdateDst", New Object() {StrSqlPolj, IMEBAZE, IMTAB, XTDS, SConn})
        End Sub
        
        Public Overloads Sub UpdateDstAsync(ByVal StrSqlPolj As String, ByVal IMEBAZE As String, ByVal IMTAB As String, ByVal XTDS As System.Data.DataSet, ByVal SConn As String)
            Me.UpdateDstAsync(StrSqlPolj, IMEBAZE, IMTAB, XTDS, SConn, Nothing)
        End Sub
        
        Public Overloads Sub UpdateDstAsync(ByVal StrSqlPolj As String, ByVal IMEBAZE As String, ByVal IMTAB As String, ByVal XTDS As System.Data.DataSet, ByVal SConn As String, ByVal userState As Object)
            If (Me.UpdateDstOperationCompleted Is Nothing) Then
                Me.UpdateDstOperationCompleted = AddressOf Me.OnUpdateDstOperationCompleted
            End If
            Me.InvokeAsync("UpdateDst", New Object() {StrSqlPolj, IMEBAZE, IMTAB, XTDS, SConn}, Me.UpdateDstOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateDstOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateDstCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no return value to carry, the plain AsyncCompletedEventArgs is enough, and
                ' no dedicated args class exists for this operation.
                RaiseEvent UpdateDstCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/obaviSQLkomandu", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obaviSQLkomandu(ByVal TekSqlString As String, ByVal T_CONNECTION_STRING As String) As String
            ' Sends TekSqlString and then T_CONNECTION_STRING, and returns element 0 of the
            ' response cast to String.
            Dim results() As Object = Me.Invoke("obaviSQLkomandu", New Object() {TekSqlString, T_CONNECTION_STRING})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obaviSQLkomanduAsync(ByVal TekSqlString As String, ByVal T_CONNECTION_STRING As String)
            Me.obaviSQLkomanduAsync(TekSqlString, T_CONNECTION_STRING, Nothing)
        End Sub
        
        Public Overloads Sub obaviSQLkomanduAsync(ByVal TekSqlString As String, ByVal T_CONNECTION_STRING As String, ByVal userState As Object)
            If (Me.obaviSQLkomanduOperationCompleted Is Nothing) Then
                Me.obaviSQLkomanduOperationCompleted = AddressOf Me.OnobaviSQLkomanduOperationCompleted
            End If
            ' Uses the same two-argument order as the blocking call.
            Me.InvokeAsync("obaviSQLkomandu", New Object() {TekSqlString, T_CONNECTION_STRING}, Me.obaviSQLkomanduOperationCompleted, userState)
        End Sub
        
        Private Sub OnobaviSQLkomanduOperationCompleted(ByVal arg As Object)
            If (Not (Me.obaviSQLkomanduCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obaviSQLkomanduCompleted(Me, New obaviSQLkomanduCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/BazaPostoji", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BazaPostoji(ByVal ImeBaze As String, ByVal T_CONNECTION_STRING As String) As String
            ' Sends ImeBaze and then T_CONNECTION_STRING, and casts element 0 of the response to
            ' String.
            Dim results() As Object = Me.Invoke("BazaPostoji", New Object() {ImeBaze, T_CONNECTION_STRING})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub BazaPostojiAsync(ByVal ImeBaze As String, ByVal T_CONNECTION_STRING As String)
            Me.BazaPostojiAsync(ImeBaze, T_CONNECTION_STRING, Nothing)
        End Sub
        
        Public Overloads Sub BazaPostojiAsync(ByVal ImeBaze As String, ByVal T_CONNECTION_STRING As String, ByVal userState As Object)
            If (Me.BazaPostojiOperationCompleted Is Nothing) Then
                Me.BazaPostojiOperationCompleted = AddressOf Me.OnBazaPostojiOperationCompleted
            End If
            ' Uses the same argument order as the blocking call.
            Me.InvokeAsync("BazaPostoji", New Object() {ImeBaze, T_CONNECTION_STRING}, Me.BazaPostojiOperationCompleted, userState)
        End Sub
        
        Private Sub OnBazaPostojiOperationCompleted(ByVal arg As Object)
            If (Not (Me.BazaPostojiCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BazaPostojiCompleted(Me, New BazaPostojiCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class. Only the pending call started with this same userState
        ''' object is cancelled, and its completion event then reports Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns true only when the host is literally "localhost", compared ignoring case, and
        ''' the port is 1024 or higher. A localhost URL on port 8080 gives true, one on the default
        ''' port 80 gives false, and an IP loopback address gives false because the host text is
        ''' compared.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' A missing URL is treated as not local, without being parsed.
                Return false
            End If
            ' The Uri constructor throws for a relative or malformed string, so a bad setting or
            ' assignment fails here, inside the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HelloWorldCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the response array from InvokeCompletedEventArgs; element 0 is the return value,
        ''' and the array may be unusable when the call failed.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws InvalidOperationException if the call was cancelled, or a
                ' TargetInvocationException that wraps Error if it failed. Results are read only
                ' after a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class XMLDataSetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passes the error, the cancel state and userState to the base class, which exposes
            ' them as Error, Cancelled and UserState.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' The check runs before the cast, so a failed call surfaces as an exception rather
                ' than as a Nothing DataSet.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class obaviSQLkomanduCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as the other result classes: the raw response array, read only through
        ''' Result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Reading Result after an error or cancellation throws instead of returning a
                ' string.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class BazaPostojiCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 of this array is the string returned by BazaPostoji.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' The exception check guards the read of results(0) in the same way as in the
                ' other result classes.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
