Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace dk.pelvitor.www
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="PelviTorWSSoapBinding", [Namespace]:="http://www.pelvitor.dk/pelvitor/services/PelviTorWS")>  _
    Public Class ControllerService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Private getUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getUser1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private setLogOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getServerDate1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private getServerDate2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private getServerDate3OperationCompleted As System.Threading.SendOrPostCallback
        
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.ObvaFen_dk_pelvitor_www_ControllerService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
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
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event getUserCompleted As getUserCompletedEventHandler
        
        Public Event getUser1Completed As getUser1CompletedEventHandler
        
        Public Event setLogCompleted As setLogCompletedEventHandler
        
        Public Event getServerDate1Completed As getServerDate1CompletedEventHandler
        
        Public Event getServerDate2Completed As getServerDate2CompletedEventHandler
        
        Public Event getServerDate3Completed As getServerDate3CompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://ws.pelvitor.dk", ResponseNamespace:="http://www.pelvitor.dk/pelvitor/services/PelviTorWS")>  _
        Public Function getUser(ByVal _sessionId As String) As <System.Xml.Serialization.SoapElementAttribute("getUserReturn")> User
            Dim results() As Object = Me.Invoke("getUser", New Object() {_sessionId})
            Return CType(results(0),User)
        End Function
        
        Public Overloads Sub getUserAsync(ByVal _sessionId As String)
            Me.getUserAsync(_sessionId, Nothing)
        End Sub
        
        Public Overloads Sub getUserAsync(ByVal _sessionId As String, ByVal userState As Object)
            If (Me.getUserOperationCompleted Is Nothing) Then
                Me.getUserOperationCompleted = AddressOf Me.OngetUserOperationCompleted
            End If
            Me.InvokeAsync("getUser", New Object() {_sessionId}, Me.getUserOperationCompleted, userState)
        End Sub
        
        Private Sub OngetUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.getUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getUserCompleted(Me, New getUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://ws.pelvitor.dk", ResponseNamespace:="http://www.pelvitor.dk/pelvitor/services/PelviTorWS"),  _
         System.Web.Services.WebMethodAttribute(MessageName:="getUser1")>  _
        Public Function getUser(ByVal _username As String, ByVal _password As String) As <System.Xml.Serialization.SoapElementAttribute("getUserReturn")> User
            Dim results() As Object = Me.Invoke("getUser1", New Object() {_username, _password})
            Return CType(results(0),User)
        End Function
        
        Public Overloads Sub getUser1Async(ByVal _username As String, ByVal _password As String)
            Me.getUser1Async(_username, _password, Nothing)
        End Sub
        
        Public Overloads Sub getUser1Async(ByVal _username As String, ByVal _password As String, ByVal userState As Object)
            If (Me.getUser1OperationCompleted Is Nothing) Then
                Me.getUser1OperationCompleted = AddressOf Me.OngetUser1OperationCompleted
            End If
            Me.InvokeAsync("getUser1", New Object() {_username, _password}, Me.getUser1OperationCompleted, userState)
        End Sub
        
        Private Sub OngetUser1OperationCompleted(ByVal arg As Object)
            If (Not (Me.getUser1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getUser1Completed(Me, New getUser1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://ws.pelvitor.dk", ResponseNamespace:="http://www.pelvitor.dk/pelvitor/services/PelviTorWS")>  _
        Public Sub setLog(ByVal log As Log)
            Me.Invoke("setLog", New Object() {log})
        End Sub
        
        Public Overloads Sub setLogAsync(ByVal log As Log)
            Me.setLogAsync(log, Nothing)
        End Sub
        
        Public Overloads Sub setLogAsync(ByVal log As Log, ByVal userState As Object)
            If (Me.setLogOperationCompleted Is Nothing) Then
                Me.setLogOperationCompleted = AddressOf Me.OnsetLogOperationCompleted
            End If
            Me.InvokeAsync("setLog", New Object() {log}, Me.setLogOperationCompleted, userState)
        End Sub
        
        Private Sub OnsetLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.setLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent setLogCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://ws.pelvitor.dk", ResponseNamespace:="http://www.pelvitor.dk/pelvitor/services/PelviTorWS")>  _
        Public Function getServerDate1() As <System.Xml.Serialization.SoapElementAttribute("getServerDate1Return")> String
            Dim results() As Object = Me.Invoke("getServerDate1", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub getServerDate1Async()
            Me.getServerDate1Async(Nothing)
        End Sub
        
        Public Overloads Sub getServerDate1Async(ByVal userState As Object)
            If (Me.getServerDate1OperationCompleted Is Nothing) Then
                Me.getServerDate1OperationCompleted = AddressOf Me.OngetServerDate1OperationCompleted
            End If
            Me.InvokeAsync("getServerDate1", New Object(-1) {}, Me.getServerDate1OperationCompleted, userState)
        End Sub
        
        Private Sub OngetServerDate1OperationCompleted(ByVal arg As Object)
            If (Not (Me.getServerDate1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getServerDate1Completed(Me, New getServerDate1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://ws.pelvitor.dk", ResponseNamespace:="http://www.pelvitor.dk/pelvitor/services/PelviTorWS")>  _
        Public Function getServerDate2() As <System.Xml.Serialization.SoapElementAttribute("getServerDate2Return")> Date
            Dim results() As Object = Me.Invoke("getServerDate2", New Object(-1) {})
            Return CType(results(0),Date)
        End Function
        
        Public Overloads Sub getServerDate2Async()
            Me.getServerDate2Async(Nothing)
        End Sub
        
        Public Overloads Sub getServerDate2Async(ByVal userState As Object)
            If (Me.getServerDate2OperationCompleted Is Nothing) Then
                Me.getServerDate2OperationCompleted = AddressOf Me.OngetServerDate2OperationCompleted
            End If
            Me.InvokeAsync("getServerDate2", New Object(-1) {}, Me.getServerDate2OperationCompleted, userState)
        End Sub
        
        Private Sub OngetServerDate2OperationCompleted(ByVal arg As Object)
            If (Not (Me.getServerDate2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getServerDate2Completed(Me, New getServerDate2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://ws.pelvitor.dk", ResponseNamespace:="http://www.pelvitor.dk/pelvitor/services/PelviTorWS")>  _
        Public Function getServerDate3() As <System.Xml.Serialization.SoapElementAttribute("getServerDate3Return")> Date
            Dim results() As Object = Me.Invoke("getServerDate3", New Object(-1) {})
            Return CType(results(0),Date)
        End Function
        
        Public Overloads Sub getServerDate3Async()
            Me.getServerDate3Async(Nothing)
        End Sub
        
        Public Overloads Sub getServerDate3Async(ByVal userState As Object)
            If (Me.getServerDate3OperationCompleted Is Nothing) Then
                Me.getServerDate3OperationCompleted = AddressOf Me.OngetServerDate3OperationCompleted
            End If
            Me.InvokeAsync("getServerDate3", New Object(-1) {}, Me.getServerDate3OperationCompleted, userState)
        End Sub
        
        Private Sub OngetServerDate3OperationCompleted(ByVal arg As Object)
            If (Not (Me.getServerDate3CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getServerDate3Completed(Me, New getServerDate3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.1433"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="urn:pelvitor")>  _
    Public Class User
        
        Private administratorField As Boolean
        
        Private hasHeatingBookServiceField As Boolean
        
        Private hasPipeBookServiceField As Boolean
        
        Private hasSanitationBookServiceField As Boolean
        
        Private idField As Integer
        
        Private passwordField As String
        
        Private sessionIdField As String
        
        Private userNameField As String
        
        Public Property administrator() As Boolean
            Get
                Return Me.administratorField
            End Get
            Set
                Me.administratorField = value
            End Set
        End Property
        
        Public Property hasHeatingBookService() As Boolean
            Get
                Return Me.hasHeatingBookServiceField
            End Get
            Set
                Me.hasHeatingBookServiceField = value
            End Set
        End Property
        
        Public Property hasPipeBookService() As Boolean
            Get
                Return Me.hasPipeBookServiceField
            End Get
            Set
                Me.hasPipeBookServiceField = value
            End Set
        End Property
        
        Public Property hasSanitationBookService() As Boolean
            Get
                Return Me.hasSanitationBookServiceField
            End Get
            Set
                Me.hasSanitationBookServiceField = value
            End Set
        End Property
        
        Public Property id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property sessionId() As String
            Get
                Return Me.sessionIdField
            End Get
            Set
                Me.sessionIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property userName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.1433"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="urn:pelvitor")>  _
    Public Class Log
        
        Private actionField As String
        
        Private descriptionField As String
        
        Private entityIdField As Integer
        
        Private entityTypeField As String
        
        Private ipAddressField As String
        
        Private typeField As Integer
        
        Private userIdField As Integer
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property action() As String
            Get
                Return Me.actionField
            End Get
            Set
                Me.actionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        Public Property entityId() As Integer
            Get
                Return Me.entityIdField
            End Get
            Set
                Me.entityIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property entityType() As String
            Get
                Return Me.entityTypeField
            End Get
            Set
                Me.entityTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
        Public Property ipAddress() As String
            Get
                Return Me.ipAddressField
            End Get
            Set
                Me.ipAddressField = value
            End Set
        End Property
        
        Public Property type() As Integer
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        Public Property userId() As Integer
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As User
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),User)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getUser1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As User
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),User)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getServerDate1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getServerDate2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Date
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Date)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getServerDate3CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Date
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Date)
            End Get
        End Property
    End Class
End Namespace
