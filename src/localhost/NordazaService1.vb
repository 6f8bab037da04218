' Wraps each remote operation of a SOAP service as a method on a client object that the
' application creates and calls. A call packs its arguments into an object array in the server's
' parameter order, passes it with the operation name to the base protocol's Invoke or InvokeAsync,
' and casts the first element of the returned array to the declared result type. The asynchronous
' path keeps one callback delegate per operation in a field, and that callback turns the base
' class's completion data into an event for the caller. The endpoint comes from application
' settings when the object is built. The Url and UseDefaultCredentials properties share a flag
' that decides whether moving away from a local endpoint turns default credentials off.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace localhost
    
    ''' <summary>
    ''' This class is a client for the operations in the NordazaService/Service1 namespace,
    ''' exchanged as document/literal wrapped SOAP. Each operation has a blocking method and a pair
    ''' of Async overloads that report through a matching Completed event. DebuggerStepThrough makes
    ''' the debugger step over these members.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="NordazaService1Soap", [Namespace]:="http://tempuri.org/NordazaService/Service1")>  _
    Public Class NordazaService1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each OperationCompleted field holds the SendOrPostCallback handed to InvokeAsync for one
        ''' operation. It starts as Nothing and is filled on the first asynchronous call of that
        ''' operation, then reused for every later call. A new operation needs its own field, event,
        ''' callback method and pair of Async overloads in the same shape.
        ''' </summary>
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private XMLDataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private XMLDataSet2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private XMLDataSet41OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEmplOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEmpl2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateEmplOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateDAOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateEmpl3OperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateDstOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RefreshTblOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BazaPostojiOperationCompleted As System.Threading.SendOrPostCallback
        
        Private obaviSQLkomanduOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEmpl3OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFirmeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEmpl4OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor itself switched default credentials on for a local
        ''' endpoint. Any assignment through the shadowed UseDefaultCredentials setter makes it
        ''' True. While it is False, the Url setter may turn default credentials off again when the
        ''' URL leaves the local machine. While it is True, URL changes never touch the credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor runs first, so the base URL and credential settings exist
            ' before the endpoint is assigned below.
            MyBase.New
            ' The endpoint comes from the application's settings entry. The assignment goes
            ' through the shadowed Url setter, which compares the new value with the base URL held
            ' before this line.
            Me.Url = Global.Proizvodnja.My.MySettings.Default.Maloprodaja_localhost_NordazaService1
            ' A URL that IsLocalFileSystemWebService accepts gets the current user's default
            ' credentials. Any other URL leaves the credential setting as the base class made it.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed setter, which also marks the flag True as if the
                ' caller had chosen the value.
                Me.UseDefaultCredentials = true
                ' Resets the flag after the previous line set it. Swapping the two lines would
                ' leave the flag True, and a later move to a remote URL would then keep default
                ' credentials on.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' With a non-local starting URL, the credential setting is treated as chosen, so
                ' the Url setter never changes it afterwards.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' This property uses Shadows, not Overrides, so the setter runs only when the object is
        ''' used through a NordazaService1 reference. Code holding it as SoapHttpClientProtocol
        ''' sets the base Url directly and skips the credential adjustment.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Reads straight from the base class. The shadow adds behavior only on assignment.
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current URL is local, the credentials were
                ' set by the constructor rather than by a caller, and the new URL is not local.
                ' Example: the constructor loads a localhost URL on port 8080, so default
                ' credentials are on and the flag is False. Assigning a URL on another host with
                ' port 80 makes the third test true, so credentials are switched off. Had the
                ' caller set UseDefaultCredentials in between, the flag would be True and the
                ' credentials would stay as set.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the flag stays False. Going through
                    ' the shadowed setter would mark the value as explicitly chosen.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The URL is stored only after the test above, because that test must read the old
                ' base URL and not the new value.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property for the same reason as Url: the setter records that the caller
        ''' chose the value.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Applies the value to the base class first, then records the choice.
                MyBase.UseDefaultCredentials = value
                ' From here on the Url setter leaves credentials alone, even when the endpoint
                ' moves from a local URL to a remote one.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        '''<remarks/>
        Public Event XMLDataSetCompleted As XMLDataSetCompletedEventHandler
        
        '''<remarks/>
        Public Event XMLDataSet2Completed As XMLDataSet2CompletedEventHandler
        
        '''<remarks/>
        Public Event XMLDataSet41Completed As XMLDataSet41CompletedEventHandler
        
        '''<remarks/>
        Public Event GetEmplCompleted As GetEmplCompletedEventHandler
        
        '''<remarks/>
        Public Event GetEmpl2Completed As GetEmpl2CompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateEmplCompleted As UpdateEmplCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateDACompleted As UpdateDACompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateEmpl3Completed As UpdateEmpl3CompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateDstCompleted As UpdateDstCompletedEventHandler
        
        '''<remarks/>
        Public Event RefreshTblCompleted As RefreshTblCompletedEventHandler
        
        '''<remarks/>
        Public Event BazaPostojiCompleted As BazaPostojiCompletedEventHandler
        
        '''<remarks/>
        Public Event obaviSQLkomanduCompleted As obaviSQLkomanduCompletedEventHandler
        
        '''<remarks/>
        Public Event GetEmpl3Completed As GetEmpl3CompletedEventHandler
        
        '''<remarks/>
        Public Event GetFirmeCompleted As GetFirmeCompletedEventHandler
        
        '''<remarks/>
        Public Event GetEmpl4Completed As GetEmpl4CompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/HelloWorld", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld(ByVal Rijec As String) As String
            ' Invoke sends the request synchronously and blocks until the response is read. A SOAP
            ' fault from the server comes back as a thrown exception. The returned array holds the
            ' return value in position 0, and the CType converts it to the declared type.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object() {Rijec})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync(ByVal Rijec As String)
            ' The one-argument overload passes Nothing as the state object. The caller then cannot
            ' pick out this call with CancelAsync or tell it apart in the completed event.
            Me.HelloWorldAsync(Rijec, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync(ByVal Rijec As String, ByVal userState As Object)
            ' The delegate is built once and cached, so repeated calls do not allocate a new
            ' callback each time.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            ' InvokeAsync returns at once. The base class later calls the cached callback with an
            ' InvokeCompletedEventArgs, posted through the synchronization context that was
            ' current when this call started. The userState travels with the call and comes back
            ' in the event.
            Me.InvokeAsync("HelloWorld", New Object() {Rijec}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous HelloWorld call finishes, whether it succeeded, failed or was
        ''' cancelled. It receives the completion data as Object because SendOrPostCallback has that
        ''' signature.
        ''' </summary>
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' HelloWorldCompletedEvent is the backing delegate Visual Basic creates for the event.
            ' It is Nothing when no handler is attached, and then the event arguments are not
            ' built at all.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                ' The cast can only fail if something other than the base class's completion path
                ' calls this method, because InvokeAsync always passes InvokeCompletedEventArgs
                ' here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes on the raw Results array together with the error, the cancelled flag and
                ' the caller's state. A handler should check Error and Cancelled before reading
                ' the result.
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/XMLDataSet", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function XMLDataSet(ByVal Br As Integer, ByVal StrSqlPolj() As String, ByVal ImTab() As String, ByVal IMEBAZE As String, ByVal T_CONNECTION_STRING As String) As System.Data.DataSet
            ' The five values must stay in this order, because the SOAP request builds its
            ' parameter elements from the array position by position. The two String arrays are
            ' sent as arrays, and the integer travels as a plain value.
            Dim results() As Object = Me.Invoke("XMLDataSet", New Object() {Br, StrSqlPolj, ImTab, IMEBAZE, T_CONNECTION_STRING})
            ' The response element is read back as a DataSet, with its schema and rows rebuilt
            ' from the XML.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub XMLDataSetAsync(ByVal Br As Integer, ByVal StrSqlPolj() As String, ByVal ImTab() As String, ByVal IMEBAZE As String, ByVal T_CONNECTION_STRING As String)
            ' Delegates to the six-argument overload with no state object.
            Me.XMLDataSetAsync(Br, StrSqlPolj, ImTab, IMEBAZE, T_CONNECTION_STRING, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub XMLDataSetAsync(ByVal Br As Integer, ByVal StrSqlPolj() As String, ByVal ImTab() As String, ByVal IMEBAZE As String, ByVal T_CONNECTION_STRING As String, ByVal userState As Object)
            If (Me.XMLDataSetOperationCompleted Is Nothing) Then
                Me.XMLDataSetOperationCompleted = AddressOf Me.OnXMLDataSetOperationCompleted
            End If
            ' The argument array is built the same way as in the blocking XMLDataSet, so both
            ' paths send identical requests.
            Me.InvokeAsync("XMLDataSet", New Object() {Br, StrSqlPolj, ImTab, IMEBAZE, T_CONNECTION_STRING}, Me.XMLDataSetOperationCompleted, userState)
        End Sub
        
        Private Sub OnXMLDataSetOperationCompleted(ByVal arg As Object)
            ' Skips building the event arguments when no handler is subscribed to
            ' XMLDataSetCompleted.
            If (Not (Me.XMLDataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent XMLDataSetCompleted(Me, New XMLDataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/XMLDataSet2", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function XMLDataSet2(ByVal Br As Integer, ByVal StrSqlPolj As String, ByVal ImTab As String, ByVal strConnect As String) As System.Data.DataSet
            ' Same shape as XMLDataSet, but with four arguments: single strings replace the
            ' arrays, and there is no separate value between ImTab and the connection string.
            Dim results() As Object = Me.Invoke("XMLDataSet2", New Object() {Br, StrSqlPolj, ImTab, strConnect})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub XMLDataSet2Async(ByVal Br As Integer, ByVal StrSqlPolj As String, ByVal ImTab As String, ByVal strConnect As String)
            ' No state object is passed, so this call cannot be singled out for cancellation.
            Me.XMLDataSet2Async(Br, StrSqlPolj, ImTab, strConnect, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub XMLDataSet2Async(ByVal Br As Integer, ByVal StrSqlPolj As String, ByVal ImTab As String, ByVal strConnect As String, ByVal userState As Object)
            If (Me.XMLDataSet2OperationCompleted Is Nothing) Then
                Me.XMLDataSet2OperationCompleted = AddressOf Me.OnXMLDataSet2OperationCompleted
            End If
            ' The order Br, StrSqlPolj, ImTab, strConnect must match the blocking method and the
            ' server's parameter list.
            Me.InvokeAsync("XMLDataSet2", New Object() {Br, StrSqlPolj, ImTab, strConnect}, Me.XMLDataSet2OperationCompleted, userState)
        End Sub
        
        Private Sub OnXMLDataSet2OperationCompleted(ByVal arg As Object)
            ' Raises XMLDataSet2Completed only when at least one handler is attached.
            If (Not (Me.XMLDataSet2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent XMLDataSet2Completed(Me, New XMLDataSet2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/XMLDataSet41", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function XMLDataSet41() As System.Data.DataSet
            ' New Object(-1) {} creates a zero-length array, because in Visual Basic the bound is
            ' the last index. The operation takes no parameters, so the request body carries only
            ' the wrapper element.
            Dim results() As Object = Me.Invoke("XMLDataSet41", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub XMLDataSet41Async()
            ' Forwards with a Nothing state to the overload that takes one.
            Me.XMLDataSet41Async(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub XMLDataSet41Async(ByVal userState As Object)
            If (Me.XMLDataSet41OperationCompleted Is Nothing) Then
                Me.XMLDataSet41OperationCompleted = AddressOf Me.OnXMLDataSet41OperationCompleted
            End If
            ' Sends the same empty argument list as the blocking method.
            Me.InvokeAsync("XMLDataSet41", New Object(-1) {}, Me.XMLDataSet41OperationCompleted, userState)
        End Sub
        
        Private Sub OnXMLDataSet41OperationCompleted(ByVal arg As Object)
            ' XMLDataSet41CompletedEvent is Nothing until a handler is added.
            If (Not (Me.XMLDataSet41CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent XMLDataSet41Completed(Me, New XMLDataSet41CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/GetEmpl", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEmpl() As System.Data.DataSet
            ' Parameterless like XMLDataSet41: only the operation name differs in the request.
            Dim results() As Object = Me.Invoke("GetEmpl", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetEmplAsync()
            ' Uses Nothing as the state object.
            Me.GetEmplAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetEmplAsync(ByVal userState As Object)
            If (Me.GetEmplOperationCompleted Is Nothing) Then
                Me.GetEmplOperationCompleted = AddressOf Me.OnGetEmplOperationCompleted
            End If
            ' Starts the call and returns. The result arrives through GetEmplCompleted.
            Me.InvokeAsync("GetEmpl", New Object(-1) {}, Me.GetEmplOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEmplOperationCompleted(ByVal arg As Object)
            ' No event arguments are allocated when nobody listens for GetEmplCompleted.
            If (Not (Me.GetEmplCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEmplCompleted(Me, New GetEmplCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/GetEmpl2", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEmpl2() As System.Data.DataSet
            ' Another parameterless operation returning a DataSet. The zero-length array keeps the
            ' Invoke signature uniform.
            Dim results() As Object = Me.Invoke("GetEmpl2", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetEmpl2Async()
            ' Forwards with no state object.
            Me.GetEmpl2Async(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetEmpl2Async(ByVal userState As Object)
            If (Me.GetEmpl2OperationCompleted Is Nothing) Then
                Me.GetEmpl2OperationCompleted = AddressOf Me.OnGetEmpl2OperationCompleted
            End If
            ' The cached callback makes sure every GetEmpl2 call reports through the same handler
            ' method.
            Me.InvokeAsync("GetEmpl2", New Object(-1) {}, Me.GetEmpl2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEmpl2OperationCompleted(ByVal arg As Object)
            ' Guards against raising GetEmpl2Completed with no subscribers.
            If (Not (Me.GetEmpl2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEmpl2Completed(Me, New GetEmpl2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/UpdateEmpl", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateEmpl(ByVal zapChanges As System.Data.DataSet) As System.Data.DataSet
            ' The DataSet argument is serialized into the request as XML, and a DataSet comes back
            ' in position 0 of the results. Any row changes in the caller's DataSet travel only
            ' inside the request, so the caller must use the returned DataSet to see the server's
            ' answer.
            Dim results() As Object = Me.Invoke("UpdateEmpl", New Object() {zapChanges})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateEmplAsync(ByVal zapChanges As System.Data.DataSet)
            ' Passes Nothing as the state object.
            Me.UpdateEmplAsync(zapChanges, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateEmplAsync(ByVal zapChanges As System.Data.DataSet, ByVal userState As Object)
            If (Me.UpdateEmplOperationCompleted Is Nothing) Then
                Me.UpdateEmplOperationCompleted = AddressOf Me.OnUpdateEmplOperationCompleted
            End If
            ' Sends the single DataSet argument. The caller should not change zapChanges until the
            ' request has been written, since it is serialized on the background path.
            Me.InvokeAsync("UpdateEmpl", New Object() {zapChanges}, Me.UpdateEmplOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateEmplOperationCompleted(ByVal arg As Object)
            ' Only builds UpdateEmplCompletedEventArgs when a handler is attached.
            If (Not (Me.UpdateEmplCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateEmplCompleted(Me, New UpdateEmplCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/UpdateDA", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDA(ByVal zapChanges As System.Data.DataSet) As System.Data.DataSet
            ' Same request shape as UpdateEmpl, one DataSet in and one DataSet out, under the
            ' UpdateDA operation name.
            Dim results() As Object = Me.Invoke("UpdateDA", New Object() {zapChanges})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateDAAsync(ByVal zapChanges As System.Data.DataSet)
            ' Forwards with a Nothing state.
            Me.UpdateDAAsync(zapChanges, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateDAAsync(ByVal zapChanges As System.Data.DataSet, ByVal userState As Object)
            If (Me.UpdateDAOperationCompleted Is Nothing) Then
                Me.UpdateDAOperationCompleted = AddressOf Me.OnUpdateDAOperationCompleted
            End If
            ' Uses the UpdateDA name, so the server routes the request to that operation rather
            ' than UpdateEmpl.
            Me.InvokeAsync("UpdateDA", New Object() {zapChanges}, Me.UpdateDAOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateDAOperationCompleted(ByVal arg As Object)
            ' Skips the event when UpdateDACompleted has no handler.
            If (Not (Me.UpdateDACompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateDACompleted(Me, New UpdateDACompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/UpdateEmpl3", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub UpdateEmpl3(ByVal zapChanges As System.Data.DataSet)
            ' The operation returns nothing, so the results array from Invoke is discarded. The
            ' method still blocks until the response arrives, and a server fault still surfaces as
            ' an exception.
            Me.Invoke("UpdateEmpl3", New Object() {zapChanges})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateEmpl3Async(ByVal zapChanges As System.Data.DataSet)
            ' Passes no state object on to the two-argument overload.
            Me.UpdateEmpl3Async(zapChanges, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateEmpl3Async(ByVal zapChanges As System.Data.DataSet, ByVal userState As Object)
            ' Caches the UpdateEmpl3 callback on first use.
            If (Me.UpdateEmpl3OperationCompleted Is Nothing) Then
                Me.UpdateEmpl3OperationCompleted = AddressOf Me.OnUpdateEmpl3OperationCompleted
            End If
            ' Starts the one-way-looking call. Completion, errors and cancellation are still
            ' reported through UpdateEmpl3Completed.
            Me.InvokeAsync("UpdateEmpl3", New Object() {zapChanges}, Me.UpdateEmpl3OperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateEmpl3OperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateEmpl3CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Uses the plain AsyncCompletedEventArgs, because there is no return value to
                ' carry. invokeArgs.Results is dropped, and only Error, Cancelled and UserState
                ' reach the handler.
                RaiseEvent UpdateEmpl3Completed(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/UpdateDst", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub UpdateDst(ByVal StrSqlPolj As String, ByVal IMEBAZE As String, ByVal IMTAB As String, ByVal XTDS As System.Data.DataSet, ByVal T_CONNECTION_STRING As String)
            ' The five values go in the order StrSqlPolj, IMEBAZE, IMTAB, XTDS,
            ' T_CONNECTION_STRING. This differs from XMLDataSet, where the integer and arrays come
            ' first, so argument positions cannot be copied between the two.
            Me.Invoke("UpdateDst", New Object() {StrSqlPolj, IMEBAZE, IMTAB, XTDS, T_CONNECTION_STRING})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateDstAsync(ByVal StrSqlPolj As String, ByVal IMEBAZE As String, ByVal IMTAB As String, ByVal XTDS As System.Data.DataSet, ByVal T_CONNECTION_STRING As String)
            ' No state object is supplied.
            Me.UpdateDstAsync(StrSqlPolj, IMEBAZE, IMTAB, XTDS, T_CONNECTION_STRING, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateDstAsync(ByVal StrSqlPolj As String, ByVal IMEBAZE As String, ByVal IMTAB As String, ByVal XTDS As System.Data.DataSet, ByVal T_CONNECTION_STRING As String, ByVal userState As Object)
            If (Me.UpdateDstOperationCompleted Is Nothing) Then
                Me.UpdateDstOperationCompleted = AddressOf Me.OnUpdateDstOperationCompleted
            End If
            ' Builds the same five-element array as the blocking UpdateDst.
            Me.InvokeAsync("UpdateDst", New Object() {StrSqlPolj, IMEBAZE, IMTAB, XTDS, T_CONNECTION_STRING}, Me.UpdateDstOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateDstOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateDstCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' As with UpdateEmpl3, no result exists, so the generic completion arguments are
                ' enough.
                RaiseEvent UpdateDstCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/RefreshTbl", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub RefreshTbl(ByVal IMEBAZE As String, ByVal TTABLICA As String, ByVal TDATASET As System.Data.DataSet, ByVal StrSQLP As String)
            ' Four arguments in the order IMEBAZE, TTABLICA, TDATASET, StrSQLP. No value is
            ' returned, and the passed DataSet is only serialized into the request, so the
            ' caller's instance is not refreshed by this call.
            Me.Invoke("RefreshTbl", New Object() {IMEBAZE, TTABLICA, TDATASET, StrSQLP})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RefreshTblAsync(ByVal IMEBAZE As String, ByVal TTABLICA As String, ByVal TDATASET As System.Data.DataSet, ByVal StrSQLP As String)
            ' Forwards with Nothing as the state.
            Me.RefreshTblAsync(IMEBAZE, TTABLICA, TDATASET, StrSQLP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RefreshTblAsync(ByVal IMEBAZE As String, ByVal TTABLICA As String, ByVal TDATASET As System.Data.DataSet, ByVal StrSQLP As String, ByVal userState As Object)
            If (Me.RefreshTblOperationCompleted Is Nothing) Then
                Me.RefreshTblOperationCompleted = AddressOf Me.OnRefreshTblOperationCompleted
            End If
            ' The argument order must stay identical to the blocking RefreshTbl.
            Me.InvokeAsync("RefreshTbl", New Object() {IMEBAZE, TTABLICA, TDATASET, StrSQLP}, Me.RefreshTblOperationCompleted, userState)
        End Sub
        
        Private Sub OnRefreshTblOperationCompleted(ByVal arg As Object)
            If (Not (Me.RefreshTblCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Reports only the outcome. There is no result for a handler to read.
                RaiseEvent RefreshTblCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/BazaPostoji", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BazaPostoji(ByVal ImeBaze As String, ByVal T_CONNECTION_STRING As String) As Integer
            ' Sends the name and connection string and reads an Integer from position 0 of the
            ' response. This client does not interpret the value.
            Dim results() As Object = Me.Invoke("BazaPostoji", New Object() {ImeBaze, T_CONNECTION_STRING})
            ' Converts the boxed return value to Integer. A response value that cannot be
            ' converted raises an exception here rather than in the caller.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub BazaPostojiAsync(ByVal ImeBaze As String, ByVal T_CONNECTION_STRING As String)
            ' Calls the three-argument overload with no state object.
            Me.BazaPostojiAsync(ImeBaze, T_CONNECTION_STRING, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub BazaPostojiAsync(ByVal ImeBaze As String, ByVal T_CONNECTION_STRING As String, ByVal userState As Object)
            If (Me.BazaPostojiOperationCompleted Is Nothing) Then
                Me.BazaPostojiOperationCompleted = AddressOf Me.OnBazaPostojiOperationCompleted
            End If
            ' Same two-element argument array as the blocking BazaPostoji.
            Me.InvokeAsync("BazaPostoji", New Object() {ImeBaze, T_CONNECTION_STRING}, Me.BazaPostojiOperationCompleted, userState)
        End Sub
        
        Private Sub OnBazaPostojiOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a handler is attached.
            If (Not (Me.BazaPostojiCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BazaPostojiCompleted(Me, New BazaPostojiCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/obaviSQLkomandu", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obaviSQLkomandu(ByVal TekSqlString As String, ByVal T_CONNECTION_STRING As String) As Integer
            ' Passes the command text and connection string unchanged to the server and returns
            ' the Integer it sends back. No checking or escaping of the text happens on this side.
            Dim results() As Object = Me.Invoke("obaviSQLkomandu", New Object() {TekSqlString, T_CONNECTION_STRING})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obaviSQLkomanduAsync(ByVal TekSqlString As String, ByVal T_CONNECTION_STRING As String)
            ' Forwards without a state object.
            Me.obaviSQLkomanduAsync(TekSqlString, T_CONNECTION_STRING, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub obaviSQLkomanduAsync(ByVal TekSqlString As String, ByVal T_CONNECTION_STRING As String, ByVal userState As Object)
            If (Me.obaviSQLkomanduOperationCompleted Is Nothing) Then
                Me.obaviSQLkomanduOperationCompleted = AddressOf Me.OnobaviSQLkomanduOperationCompleted
            End If
            ' Keeps the text-first, connection-string-second order of the blocking call.
            Me.InvokeAsync("obaviSQLkomandu", New Object() {TekSqlString, T_CONNECTION_STRING}, Me.obaviSQLkomanduOperationCompleted, userState)
        End Sub
        
        Private Sub OnobaviSQLkomanduOperationCompleted(ByVal arg As Object)
            ' Skips the event when obaviSQLkomanduCompleted has no subscribers.
            If (Not (Me.obaviSQLkomanduCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obaviSQLkomanduCompleted(Me, New obaviSQLkomanduCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/GetEmpl3", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEmpl3() As System.Data.DataSet
            ' Parameterless request with a DataSet response, like GetEmpl and GetEmpl2.
            Dim results() As Object = Me.Invoke("GetEmpl3", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetEmpl3Async()
            ' Uses Nothing as the state.
            Me.GetEmpl3Async(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetEmpl3Async(ByVal userState As Object)
            If (Me.GetEmpl3OperationCompleted Is Nothing) Then
                Me.GetEmpl3OperationCompleted = AddressOf Me.OnGetEmpl3OperationCompleted
            End If
            ' Starts GetEmpl3 in the background and returns immediately.
            Me.InvokeAsync("GetEmpl3", New Object(-1) {}, Me.GetEmpl3OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEmpl3OperationCompleted(ByVal arg As Object)
            ' Checks for handlers before building the arguments.
            If (Not (Me.GetEmpl3CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEmpl3Completed(Me, New GetEmpl3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/GetFirme", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFirme() As System.Data.DataSet
            ' Parameterless request that returns a DataSet under the GetFirme operation name.
            Dim results() As Object = Me.Invoke("GetFirme", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFirmeAsync()
            ' Forwards with no state object.
            Me.GetFirmeAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFirmeAsync(ByVal userState As Object)
            If (Me.GetFirmeOperationCompleted Is Nothing) Then
                Me.GetFirmeOperationCompleted = AddressOf Me.OnGetFirmeOperationCompleted
            End If
            ' The lazily cached callback is shared by every GetFirme call on this instance.
            Me.InvokeAsync("GetFirme", New Object(-1) {}, Me.GetFirmeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFirmeOperationCompleted(ByVal arg As Object)
            ' Raises GetFirmeCompleted only if someone listens.
            If (Not (Me.GetFirmeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFirmeCompleted(Me, New GetFirmeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NordazaService/Service1/GetEmpl4", RequestNamespace:="http://tempuri.org/NordazaService/Service1", ResponseNamespace:="http://tempuri.org/NordazaService/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEmpl4() As System.Data.DataSet
            ' Parameterless request with a DataSet response, following the same pattern as the
            ' other Get operations.
            Dim results() As Object = Me.Invoke("GetEmpl4", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetEmpl4Async()
            ' Passes Nothing as the state.
            Me.GetEmpl4Async(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetEmpl4Async(ByVal userState As Object)
            If (Me.GetEmpl4OperationCompleted Is Nothing) Then
                Me.GetEmpl4OperationCompleted = AddressOf Me.OnGetEmpl4OperationCompleted
            End If
            ' Starts the call. Its outcome arrives through GetEmpl4Completed.
            Me.InvokeAsync("GetEmpl4", New Object(-1) {}, Me.GetEmpl4OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEmpl4OperationCompleted(ByVal arg As Object)
            ' No event arguments are built when GetEmpl4Completed has no handler.
            If (Not (Me.GetEmpl4CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEmpl4Completed(Me, New GetEmpl4CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Forwards to the base class, which cancels the pending call that was started with
            ' this same userState object. That call's Completed event then reports Cancelled as
            ' True. Calls started through the overloads without a state carry Nothing and cannot
            ' be targeted individually.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL counts as local for the credential logic in the constructor and
        ''' the Url setter. Only the host and port are checked; the scheme and path are ignored.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing URL is treated as not local, so the constructor and setter leave the
            ' credentials unchanged for it.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Building a Uri from a relative or malformed string throws a UriFormatException. That
            ' exception then escapes from the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Both tests must hold. For example, localhost on port 8080 gives 8080 >= 1024 and a
            ' case-insensitive host match, so the result is True. localhost with no port uses the
            ' scheme default of 80 and gives False. Any other host name, even one that points to
            ' this machine, gives False.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Reached for every non-matching host or for a port below 1024.
            Return false
        End Function
    End Class
    
End Namespace
