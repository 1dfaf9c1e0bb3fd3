Option Strict On
Option Explicit On


Namespace vtWebService
    
    ''' <summary>
    ''' Message contract for the loginStatus reply. With IsWrapped false, no extra wrapper element
    ''' is added, so the SOAP body element must match the name and namespace on the Body member
    ''' below.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class loginStatusResponse
        
        ''' <summary>
        ''' This name and namespace must equal the element the service sends, or the reply will not
        ''' map onto Body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="loginStatusResponse", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As FSAInstaller.vtWebService.loginStatusResponseBody
        
        ''' <summary>
        ''' Leaves Body as Nothing. Body stays Nothing until something assigns it, so code reading
        ''' this object must set or check Body before reading loginStatusResult through it.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Keeps a reference to the body passed in, not a copy, so a later change to that
        ''' loginStatusResponseBody object is also seen through this message.
        ''' </summary>
        Public Sub New(ByVal Body As FSAInstaller.vtWebService.loginStatusResponseBody)
            MyBase.New
            ' Me is needed because the parameter has the same name as the field. A bare Body =
            ' Body would assign the parameter to itself and leave the field Nothing. The same
            ' holds in every constructor that takes arguments in the message and body classes of
            ' this namespace.
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' Outgoing envelope for forgotPassword with one body member. The forgotPassword string
    ''' overload in vtWebServiceSoapClient fills that member with a forgotPasswordRequestBody
    ''' carrying the email and module name, then hands the envelope to the channel.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class forgotPasswordRequest
        
        ''' <summary>
        ''' On the outgoing side the same rule applies: the service receives an element named
        ''' "forgotPassword" in the tempuri.org namespace.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="forgotPassword", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As FSAInstaller.vtWebService.forgotPasswordRequestBody
        
        ''' <summary>
        ''' Used by the forgotPassword string overload, which assigns Body on the next line. Until
        ''' then the envelope has no body object.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' For callers of the Advanced forgotPassword overload who already hold a filled body. The
        ''' reference is stored as passed.
        ''' </summary>
        Public Sub New(ByVal Body As FSAInstaller.vtWebService.forgotPasswordRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' The DataMember attributes below set no Name, so each element in the message takes its field
    ''' name exactly, in this namespace. Renaming emailAdd or moduleName here changes the element
    ''' name that is sent, and the new name must still match what the service expects.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class forgotPasswordRequestBody
        
        ''' <summary>
        ''' Order puts emailAdd before moduleName in the serialized body. With EmitDefaultValue
        ''' false, a Nothing value is left out of the message entirely rather than sent as an empty
        ''' or nil element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0, EmitDefaultValue:=false)>  _
        Public emailAdd As String
        
        ''' <summary>
        ''' Order 1 places this element after emailAdd. For example, forgotPassword("u1", "m1")
        ''' yields a forgotPassword element holding emailAdd u1 followed by moduleName m1.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1, EmitDefaultValue:=false)>  _
        Public moduleName As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Argument order matches Order 0 then 1. The forgotPassword string overload does not call
        ''' this constructor. It uses the empty one and sets both fields itself, so a change here
        ''' does not affect that overload.
        ''' </summary>
        Public Sub New(ByVal emailAdd As String, ByVal moduleName As String)
            MyBase.New
            Me.emailAdd = emailAdd
            Me.moduleName = moduleName
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply envelope for forgotPassword. The Advanced overload returns it straight from the
    ''' channel, and the string overload unwraps it to Body.forgotPasswordResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class forgotPasswordResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="forgotPasswordResponse", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As FSAInstaller.vtWebService.forgotPasswordResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Nothing is checked here, so a reply can be built whose Body is Nothing. The string
        ''' overload would then throw when it reads the result through Body.
        ''' </summary>
        Public Sub New(ByVal Body As FSAInstaller.vtWebService.forgotPasswordResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' Holds the single result field of the forgotPassword reply, which the string overload reads.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class forgotPasswordResponseBody
        
        ''' <summary>
        ''' If the reply omits this element, the field stays Nothing. Callers of forgotPassword must
        ''' therefore handle a Nothing result as well as any text the service returns.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0, EmitDefaultValue:=false)>  _
        Public forgotPasswordResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Sets the result text as given. A Nothing argument gives the same state as the empty
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal forgotPasswordResult As String)
            MyBase.New
            Me.forgotPasswordResult = forgotPasswordResult
        End Sub
    End Class
    
    ''' <summary>
    ''' Envelope for getClientIP. It carries only an empty body because the operation takes no
    ''' inputs, and the getClientIP string overload builds a fresh one on every call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class getClientIPRequest
        
        ''' <summary>
        ''' The getClientIP element name in this namespace is all the request conveys, since its
        ''' body class declares no data members.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getClientIP", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As FSAInstaller.vtWebService.getClientIPRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As FSAInstaller.vtWebService.getClientIPRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' Declares no data members, so it serializes to an element with no children. A field added
    ''' here without a DataMember attribute would not be sent, because a DataContract type
    ''' serializes only marked members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class getClientIPRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply envelope for getClientIP. Its body holds one string, getClientIPResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class getClientIPResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getClientIPResponse", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As FSAInstaller.vtWebService.getClientIPResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As FSAInstaller.vtWebService.getClientIPResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class getClientIPResponseBody
        
        ''' <summary>
        ''' If the reply has no getClientIPResult element, this field is left Nothing and the
        ''' getClientIP string overload returns Nothing instead of throwing. Only a missing body
        ''' throws.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0, EmitDefaultValue:=false)>  _
        Public getClientIPResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal getClientIPResult As String)
            MyBase.New
            Me.getClientIPResult = getClientIPResult
        End Sub
    End Class
    
    ''' <summary>
    ''' Envelope for getClientHostName. Like getClientIP, it sends an empty body and differs only in
    ''' the body element name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class getClientHostNameRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getClientHostName", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As FSAInstaller.vtWebService.getClientHostNameRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As FSAInstaller.vtWebService.getClientHostNameRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    ''' <summary>
    ''' Has no data members, so the request is the bare getClientHostName element, the same shape as
    ''' getClientIPRequestBody.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class getClientHostNameRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply envelope for getClientHostName, unwrapped by the string overload to
    ''' getClientHostNameResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class getClientHostNameResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="getClientHostNameResponse", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As FSAInstaller.vtWebService.getClientHostNameResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As FSAInstaller.vtWebService.getClientHostNameResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class getClientHostNameResponseBody
        
        ''' <summary>
        ''' Left Nothing when the reply omits this element. In that case getClientHostName returns
        ''' Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0, EmitDefaultValue:=false)>  _
        Public getClientHostNameResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal getClientHostNameResult As String)
            MyBase.New
            Me.getClientHostNameResult = getClientHostNameResult
        End Sub
    End Class
    
    ''' <summary>
    ''' Envelope for login. Its body carries three strings in the order emailAdd, pwd, moduleName,
    ''' and the login string overload fills all three before sending.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class loginRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="login", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As FSAInstaller.vtWebService.loginRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As FSAInstaller.vtWebService.loginRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class loginRequestBody
        
        ''' <summary>
        ''' Order 0 makes the email the first child of the login element. A Nothing email is left
        ''' out rather than sent, and the service then receives only the remaining fields.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0, EmitDefaultValue:=false)>  _
        Public emailAdd As String
        
        ''' <summary>
        ''' Placed in the message exactly as the string passed in. Nothing in this class changes or
        ''' checks it, so the service gets what the caller supplied.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1, EmitDefaultValue:=false)>  _
        Public pwd As String
        
        ''' <summary>
        ''' Order 2 puts moduleName last. For example, login("u1", "p1", "m1") produces emailAdd u1,
        ''' pwd p1, moduleName m1, in that sequence.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2, EmitDefaultValue:=false)>  _
        Public moduleName As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Argument order follows Order values 0, 1 and 2. The login string overload sets the
        ''' fields one by one instead of calling this constructor.
        ''' </summary>
        Public Sub New(ByVal emailAdd As String, ByVal pwd As String, ByVal moduleName As String)
            MyBase.New
            Me.emailAdd = emailAdd
            Me.pwd = pwd
            Me.moduleName = moduleName
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply envelope for login. The string overload returns Body.loginResult from it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class loginResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="loginResponse", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As FSAInstaller.vtWebService.loginResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As FSAInstaller.vtWebService.loginResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class loginResponseBody
        
        ''' <summary>
        ''' The login reply is kept as a plain string and nothing parses it here. Any success or
        ''' failure value must be interpreted by the caller.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0, EmitDefaultValue:=false)>  _
        Public loginResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal loginResult As String)
            MyBase.New
            Me.loginResult = loginResult
        End Sub
    End Class
    
    ''' <summary>
    ''' Envelope for newPwd. Its body adds a second password field, nPwd, to the fields that login
    ''' sends.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class newPwdRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="newPwd", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As FSAInstaller.vtWebService.newPwdRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As FSAInstaller.vtWebService.newPwdRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class newPwdRequestBody
        
        ''' <summary>
        ''' Order values 0 to 3 fix the sequence emailAdd, pwd, nPwd, moduleName inside the newPwd
        ''' element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0, EmitDefaultValue:=false)>  _
        Public emailAdd As String
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1, EmitDefaultValue:=false)>  _
        Public pwd As String
        
        ''' <summary>
        ''' Sits between pwd and moduleName. For example, newPwd("u1", "old1", "new1", "m1")
        ''' serializes as emailAdd u1, pwd old1, nPwd new1, moduleName m1. If nPwd is Nothing, that
        ''' element is simply absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2, EmitDefaultValue:=false)>  _
        Public nPwd As String
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3, EmitDefaultValue:=false)>  _
        Public moduleName As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Parameters mirror the Order sequence. The newPwd string overload sets the fields
        ''' directly, so this constructor serves only callers of the Advanced overload.
        ''' </summary>
        Public Sub New(ByVal emailAdd As String, ByVal pwd As String, ByVal nPwd As String, ByVal moduleName As String)
            MyBase.New
            Me.emailAdd = emailAdd
            Me.pwd = pwd
            Me.nPwd = nPwd
            Me.moduleName = moduleName
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply envelope for newPwd. Its body holds newPwdResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class newPwdResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="newPwdResponse", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As FSAInstaller.vtWebService.newPwdResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As FSAInstaller.vtWebService.newPwdResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class newPwdResponseBody
        
        ''' <summary>
        ''' Nothing when the reply omits this element. The newPwd string overload then returns
        ''' Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0, EmitDefaultValue:=false)>  _
        Public newPwdResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal newPwdResult As String)
            MyBase.New
            Me.newPwdResult = newPwdResult
        End Sub
    End Class
    
    ''' <summary>
    ''' Envelope for loginStatus. It carries the email and module name but no password.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class loginStatusRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="loginStatus", Namespace:="http://tempuri.org/", Order:=0)>  _
        Public Body As FSAInstaller.vtWebService.loginStatusRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As FSAInstaller.vtWebService.loginStatusRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class loginStatusRequestBody
        
        ''' <summary>
        ''' Order 0 and 1 put emailAdd before moduleName, the same pair and order as
        ''' forgotPasswordRequestBody.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0, EmitDefaultValue:=false)>  _
        Public emailAdd As String
        
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1, EmitDefaultValue:=false)>  _
        Public moduleName As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Same argument order as the Order values. The loginStatus string overload does not use it
        ''' and assigns the fields itself.
        ''' </summary>
        Public Sub New(ByVal emailAdd As String, ByVal moduleName As String)
            MyBase.New
            Me.emailAdd = emailAdd
            Me.moduleName = moduleName
        End Sub
    End Class
    
    ''' <summary>
    ''' Single-field reply body for loginStatus, read by the string overload.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class loginStatusResponseBody
        
        ''' <summary>
        ''' Left Nothing if the reply lacks this element, so loginStatus can return Nothing without
        ''' any exception.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=0, EmitDefaultValue:=false)>  _
        Public loginStatusResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal loginStatusResult As String)
            MyBase.New
            Me.loginStatusResult = loginStatusResult
        End Sub
    End Class
    
    ''' <summary>
    ''' Client proxy for the vtWebServiceSoap contract. Each operation comes in two forms. The
    ''' Advanced form takes and returns message objects. The convenience form takes plain strings
    ''' and returns only the result string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class vtWebServiceSoapClient
        Inherits System.ServiceModel.ClientBase(Of FSAInstaller.vtWebService.vtWebServiceSoap)
        Implements FSAInstaller.vtWebService.vtWebServiceSoap
        
        ''' <summary>
        ''' Uses the single endpoint configured for this contract in the application config. If
        ''' there is none, or more than one, construction fails.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The name selects one endpoint from the application config for this contract, and both
        ''' binding and address come from that entry. An unknown name makes construction fail.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' remoteAddress replaces the address from the named endpoint configuration but keeps its
        ''' binding.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' An EndpointAddress can carry more than a URI, such as an identity or address headers,
        ''' which the string form cannot express.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Binding and address are given in code, so no endpoint configuration is read. Each
        ''' instance holds one channel, and ClientBase is IDisposable, so the caller owns closing
        ''' it.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Marked Advanced so editors hide it by default. This is the interface method that the
        ''' string getClientIP reaches through its cast.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function getClientIP(ByVal request As FSAInstaller.vtWebService.getClientIPRequest) As FSAInstaller.vtWebService.getClientIPResponse Implements FSAInstaller.vtWebService.vtWebServiceSoap.getClientIP
            ' The channel is opened on first use. Communication errors and service faults surface
            ' here as exceptions, and no wrapper in this class catches them.
            Return MyBase.Channel.getClientIP(request)
        End Function
        
        ''' <summary>
        ''' Sends an empty request body. The result is whatever address the service sees for the
        ''' caller.
        ''' </summary>
        Public Function getClientIP() As String
            ' A new request is built on every call and nothing is cached between calls, so
            ' repeated calls never share an envelope.
            Dim inValue As FSAInstaller.vtWebService.getClientIPRequest = New FSAInstaller.vtWebService.getClientIPRequest()
            ' Body is set even though it carries no data, because the Body member is what names
            ' the getClientIP element in the message.
            inValue.Body = New FSAInstaller.vtWebService.getClientIPRequestBody()
            ' Calling through the interface routes the request to the Advanced overload above, so
            ' both forms share one path to the channel.
            Dim retVal As FSAInstaller.vtWebService.getClientIPResponse = CType(Me,FSAInstaller.vtWebService.vtWebServiceSoap).getClientIP(inValue)
            ' If the reply carries no body, Body is Nothing and this line throws
            ' NullReferenceException.
            Return retVal.Body.getClientIPResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function getClientHostName(ByVal request As FSAInstaller.vtWebService.getClientHostNameRequest) As FSAInstaller.vtWebService.getClientHostNameResponse Implements FSAInstaller.vtWebService.vtWebServiceSoap.getClientHostName
            ' Forwards to the channel unchanged. If a call faults the underlying channel, later
            ' calls on the same client also fail, and a new vtWebServiceSoapClient is then needed.
            Return MyBase.Channel.getClientHostName(request)
        End Function
        
        ''' <summary>
        ''' Follows the same steps as getClientIP with the host-name message types: build an empty
        ''' request, call through the interface, and return the result string.
        ''' </summary>
        Public Function getClientHostName() As String
            Dim inValue As FSAInstaller.vtWebService.getClientHostNameRequest = New FSAInstaller.vtWebService.getClientHostNameRequest()
            inValue.Body = New FSAInstaller.vtWebService.getClientHostNameRequestBody()
            Dim retVal As FSAInstaller.vtWebService.getClientHostNameResponse = CType(Me,FSAInstaller.vtWebService.vtWebServiceSoap).getClientHostName(inValue)
            ' A body that lacks the result yields Nothing here. A reply with no body at all throws
            ' before any value is returned.
            Return retVal.Body.getClientHostNameResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function login(ByVal request As FSAInstaller.vtWebService.loginRequest) As FSAInstaller.vtWebService.loginResponse Implements FSAInstaller.vtWebService.vtWebServiceSoap.login
            ' Passes the caller's envelope on without filling or checking Body. Whatever the
            ' caller put there is what reaches the channel.
            Return MyBase.Channel.login(request)
        End Function
        
        ''' <summary>
        ''' Every argument is a String, so passing them in the wrong order still compiles. The order
        ''' must stay emailAdd, pwd, moduleName to match the body fields.
        ''' </summary>
        Public Function login(ByVal emailAdd As String, ByVal pwd As String, ByVal moduleName As String) As String
            Dim inValue As FSAInstaller.vtWebService.loginRequest = New FSAInstaller.vtWebService.loginRequest()
            inValue.Body = New FSAInstaller.vtWebService.loginRequestBody()
            ' Each argument is assigned to the field of the same name, so the order of these three
            ' assignments has no effect on the message. The order on the wire comes from the Order
            ' values on loginRequestBody.
            inValue.Body.emailAdd = emailAdd
            inValue.Body.pwd = pwd
            inValue.Body.moduleName = moduleName
            ' Blocks until the reply arrives or the binding's timeout elapses. A timeout or fault
            ' is raised as an exception here, before loginResult is read.
            Dim retVal As FSAInstaller.vtWebService.loginResponse = CType(Me,FSAInstaller.vtWebService.vtWebServiceSoap).login(inValue)
            ' A reply body without loginResult returns Nothing here, so callers that compare the
            ' result must handle Nothing as well as the strings the service sends.
            Return retVal.Body.loginResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function newPwd(ByVal request As FSAInstaller.vtWebService.newPwdRequest) As FSAInstaller.vtWebService.newPwdResponse Implements FSAInstaller.vtWebService.vtWebServiceSoap.newPwd
            ' The envelope goes straight to the channel. Callers of this overload must set all
            ' four body fields themselves, because nothing fills them here.
            Return MyBase.Channel.newPwd(request)
        End Function
        
        ''' <summary>
        ''' Four String arguments go in the order emailAdd, pwd, nPwd, moduleName. A swap compiles
        ''' without warning and sends the values in the wrong fields.
        ''' </summary>
        Public Function newPwd(ByVal emailAdd As String, ByVal pwd As String, ByVal nPwd As String, ByVal moduleName As String) As String
            Dim inValue As FSAInstaller.vtWebService.newPwdRequest = New FSAInstaller.vtWebService.newPwdRequest()
            inValue.Body = New FSAInstaller.vtWebService.newPwdRequestBody()
            inValue.Body.emailAdd = emailAdd
            inValue.Body.pwd = pwd
            ' The old password goes into pwd and the new one into nPwd, following the parameter
            ' order. Each value is assigned to the field of the same name.
            inValue.Body.nPwd = nPwd
            inValue.Body.moduleName = moduleName
            Dim retVal As FSAInstaller.vtWebService.newPwdResponse = CType(Me,FSAInstaller.vtWebService.vtWebServiceSoap).newPwd(inValue)
            ' Returns newPwdResult unchanged. Whether the change succeeded is known only from that
            ' text, since this method adds no check of its own.
            Return retVal.Body.newPwdResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function loginStatus(ByVal request As FSAInstaller.vtWebService.loginStatusRequest) As FSAInstaller.vtWebService.loginStatusResponse Implements FSAInstaller.vtWebService.vtWebServiceSoap.loginStatus
            ' Like the other Advanced overloads, this is a single channel call with no retry, so a
            ' failure reaches the caller once.
            Return MyBase.Channel.loginStatus(request)
        End Function
        
        ''' <summary>
        ''' A Nothing emailAdd or moduleName is dropped from the request rather than sent empty,
        ''' because the body fields use EmitDefaultValue false.
        ''' </summary>
        Public Function loginStatus(ByVal emailAdd As String, ByVal moduleName As String) As String
            ' loginStatus sends no password, only the two identifying strings.
            Dim inValue As FSAInstaller.vtWebService.loginStatusRequest = New FSAInstaller.vtWebService.loginStatusRequest()
            inValue.Body = New FSAInstaller.vtWebService.loginStatusRequestBody()
            inValue.Body.emailAdd = emailAdd
            inValue.Body.moduleName = moduleName
            Dim retVal As FSAInstaller.vtWebService.loginStatusResponse = CType(Me,FSAInstaller.vtWebService.vtWebServiceSoap).loginStatus(inValue)
            ' The status comes back as a plain string and is returned unchanged. Any meaning given
            ' to its values is decided by the service.
            Return retVal.Body.loginStatusResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function forgotPassword(ByVal request As FSAInstaller.vtWebService.forgotPasswordRequest) As FSAInstaller.vtWebService.forgotPasswordResponse Implements FSAInstaller.vtWebService.vtWebServiceSoap.forgotPassword
            Return MyBase.Channel.forgotPassword(request)
        End Function
        
        ''' <summary>
        ''' This wrapper sends only the email and module name. Whatever reset the service performs
        ''' happens on its side, and the reply text is returned as is.
        ''' </summary>
        Public Function forgotPassword(ByVal emailAdd As String, ByVal moduleName As String) As String
            ' Built the same way as loginStatus: an empty envelope, a new body, then emailAdd and
            ' moduleName assigned. The two requests differ in their message types and body element
            ' names.
            Dim inValue As FSAInstaller.vtWebService.forgotPasswordRequest = New FSAInstaller.vtWebService.forgotPasswordRequest()
            inValue.Body = New FSAInstaller.vtWebService.forgotPasswordRequestBody()
            inValue.Body.emailAdd = emailAdd
            inValue.Body.moduleName = moduleName
            Dim retVal As FSAInstaller.vtWebService.forgotPasswordResponse = CType(Me,FSAInstaller.vtWebService.vtWebServiceSoap).forgotPassword(inValue)
            ' Returns Nothing if the reply body lacks forgotPasswordResult, and throws if the body
            ' itself is missing.
            Return retVal.Body.forgotPasswordResult
        End Function
    End Class
End Namespace
