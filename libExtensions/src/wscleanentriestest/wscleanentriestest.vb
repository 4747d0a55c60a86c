Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wscleanentriestest
    
    ''' <summary>
    ''' Delegate type for handling the completion of UploadEventResults; a handler receives the
    ''' sender and an UploadEventResultsCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub UploadEventResultsCompletedEventHandler(ByVal sender As Object, ByVal e As UploadEventResultsCompletedEventArgs)
    
    ''' <summary>
    ''' Same shape for CheckConnection: sender plus a CheckConnectionCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub CheckConnectionCompletedEventHandler(ByVal sender As Object, ByVal e As CheckConnectionCompletedEventArgs)
    
    ''' <summary>
    ''' Same shape for PostResults: sender plus a PostResultsCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub PostResultsCompletedEventHandler(ByVal sender As Object, ByVal e As PostResultsCompletedEventArgs)
    
End Namespace
