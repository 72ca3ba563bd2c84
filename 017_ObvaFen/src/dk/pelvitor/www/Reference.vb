' Declares the callback signatures that report when an asynchronous remote call has finished, with
' one delegate per operation, each taking the sender and an event-arguments object. Option Strict
' Off lets this file use implicit narrowing conversions and late binding.
Option Strict Off
Option Explicit On


Namespace dk.pelvitor.www

    ''' <summary>
    ''' Handlers receive a getServerDate1CompletedEventArgs for the matching call. The three
    ''' getServerDate delegates differ only in that argument type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub getServerDate1CompletedEventHandler(ByVal sender As Object, ByVal e As getServerDate1CompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub getServerDate2CompletedEventHandler(ByVal sender As Object, ByVal e As getServerDate2CompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub getServerDate3CompletedEventHandler(ByVal sender As Object, ByVal e As getServerDate3CompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub getUser1CompletedEventHandler(ByVal sender As Object, ByVal e As getUser1CompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub getUserCompletedEventHandler(ByVal sender As Object, ByVal e As getUserCompletedEventArgs)

    ''' <summary>
    ''' setLog uses the plain AsyncCompletedEventArgs, so its handlers see only the error,
    ''' cancellation and user state, with no typed result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub setLogCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
End Namespace
