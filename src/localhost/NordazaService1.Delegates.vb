' Completion event delegates of the web-service proxy beside this file, in the wsdl generator's form.
Option Strict Off
Option Explicit On

Namespace localhost

    ''' <summary>
    ''' Each delegate has the (sender, e) shape of a .NET event handler, so any Sub with matching
    ''' parameters can be attached to an event declared with it, through AddHandler or a Handles
    ''' clause. The GeneratedCodeAttribute on each declaration only marks it for tools such as code
    ''' analysis and changes nothing at run time.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub HelloWorldCompletedEventHandler(ByVal sender As Object, ByVal e As HelloWorldCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub XMLDataSetCompletedEventHandler(ByVal sender As Object, ByVal e As XMLDataSetCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub XMLDataSet2CompletedEventHandler(ByVal sender As Object, ByVal e As XMLDataSet2CompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub XMLDataSet41CompletedEventHandler(ByVal sender As Object, ByVal e As XMLDataSet41CompletedEventArgs)

    ''' <summary>
    ''' Each of these delegates names an event-args type of its own, so the parameter lists differ
    ''' from one delegate to the next. With Visual Basic's relaxed delegate conversion, a single Sub
    ''' that types its second parameter As Object can still be attached to any of them and tell the
    ''' cases apart by the sender or by the run-time type of e.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub GetEmplCompletedEventHandler(ByVal sender As Object, ByVal e As GetEmplCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub GetEmpl2CompletedEventHandler(ByVal sender As Object, ByVal e As GetEmpl2CompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub UpdateEmplCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateEmplCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub UpdateDACompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDACompletedEventArgs)

    ''' <summary>
    ''' This delegate and the next two take the library's plain AsyncCompletedEventArgs instead of a
    ''' type of their own. A handler for them therefore sees only Error, Cancelled and UserState,
    ''' and gets no result value from the call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub UpdateEmpl3CompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub UpdateDstCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub RefreshTblCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub BazaPostojiCompletedEventHandler(ByVal sender As Object, ByVal e As BazaPostojiCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub obaviSQLkomanduCompletedEventHandler(ByVal sender As Object, ByVal e As obaviSQLkomanduCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub GetEmpl3CompletedEventHandler(ByVal sender As Object, ByVal e As GetEmpl3CompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub GetFirmeCompletedEventHandler(ByVal sender As Object, ByVal e As GetFirmeCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub GetEmpl4CompletedEventHandler(ByVal sender As Object, ByVal e As GetEmpl4CompletedEventArgs)

End Namespace
