' Completion event delegates of the web-service proxy beside this file, in the wsdl generator's form.
Option Strict Off
Option Explicit On

Namespace RensaVia

    ''' <summary>
    ''' Raised when an asynchronous HelloWorld call ends; the event arguments carry its result or
    ''' its error.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub HelloWorldCompletedEventHandler(ByVal sender As Object, ByVal e As HelloWorldCompletedEventArgs)

    ''' <summary>
    ''' Raised when an asynchronous XMLDataSet call ends; the arguments carry the returned data.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub XMLDataSetCompletedEventHandler(ByVal sender As Object, ByVal e As XMLDataSetCompletedEventArgs)

    ''' <summary>
    ''' UpdateDst completes with plain AsyncCompletedEventArgs, which carry no result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub UpdateDstCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    ''' <summary>
    ''' Completion of obaviSQLkomandu, with its own result-bearing arguments.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub obaviSQLkomanduCompletedEventHandler(ByVal sender As Object, ByVal e As obaviSQLkomanduCompletedEventArgs)

    ''' <summary>
    ''' Completion of BazaPostoji.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub BazaPostojiCompletedEventHandler(ByVal sender As Object, ByVal e As BazaPostojiCompletedEventArgs)

End Namespace
