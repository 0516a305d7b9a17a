' Wraps a remote SOAP service behind a client class that inherits SoapHttpClientProtocol. Each
' remote operation has three forms: a blocking method that calls Invoke and unpacks the response
' array, and two Async overloads that call InvokeAsync. The async forms pass a callback that is
' created once per instance; that callback turns the base InvokeCompletedEventArgs into the
' operation's own event args and raises its event. The constructor reads the endpoint from
' application settings. Url and UseDefaultCredentials are shadowed so they share a flag: default
' credentials switch on automatically only for a localhost endpoint, and they are withdrawn only
' if the caller never set them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace GcfSharePointService
    
    ''' <summary>
    ''' The binding name ties every SoapDocumentMethod below to one port. XmlInclude of Object()
    ''' lets the XmlSerializer read and write the untyped object arrays that the Call-style
    ''' operations return.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="GCFRemoteAccessSoap", [Namespace]:="http://docvendor.example/GCF"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Object()))>  _
    Public Class GCFRemoteAccess
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each OperationCompleted field stays Nothing until the first async call of its operation.
        ''' The matching Async overload then stores a delegate here, and later calls on the same
        ''' instance reuse it.
        ''' </summary>
        Private CallOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CallWithStringArrayOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CallWithStringOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCredentialsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddTagOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddStartFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpateStatusStartFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddUpdateGcfShareOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether UseDefaultCredentials was chosen by a caller or on the caller's behalf
        ''' (true) or was switched on automatically for a localhost endpoint (false). Only the Url
        ''' setter reads it.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' This assignment goes through the shadowed Url setter. The base URL is still unset at
            ' this point, so the setter's localhost check is false and the value is simply stored.
            Me.Url = My.MySettings.Default.GCFConfiguration_GcfSharePointService_GCFRemoteAccess
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Setting the shadowed property also sets the flag to true. The next line must
                ' come after it to mark this choice as automatic; if the two lines were swapped, a
                ' later move to a remote URL would keep default credentials on.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the flag is set to true, so later Url changes leave the
                ' credential setting entirely to the caller.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than overrides, so this logic runs only when the client is reached
        ''' through a GCFRemoteAccess reference. A base-typed reference goes straight to the base
        ''' property and skips the credential handling.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes through MyBase so the flag stays false. Going through
                    ' Me.UseDefaultCredentials would mark the setting as explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadowed so that every assignment made through this class is remembered as an explicit
        ''' choice, whatever its value.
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
        ''' Each event is raised from its operation's completion callback, and only when at least
        ''' one handler is attached. The four operations with no return value (AddTag,
        ''' AddStartFolder, UpateStatusStartFolder, AddUpdateGcfShare) use plain
        ''' AsyncCompletedEventArgs.
        ''' </summary>
        Public Event CallCompleted As CallCompletedEventHandler
        
        Public Event CallWithStringArrayCompleted As CallWithStringArrayCompletedEventHandler
        
        Public Event CallWithStringCompleted As CallWithStringCompletedEventHandler
        
        Public Event UploadFileCompleted As UploadFileCompletedEventHandler
        
        Public Event GetCredentialsCompleted As GetCredentialsCompletedEventHandler
        
        Public Event AddTagCompleted As AddTagCompletedEventHandler
        
        Public Event AddStartFolderCompleted As AddStartFolderCompletedEventHandler
        
        Public Event UpateStatusStartFolderCompleted As UpateStatusStartFolderCompletedEventHandler
        
        Public Event AddUpdateGcfShareCompleted As AddUpdateGcfShareCompletedEventHandler
        
        ''' <summary>
        ''' The response uses wrapped document/literal style. Invoke returns the return value at
        ''' index 0, followed by the out parameters in declaration order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://docvendor.example/GCF/Call", RequestNamespace:="http://docvendor.example/GCF", ResponseNamespace:="http://docvendor.example/GCF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [Call](ByVal functionName As String, ByVal objectID As String, ByRef size As Integer) As Object()
            ' A SOAP fault or transport error is thrown from Invoke before size is assigned, so
            ' the caller's ByRef variable keeps its earlier value.
            Dim results() As Object = Me.Invoke("Call", New Object() {functionName, objectID})
            ' Index 1 holds the size out parameter. The object array comes back at index 0 and is
            ' cast only after size has been written.
            size = CType(results(1),Integer)
            Return CType(results(0),Object())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState. Calls made this way cannot be told apart by state in the
        ''' completion event, or cancelled one by one through CancelAsync.
        ''' </summary>
        Public Overloads Sub CallAsync(ByVal functionName As String, ByVal objectID As String)
            Me.CallAsync(functionName, objectID, Nothing)
        End Sub
        
        Public Overloads Sub CallAsync(ByVal functionName As String, ByVal objectID As String, ByVal userState As Object)
            ' Creates the callback delegate on first use and caches it in the field for later
            ' calls.
            If (Me.CallOperationCompleted Is Nothing) Then
                Me.CallOperationCompleted = AddressOf Me.OnCallOperationCompleted
            End If
            ' Returns at once. The outcome, including any error, arrives later through
            ' OnCallOperationCompleted; the size out value is delivered there as part of the
            ' results array.
            Me.InvokeAsync("Call", New Object() {functionName, objectID}, Me.CallOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base protocol calls this when the request finishes, passing an
        ''' InvokeCompletedEventArgs as Object.
        ''' </summary>
        Private Sub OnCallOperationCompleted(ByVal arg As Object)
            ' CallCompletedEvent is the backing delegate field that Visual Basic declares for the
            ' CallCompleted event. When it is Nothing, no handler is attached, and the cast and
            ' the args allocation are skipped.
            If (Not (Me.CallCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands over the whole results array together with the error, the cancellation
                ' flag and the caller's state, so a handler can tell a failed or cancelled call
                ' from a successful one.
                RaiseEvent CallCompleted(Me, New CallCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same response layout as Call (object array at index 0, size at index 1), but
        ''' sends four string arrays after the function name and object id.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://docvendor.example/GCF/CallWithStringArray", RequestNamespace:="http://docvendor.example/GCF", ResponseNamespace:="http://docvendor.example/GCF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CallWithStringArray(ByVal functionName As String, ByVal objectID As String, ByVal arg1() As String, ByVal arg2() As String, ByVal arg3() As String, ByVal arg4() As String, ByRef size As Integer) As Object()
            ' The arrays go to the serializer exactly as given; a Nothing array is passed on
            ' unchanged.
            Dim results() As Object = Me.Invoke("CallWithStringArray", New Object() {functionName, objectID, arg1, arg2, arg3, arg4})
            size = CType(results(1),Integer)
            Return CType(results(0),Object())
        End Function
        
        Public Overloads Sub CallWithStringArrayAsync(ByVal functionName As String, ByVal objectID As String, ByVal arg1() As String, ByVal arg2() As String, ByVal arg3() As String, ByVal arg4() As String)
            Me.CallWithStringArrayAsync(functionName, objectID, arg1, arg2, arg3, arg4, Nothing)
        End Sub
        
        Public Overloads Sub CallWithStringArrayAsync(ByVal functionName As String, ByVal objectID As String, ByVal arg1() As String, ByVal arg2() As String, ByVal arg3() As String, ByVal arg4() As String, ByVal userState As Object)
            If (Me.CallWithStringArrayOperationCompleted Is Nothing) Then
                Me.CallWithStringArrayOperationCompleted = AddressOf Me.OnCallWithStringArrayOperationCompleted
            End If
            Me.InvokeAsync("CallWithStringArray", New Object() {functionName, objectID, arg1, arg2, arg3, arg4}, Me.CallWithStringArrayOperationCompleted, userState)
        End Sub
        
        Private Sub OnCallWithStringArrayOperationCompleted(ByVal arg As Object)
            If (Not (Me.CallWithStringArrayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CallWithStringArrayCompleted(Me, New CallWithStringArrayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://docvendor.example/GCF/CallWithString", RequestNamespace:="http://docvendor.example/GCF", ResponseNamespace:="http://docvendor.example/GCF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CallWithString(ByVal functionName As String, ByVal objectID As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal arg4 As String, ByRef size As Integer) As Object()
            Dim results() As Object = Me.Invoke("CallWithString", New Object() {functionName, objectID, arg1, arg2, arg3, arg4})
            size = CType(results(1),Integer)
            Return CType(results(0),Object())
        End Function
        
        Public Overloads Sub CallWithStringAsync(ByVal functionName As String, ByVal objectID As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal arg4 As String)
            Me.CallWithStringAsync(functionName, objectID, arg1, arg2, arg3, arg4, Nothing)
        End Sub
        
        Public Overloads Sub CallWithStringAsync(ByVal functionName As String, ByVal objectID As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal arg4 As String, ByVal userState As Object)
            If (Me.CallWithStringOperationCompleted Is Nothing) Then
                Me.CallWithStringOperationCompleted = AddressOf Me.OnCallWithStringOperationCompleted
            End If
            Me.InvokeAsync("CallWithString", New Object() {functionName, objectID, arg1, arg2, arg3, arg4}, Me.CallWithStringOperationCompleted, userState)
        End Sub
        
        Private Sub OnCallWithStringOperationCompleted(ByVal arg As Object)
            If (Not (Me.CallWithStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CallWithStringCompleted(Me, New CallWithStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The file bytes are written as one base64Binary XML element, so the whole content is held
        ''' in memory and encoded into the request body.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://docvendor.example/GCF/UploadFile", RequestNamespace:="http://docvendor.example/GCF", ResponseNamespace:="http://docvendor.example/GCF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFile(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal f() As Byte, ByVal fileName As String, ByVal ShareName As String, ByRef errMessage As String) As Boolean
            Dim results() As Object = Me.Invoke("UploadFile", New Object() {f, fileName, ShareName})
            ' errMessage is the out parameter at index 1, and the Boolean return value is at index
            ' 0. As with the other calls, an exception from Invoke leaves errMessage untouched.
            errMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UploadFileAsync(ByVal f() As Byte, ByVal fileName As String, ByVal ShareName As String)
            Me.UploadFileAsync(f, fileName, ShareName, Nothing)
        End Sub
        
        Public Overloads Sub UploadFileAsync(ByVal f() As Byte, ByVal fileName As String, ByVal ShareName As String, ByVal userState As Object)
            If (Me.UploadFileOperationCompleted Is Nothing) Then
                Me.UploadFileOperationCompleted = AddressOf Me.OnUploadFileOperationCompleted
            End If
            ' The byte array is referenced only by the argument array given to InvokeAsync.
            ' Changing its contents before the request is serialized could change what is sent.
            Me.InvokeAsync("UploadFile", New Object() {f, fileName, ShareName}, Me.UploadFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadFileCompleted(Me, New UploadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the Call operations, this sends no function name or object id, only four string
        ''' arrays. It returns an object array and a size in the same positions.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://docvendor.example/GCF/GetCredentials", RequestNamespace:="http://docvendor.example/GCF", ResponseNamespace:="http://docvendor.example/GCF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCredentials(ByVal arg1() As String, ByVal arg2() As String, ByVal arg3() As String, ByVal arg4() As String, ByRef size As Integer) As Object()
            Dim results() As Object = Me.Invoke("GetCredentials", New Object() {arg1, arg2, arg3, arg4})
            size = CType(results(1),Integer)
            Return CType(results(0),Object())
        End Function
        
        Public Overloads Sub GetCredentialsAsync(ByVal arg1() As String, ByVal arg2() As String, ByVal arg3() As String, ByVal arg4() As String)
            Me.GetCredentialsAsync(arg1, arg2, arg3, arg4, Nothing)
        End Sub
        
        Public Overloads Sub GetCredentialsAsync(ByVal arg1() As String, ByVal arg2() As String, ByVal arg3() As String, ByVal arg4() As String, ByVal userState As Object)
            If (Me.GetCredentialsOperationCompleted Is Nothing) Then
                Me.GetCredentialsOperationCompleted = AddressOf Me.OnGetCredentialsOperationCompleted
            End If
            Me.InvokeAsync("GetCredentials", New Object() {arg1, arg2, arg3, arg4}, Me.GetCredentialsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCredentialsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCredentialsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCredentialsCompleted(Me, New GetCredentialsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has no return value or out parameters. Invoke's result is ignored, but faults still come
        ''' back as exceptions.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://docvendor.example/GCF/AddTag", RequestNamespace:="http://docvendor.example/GCF", ResponseNamespace:="http://docvendor.example/GCF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub AddTag(ByVal TagName As String, ByVal TagNumber As String, ByVal GlobalID As String, ByVal SourceSharename As String)
            Me.Invoke("AddTag", New Object() {TagName, TagNumber, GlobalID, SourceSharename})
        End Sub
        
        Public Overloads Sub AddTagAsync(ByVal TagName As String, ByVal TagNumber As String, ByVal GlobalID As String, ByVal SourceSharename As String)
            Me.AddTagAsync(TagName, TagNumber, GlobalID, SourceSharename, Nothing)
        End Sub
        
        Public Overloads Sub AddTagAsync(ByVal TagName As String, ByVal TagNumber As String, ByVal GlobalID As String, ByVal SourceSharename As String, ByVal userState As Object)
            If (Me.AddTagOperationCompleted Is Nothing) Then
                Me.AddTagOperationCompleted = AddressOf Me.OnAddTagOperationCompleted
            End If
            Me.InvokeAsync("AddTag", New Object() {TagName, TagNumber, GlobalID, SourceSharename}, Me.AddTagOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddTagOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddTagCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Uses base AsyncCompletedEventArgs because there is no result to carry, only the
                ' error, the cancellation flag and the state.
                RaiseEvent AddTagCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The StartFolder instance is serialized by the XmlSerializer, so its public members and
        ''' their XML attributes decide the element sent for the webproject parameter.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://docvendor.example/GCF/AddStartFolder", RequestNamespace:="http://docvendor.example/GCF", ResponseNamespace:="http://docvendor.example/GCF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub AddStartFolder(ByVal webproject As StartFolder)
            Me.Invoke("AddStartFolder", New Object() {webproject})
        End Sub
        
        Public Overloads Sub AddStartFolderAsync(ByVal webproject As StartFolder)
            Me.AddStartFolderAsync(webproject, Nothing)
        End Sub
        
        Public Overloads Sub AddStartFolderAsync(ByVal webproject As StartFolder, ByVal userState As Object)
            If (Me.AddStartFolderOperationCompleted Is Nothing) Then
                Me.AddStartFolderOperationCompleted = AddressOf Me.OnAddStartFolderOperationCompleted
            End If
            ' The same StartFolder reference is held until serialization, so changes made to it
            ' right after this call may show up in the request.
            Me.InvokeAsync("AddStartFolder", New Object() {webproject}, Me.AddStartFolderOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddStartFolderOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddStartFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddStartFolderCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The status integer is sent as given; this client does not check or restrict its range.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://docvendor.example/GCF/UpateStatusStartFolder", RequestNamespace:="http://docvendor.example/GCF", ResponseNamespace:="http://docvendor.example/GCF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub UpateStatusStartFolder(ByVal prjid As String, ByVal sharename As String, ByVal status As Integer)
            Me.Invoke("UpateStatusStartFolder", New Object() {prjid, sharename, status})
        End Sub
        
        Public Overloads Sub UpateStatusStartFolderAsync(ByVal prjid As String, ByVal sharename As String, ByVal status As Integer)
            Me.UpateStatusStartFolderAsync(prjid, sharename, status, Nothing)
        End Sub
        
        Public Overloads Sub UpateStatusStartFolderAsync(ByVal prjid As String, ByVal sharename As String, ByVal status As Integer, ByVal userState As Object)
            If (Me.UpateStatusStartFolderOperationCompleted Is Nothing) Then
                Me.UpateStatusStartFolderOperationCompleted = AddressOf Me.OnUpateStatusStartFolderOperationCompleted
            End If
            Me.InvokeAsync("UpateStatusStartFolder", New Object() {prjid, sharename, status}, Me.UpateStatusStartFolderOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpateStatusStartFolderOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpateStatusStartFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpateStatusStartFolderCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one GcfShareDto, serialized like StartFolder. Nothing is returned, so a caller
        ''' learns of success only by the absence of an exception.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://docvendor.example/GCF/AddUpdateGcfShare", RequestNamespace:="http://docvendor.example/GCF", ResponseNamespace:="http://docvendor.example/GCF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub AddUpdateGcfShare(ByVal share As GcfShareDto)
            Me.Invoke("AddUpdateGcfShare", New Object() {share})
        End Sub
        
        Public Overloads Sub AddUpdateGcfShareAsync(ByVal share As GcfShareDto)
            Me.AddUpdateGcfShareAsync(share, Nothing)
        End Sub
        
        Public Overloads Sub AddUpdateGcfShareAsync(ByVal share As GcfShareDto, ByVal userState As Object)
            If (Me.AddUpdateGcfShareOperationCompleted Is Nothing) Then
                Me.AddUpdateGcfShareOperationCompleted = AddressOf Me.OnAddUpdateGcfShareOperationCompleted
            End If
            Me.InvokeAsync("AddUpdateGcfShare", New Object() {share}, Me.AddUpdateGcfShareOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddUpdateGcfShareOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddUpdateGcfShareCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddUpdateGcfShareCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base cancellation, which targets the pending call started with the same
        ''' userState. Calls started with the overloads that pass Nothing as state share one key.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats an endpoint as local only when its host is localhost and its port is 1024 or
        ''' higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or empty returns false before a Uri is built, so an unset URL causes no
            ' exception.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes this constructor throw. That happens in the
            ' constructor and in the Url setter, which call this check.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
