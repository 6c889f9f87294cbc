' Client proxy for a SOAP web service whose operations send text SMS and WAP push messages, check
' account credits, and fetch or submit a message object. ASPSMSSOAPWebService inherits
' SoapHttpClientProtocol. Each synchronous method packs its arguments into an object array in
' parameter order, calls Invoke, and casts the first element of the returned array. Each Async
' overload calls InvokeAsync with a lazily created callback, and that callback raises a matching
' Completed event carrying a typed event-args object. The endpoint comes from application
' settings, and Url and UseDefaultCredentials share a flag so that default credentials turned on
' for a localhost endpoint are switched off when Url moves elsewhere, unless the caller chose
' them. The other classes and the enum are the XML-serialized shapes that travel in requests and
' responses.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.briberio.webservice
    
    ''' <summary>
    ''' Because the class inherits SoapHttpClientProtocol, every operation below is sent as a SOAP
    ''' request over HTTP to the current Url. The binding attribute supplies the binding name and
    ''' XML namespace that the SoapDocumentMethod attributes on the methods line up with. One
    ''' instance keeps its callback delegates and credential flag across calls, so it can be reused
    ''' for many requests.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="BRIBERIO SOAP Web ServiceSoap", [Namespace]:="http://webservice.briberio.com/")>  _
    Public Class ASPSMSSOAPWebService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Cached completion delegate for the asynchronous GetASPSMSXObj call; it stays Nothing
        ''' until the first GetASPSMSXObjAsync call creates it, and is then reused for every later
        ''' call on this instance.
        ''' </summary>
        Private GetASPSMSXObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for PutASPSMSXObjAsync, created on first use in the same way
        ''' and shared by all later calls.
        ''' </summary>
        Private PutASPSMSXObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for CheckCreditsAsync; Nothing until the first asynchronous
        ''' credit check.
        ''' </summary>
        Private CheckCreditsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for SimpleTextSMSAsync; Nothing until the first asynchronous
        ''' text send.
        ''' </summary>
        Private SimpleTextSMSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for SimpleWAPPushAsync; Nothing until the first asynchronous
        ''' push.
        ''' </summary>
        Private SimpleWAPPushOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once UseDefaultCredentials has been chosen by a caller, or when the constructor
        ''' found a non-local endpoint. While it is False, the Url setter may turn default
        ''' credentials off again when the endpoint moves from localhost to another host.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor runs first so that the inherited Url and credential properties
            ' exist before they are set below.
            MyBase.New
            ' The assignment goes through the shadowed Url setter, not straight to the base
            ' property. That setter only clears credentials when the current base Url is already
            ' local, so here it normally just stores the configured address.
            Me.Url = Global.BRIBERIO.NET.My.MySettings.Default.BRIBERIO_NET_com_briberio_webservice_BRIBERIO_x0020_SOAP_x0020_Web_x0020_Service
            ' Default credentials are switched on only for a localhost endpoint on port 1024 or
            ' above. For example, a configured address on localhost port 4000 takes this branch,
            ' while one on localhost port 80, or on any other host, takes the Else branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Setting the shadowed property also sets the explicit flag to True, so the next
                ' line must come after it to put the flag back to False. That marks the
                ' credentials as chosen automatically and lets a later Url change undo them.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' With a remote endpoint, the flag is set as if the caller had chosen, so later
                ' Url changes never touch UseDefaultCredentials for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that a change of endpoint can also drop default credentials that
        ''' were only turned on because the old endpoint was local.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the old base Url is local, the credentials were
                ' not set by a caller, and the new value is not local. For example, moving from
                ' localhost port 8080 to another host with the flag False turns credentials off.
                ' Moving between two localhost ports, or after the caller has set
                ' UseDefaultCredentials, leaves them unchanged.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the explicit flag stays False; writing
                    ' through Me would mark the credentials as chosen by the caller.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address is stored only after the check, because the check has to read
                ' the old base Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment, even False, records that the caller
        ''' has taken control of credentials.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once set, the Url setter no longer resets credentials for the rest of this
                ' instance's life; nothing in this class clears the flag again.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event GetASPSMSXObjCompleted As GetASPSMSXObjCompletedEventHandler
        
        '''<remarks/>
        Public Event PutASPSMSXObjCompleted As PutASPSMSXObjCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckCreditsCompleted As CheckCreditsCompletedEventHandler
        
        '''<remarks/>
        Public Event SimpleTextSMSCompleted As SimpleTextSMSCompletedEventHandler
        
        '''<remarks/>
        Public Event SimpleWAPPushCompleted As SimpleWAPPushCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservice.briberio.com/GetASPSMSXObj", RequestNamespace:="http://webservice.briberio.com/", ResponseNamespace:="http://webservice.briberio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetASPSMSXObj() As cASPSMSX
            ' New Object(-1) {} is a zero-length array because this operation takes no parameters.
            ' Invoke looks up the SOAP settings from the method named here, so the string must
            ' match this method's name.
            Dim results() As Object = Me.Invoke("GetASPSMSXObj", New Object(-1) {})
            ' The response has one return value at index 0, which the serializer has already
            ' turned into a cASPSMSX. The cast fails if the element has any other type.
            Return CType(results(0),cASPSMSX)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetASPSMSXObjAsync()
            ' Forwards with a Nothing user state. Only one such call can be pending at a time if
            ' CancelAsync or event handlers need to tell calls apart by user state.
            Me.GetASPSMSXObjAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetASPSMSXObjAsync(ByVal userState As Object)
            ' The delegate is created once and cached, so repeated asynchronous calls do not each
            ' allocate a new callback.
            If (Me.GetASPSMSXObjOperationCompleted Is Nothing) Then
                Me.GetASPSMSXObjOperationCompleted = AddressOf Me.OnGetASPSMSXObjOperationCompleted
            End If
            ' Returns at once; the result arrives later through OnGetASPSMSXObjOperationCompleted,
            ' which InvokeAsync calls with an InvokeCompletedEventArgs.
            Me.InvokeAsync("GetASPSMSXObj", New Object(-1) {}, Me.GetASPSMSXObjOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback handed to InvokeAsync. It turns the protocol's untyped completion
        ''' arguments into the typed GetASPSMSXObjCompletedEventArgs so that handlers can read a
        ''' cASPSMSX Result.
        ''' </summary>
        Private Sub OnGetASPSMSXObjOperationCompleted(ByVal arg As Object)
            ' GetASPSMSXObjCompletedEvent is the backing delegate Visual Basic creates for the
            ' event; it is Nothing when no handler is attached, and then the completion is dropped
            ' without building event arguments.
            If (Not (Me.GetASPSMSXObjCompletedEvent) Is Nothing) Then
                ' The arg parameter is typed Object because SendOrPostCallback takes Object;
                ' InvokeAsync passes an InvokeCompletedEventArgs, so the cast is required to reach
                ' Results, Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the typed arguments; on
                ' failure Results may hold nothing usable, and the typed Result property throws
                ' instead of reading it.
                RaiseEvent GetASPSMSXObjCompleted(Me, New GetASPSMSXObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservice.briberio.com/PutASPSMSXObj", RequestNamespace:="http://webservice.briberio.com/", ResponseNamespace:="http://webservice.briberio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PutASPSMSXObj(ByVal BoosterObj As cASPSMSX) As cResult
            ' The single argument is placed in a one-element array whose position matches the
            ' BoosterObj parameter; the serializer writes it as the wrapped request element.
            Dim results() As Object = Me.Invoke("PutASPSMSXObj", New Object() {BoosterObj})
            ' The reply's first value is a cResult, whose ErrorCode, ErrorDescription and
            ' AdditionalData report the outcome of the submission.
            Return CType(results(0),cResult)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PutASPSMSXObjAsync(ByVal BoosterObj As cASPSMSX)
            ' Same as the two-argument overload with a Nothing user state.
            Me.PutASPSMSXObjAsync(BoosterObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PutASPSMSXObjAsync(ByVal BoosterObj As cASPSMSX, ByVal userState As Object)
            ' Lazily creates and caches the completion delegate, so later calls reuse the same
            ' instance.
            If (Me.PutASPSMSXObjOperationCompleted Is Nothing) Then
                Me.PutASPSMSXObjOperationCompleted = AddressOf Me.OnPutASPSMSXObjOperationCompleted
            End If
            ' The argument array must keep the same order as the synchronous PutASPSMSXObj
            ' parameters, because InvokeAsync maps elements to parameters by position.
            Me.InvokeAsync("PutASPSMSXObj", New Object() {BoosterObj}, Me.PutASPSMSXObjOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises PutASPSMSXObjCompleted with a result typed as cResult. When no handler is
        ''' attached, the completion is ignored.
        ''' </summary>
        Private Sub OnPutASPSMSXObjOperationCompleted(ByVal arg As Object)
            ' The compiler-provided backing field of the event; testing it avoids building
            ' arguments when nobody listens.
            If (Not (Me.PutASPSMSXObjCompletedEvent) Is Nothing) Then
                ' The cast is needed because the callback receives Object; it carries the
                ' completed call's results and status.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed or cancelled call still raises the event, and handlers should check
                ' Error and Cancelled before reading Result.
                RaiseEvent PutASPSMSXObjCompleted(Me, New PutASPSMSXObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservice.briberio.com/CheckCredits", RequestNamespace:="http://webservice.briberio.com/", ResponseNamespace:="http://webservice.briberio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckCredits(ByVal UserKey As String, ByVal Password As String) As String
            ' UserKey and Password are sent as the two wrapped request elements in this order, and
            ' the array order must match the parameter list.
            Dim results() As Object = Me.Invoke("CheckCredits", New Object() {UserKey, Password})
            ' The credit balance comes back as a String, not a number, so any arithmetic on it
            ' needs an explicit conversion by the caller.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckCreditsAsync(ByVal UserKey As String, ByVal Password As String)
            ' Forwards with a Nothing user state.
            Me.CheckCreditsAsync(UserKey, Password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckCreditsAsync(ByVal UserKey As String, ByVal Password As String, ByVal userState As Object)
            ' Creates the completion delegate on the first asynchronous credit check and keeps it
            ' for later ones.
            If (Me.CheckCreditsOperationCompleted Is Nothing) Then
                Me.CheckCreditsOperationCompleted = AddressOf Me.OnCheckCreditsOperationCompleted
            End If
            ' The request is queued and this call returns at once;
            ' OnCheckCreditsOperationCompleted delivers the string result.
            Me.InvokeAsync("CheckCredits", New Object() {UserKey, Password}, Me.CheckCreditsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the completion into CheckCreditsCompletedEventArgs so that handlers read the
        ''' balance through a String-typed Result.
        ''' </summary>
        Private Sub OnCheckCreditsOperationCompleted(ByVal arg As Object)
            ' Skips all work when CheckCreditsCompleted has no subscribers.
            If (Not (Me.CheckCreditsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed through unchanged, so reading Result in a handler
                ' after a failure throws.
                RaiseEvent CheckCreditsCompleted(Me, New CheckCreditsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservice.briberio.com/SimpleTextSMS", RequestNamespace:="http://webservice.briberio.com/", ResponseNamespace:="http://webservice.briberio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SimpleTextSMS(ByVal UserKey As String, ByVal Password As String, ByVal Recipient As String, ByVal Originator As String, ByVal MessageText As String) As Boolean
            ' The five values must stay in this exact order (key, password, recipient, originator,
            ' text), because Invoke pairs array positions with the parameters of this method.
            Dim results() As Object = Me.Invoke("SimpleTextSMS", New Object() {UserKey, Password, Recipient, Originator, MessageText})
            ' The service's Boolean reply is returned unchanged; no text or code explains a False
            ' result.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SimpleTextSMSAsync(ByVal UserKey As String, ByVal Password As String, ByVal Recipient As String, ByVal Originator As String, ByVal MessageText As String)
            ' Forwards with a Nothing user state.
            Me.SimpleTextSMSAsync(UserKey, Password, Recipient, Originator, MessageText, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SimpleTextSMSAsync(ByVal UserKey As String, ByVal Password As String, ByVal Recipient As String, ByVal Originator As String, ByVal MessageText As String, ByVal userState As Object)
            ' Creates the cached completion delegate once per instance.
            If (Me.SimpleTextSMSOperationCompleted Is Nothing) Then
                Me.SimpleTextSMSOperationCompleted = AddressOf Me.OnSimpleTextSMSOperationCompleted
            End If
            ' The argument order is the same as in the synchronous SimpleTextSMS, and the Boolean
            ' reply arrives through SimpleTextSMSCompleted.
            Me.InvokeAsync("SimpleTextSMS", New Object() {UserKey, Password, Recipient, Originator, MessageText}, Me.SimpleTextSMSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completed text-send call in SimpleTextSMSCompletedEventArgs with a Boolean
        ''' Result.
        ''' </summary>
        Private Sub OnSimpleTextSMSOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when no handler is attached.
            If (Not (Me.SimpleTextSMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed arguments keep the caller's user state so that a handler can match the
                ' reply to the send that caused it.
                RaiseEvent SimpleTextSMSCompleted(Me, New SimpleTextSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservice.briberio.com/SimpleWAPPush", RequestNamespace:="http://webservice.briberio.com/", ResponseNamespace:="http://webservice.briberio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SimpleWAPPush(ByVal UserKey As String, ByVal Password As String, ByVal Recipient As String, ByVal Originator As String, ByVal Description As String, ByVal URL As String) As Boolean
            ' Six values in parameter order; the URL parameter here is a message field sent to the
            ' service, not the proxy's own Url property.
            Dim results() As Object = Me.Invoke("SimpleWAPPush", New Object() {UserKey, Password, Recipient, Originator, Description, URL})
            ' Visual Basic converts a Nothing element to False in this CType, so an empty return
            ' value reads as False rather than throwing.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SimpleWAPPushAsync(ByVal UserKey As String, ByVal Password As String, ByVal Recipient As String, ByVal Originator As String, ByVal Description As String, ByVal URL As String)
            ' Forwards with a Nothing user state.
            Me.SimpleWAPPushAsync(UserKey, Password, Recipient, Originator, Description, URL, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SimpleWAPPushAsync(ByVal UserKey As String, ByVal Password As String, ByVal Recipient As String, ByVal Originator As String, ByVal Description As String, ByVal URL As String, ByVal userState As Object)
            ' Creates the cached completion delegate on first use.
            If (Me.SimpleWAPPushOperationCompleted Is Nothing) Then
                Me.SimpleWAPPushOperationCompleted = AddressOf Me.OnSimpleWAPPushOperationCompleted
            End If
            ' Array order must match the synchronous SimpleWAPPush parameters; the result is
            ' delivered through SimpleWAPPushCompleted.
            Me.InvokeAsync("SimpleWAPPush", New Object() {UserKey, Password, Recipient, Originator, Description, URL}, Me.SimpleWAPPushOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completed push call in SimpleWAPPushCompletedEventArgs with a Boolean Result.
        ''' </summary>
        Private Sub OnSimpleWAPPushOperationCompleted(ByVal arg As Object)
            ' No event is raised while SimpleWAPPushCompleted has no handlers.
            If (Not (Me.SimpleWAPPushCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results and status are passed through as they are, and reading Result after an
                ' error throws.
                RaiseEvent SimpleWAPPushCompleted(Me, New SimpleWAPPushCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending asynchronous call that was started with this same userState
            ' object. Calls started through the overloads without a user state all share Nothing,
            ' so they cannot be told apart here.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A string that is not an absolute URI makes the Uri constructor throw, and that
            ' exception passes out of the Url setter or the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Uri.Port returns the scheme's default when none is written, so a plain http address
            ' on localhost has port 80 and fails the test.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://webservice.briberio.com/")>  _
    Public Class cASPSMSX
        
        ''' <summary>
        ''' The message object exchanged through GetASPSMSXObj and PutASPSMSXObj. Each field backs a
        ''' public read/write property, and the XML serializer uses those properties to write and
        ''' read the object in the service namespace. Until they are set, Integer fields are 0,
        ''' Boolean fields False and reference fields Nothing.
        ''' </summary>
        Private userKeyField As String
        
        Private passwordField As String
        
        Private originatorField As String
        
        Private originatorUnlockCodeField As String
        
        Private deferredDeliveryTimeField As String
        
        Private messageDataField As String
        
        ''' <summary>
        ''' FlashingSMS and BlinkingSMS are independent Boolean switches that default to False.
        ''' </summary>
        Private flashingSMSField As Boolean
        
        Private blinkingSMSField As Boolean
        
        Private replaceMessageField As String
        
        Private uRLBufferedMessageNotificationField As String
        
        Private uRLDeliveryNotificationField As String
        
        Private uRLNonDeliveryNotificationField As String
        
        ''' <summary>
        ''' TimeOut, LifeTime, MMC, MNC and AffiliateID are plain Integers that default to 0; the
        ''' class applies no range checks, so any value is sent as given.
        ''' </summary>
        Private timeOutField As Integer
        
        Private timeZoneField As String
        
        ''' <summary>
        ''' Recipients is a single String; nothing in this class splits or checks it.
        ''' </summary>
        Private recipientsField As String
        
        ''' <summary>
        ''' These nested settings objects stay Nothing until a caller assigns them, so code that
        ''' reads their members must check for Nothing first.
        ''' </summary>
        Private notificationInquirySettingsField As cNotificationInquirySettings
        
        Private messageWaitingIndicationSettingsField As cMessageWaitingIndicationSettings
        
        Private vCardField As cVCard
        
        Private mMCField As Integer
        
        Private mNCField As Integer
        
        Private xSerField As String
        
        Private tRNsForNotificationInquiryField As String
        
        ''' <summary>
        ''' Enum field whose default is the member with value 0, OP_TextSMS, so an object whose
        ''' Operation was never set is sent with that value.
        ''' </summary>
        Private operationField As ASPSMSX_Operation
        
        Private lifeTimeField As Integer
        
        ''' <summary>
        ''' Holds a cWAPPushSettings with Description and URL, the same two values SimpleWAPPush
        ''' takes as separate parameters.
        ''' </summary>
        Private wAPPushSettingsField As cWAPPushSettings
        
        Private affiliateIDField As Integer
        
        '''<remarks/>
        Public Property UserKey() As String
            Get
                ' Like every property in this class, the getter and setter only read or write the
                ' backing field, with no checks or conversion.
                Return Me.userKeyField
            End Get
            Set
                Me.userKeyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Originator() As String
            Get
                Return Me.originatorField
            End Get
            Set
                Me.originatorField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property OriginatorUnlockCode() As String
            Get
                Return Me.originatorUnlockCodeField
            End Get
            Set
                Me.originatorUnlockCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DeferredDeliveryTime() As String
            Get
                Return Me.deferredDeliveryTimeField
            End Get
            Set
                Me.deferredDeliveryTimeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MessageData() As String
            Get
                Return Me.messageDataField
            End Get
            Set
                Me.messageDataField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FlashingSMS() As Boolean
            Get
                Return Me.flashingSMSField
            End Get
            Set
                Me.flashingSMSField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property BlinkingSMS() As Boolean
            Get
                Return Me.blinkingSMSField
            End Get
            Set
                Me.blinkingSMSField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReplaceMessage() As String
            Get
                Return Me.replaceMessageField
            End Get
            Set
                Me.replaceMessageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property URLBufferedMessageNotification() As String
            Get
                Return Me.uRLBufferedMessageNotificationField
            End Get
            Set
                Me.uRLBufferedMessageNotificationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property URLDeliveryNotification() As String
            Get
                Return Me.uRLDeliveryNotificationField
            End Get
            Set
                Me.uRLDeliveryNotificationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property URLNonDeliveryNotification() As String
            Get
                Return Me.uRLNonDeliveryNotificationField
            End Get
            Set
                Me.uRLNonDeliveryNotificationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property TimeOut() As Integer
            Get
                Return Me.timeOutField
            End Get
            Set
                Me.timeOutField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property TimeZone() As String
            Get
                Return Me.timeZoneField
            End Get
            Set
                Me.timeZoneField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Recipients() As String
            Get
                Return Me.recipientsField
            End Get
            Set
                Me.recipientsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property NotificationInquirySettings() As cNotificationInquirySettings
            Get
                Return Me.notificationInquirySettingsField
            End Get
            Set
                Me.notificationInquirySettingsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MessageWaitingIndicationSettings() As cMessageWaitingIndicationSettings
            Get
                Return Me.messageWaitingIndicationSettingsField
            End Get
            Set
                Me.messageWaitingIndicationSettingsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VCard() As cVCard
            Get
                Return Me.vCardField
            End Get
            Set
                Me.vCardField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MMC() As Integer
            Get
                Return Me.mMCField
            End Get
            Set
                Me.mMCField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MNC() As Integer
            Get
                Return Me.mNCField
            End Get
            Set
                Me.mNCField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property XSer() As String
            Get
                Return Me.xSerField
            End Get
            Set
                Me.xSerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property TRNsForNotificationInquiry() As String
            Get
                Return Me.tRNsForNotificationInquiryField
            End Get
            Set
                Me.tRNsForNotificationInquiryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Operation() As ASPSMSX_Operation
            Get
                Return Me.operationField
            End Get
            Set
                ' The setter accepts any ASPSMSX_Operation value, including numbers outside the
                ' declared members, because enums in the language do not restrict stored values.
                Me.operationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LifeTime() As Integer
            Get
                Return Me.lifeTimeField
            End Get
            Set
                Me.lifeTimeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property WAPPushSettings() As cWAPPushSettings
            Get
                Return Me.wAPPushSettingsField
            End Get
            Set
                Me.wAPPushSettingsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AffiliateID() As Integer
            Get
                Return Me.affiliateIDField
            End Get
            Set
                Me.affiliateIDField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://webservice.briberio.com/")>  _
    Public Class cNotificationInquirySettings
        
        ''' <summary>
        ''' Settings object placed in cASPSMSX.NotificationInquirySettings. Format is an Integer and
        ''' Separator a String, both passed through without checks, and the class gives no meaning
        ''' to particular Format values.
        ''' </summary>
        Private formatField As Integer
        
        Private separatorField As String
        
        '''<remarks/>
        Public Property Format() As Integer
            Get
                ' Returns 0 when Format was never set.
                Return Me.formatField
            End Get
            Set
                Me.formatField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Separator() As String
            Get
                Return Me.separatorField
            End Get
            Set
                Me.separatorField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://webservice.briberio.com/")>  _
    Public Class cResult
        
        ''' <summary>
        ''' Outcome returned by PutASPSMSXObj. ErrorCode defaults to 0 and the two text fields to
        ''' Nothing; what each code means is decided by the service, not by this class.
        ''' </summary>
        Private errorCodeField As Integer
        
        Private errorDescriptionField As String
        
        Private additionalDataField As String
        
        '''<remarks/>
        Public Property ErrorCode() As Integer
            Get
                ' The code as read from the response; no mapping or check happens here.
                Return Me.errorCodeField
            End Get
            Set
                Me.errorCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ErrorDescription() As String
            Get
                Return Me.errorDescriptionField
            End Get
            Set
                Me.errorDescriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AdditionalData() As String
            Get
                Return Me.additionalDataField
            End Get
            Set
                ' AdditionalData keeps whatever extra text the service returned, unparsed.
                Me.additionalDataField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://webservice.briberio.com/")>  _
    Public Class cWAPPushSettings
        
        ''' <summary>
        ''' Holds the description and target address of a push message and is stored in
        ''' cASPSMSX.WAPPushSettings; both fields stay Nothing until set.
        ''' </summary>
        Private descriptionField As String
        
        Private uRLField As String
        
        '''<remarks/>
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property URL() As String
            Get
                ' URL is stored as given; it is not parsed into a Uri here.
                Return Me.uRLField
            End Get
            Set
                Me.uRLField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://webservice.briberio.com/")>  _
    Public Class cVCard
        
        ''' <summary>
        ''' Contact data stored in cASPSMSX.VCard. Name and PhoneNumber are plain strings with no
        ''' format checks, and both stay Nothing until set.
        ''' </summary>
        Private nameField As String
        
        Private phoneNumberField As String
        
        '''<remarks/>
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PhoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                Me.phoneNumberField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://webservice.briberio.com/")>  _
    Public Class cMessageWaitingIndicationSettings
        
        ''' <summary>
        ''' Settings stored in cASPSMSX.MessageWaitingIndicationSettings. They come in pairs of a
        ''' Boolean indication and an Integer count for voice, fax, email and other messages, plus
        ''' StoreMessage. The class does not tie a count to its flag, so a count can be set while
        ''' its indication is False.
        ''' </summary>
        Private voiceIndicationField As Boolean
        
        Private countVoiceMessagesField As Integer
        
        Private faxIndicationField As Boolean
        
        Private countFaxMessagesField As Integer
        
        Private eMailIndicationField As Boolean
        
        Private countEmailMessagesField As Integer
        
        Private otherIndicationField As Boolean
        
        Private countOtherMessagesField As Integer
        
        Private storeMessageField As Boolean
        
        '''<remarks/>
        Public Property VoiceIndication() As Boolean
            Get
                ' Defaults to False; each indication flag is sent independently of the others.
                Return Me.voiceIndicationField
            End Get
            Set
                Me.voiceIndicationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CountVoiceMessages() As Integer
            Get
                ' Defaults to 0; any Integer, including a negative one, is stored unchanged.
                Return Me.countVoiceMessagesField
            End Get
            Set
                Me.countVoiceMessagesField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FaxIndication() As Boolean
            Get
                Return Me.faxIndicationField
            End Get
            Set
                Me.faxIndicationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CountFaxMessages() As Integer
            Get
                Return Me.countFaxMessagesField
            End Get
            Set
                Me.countFaxMessagesField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EMailIndication() As Boolean
            Get
                Return Me.eMailIndicationField
            End Get
            Set
                Me.eMailIndicationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CountEmailMessages() As Integer
            Get
                Return Me.countEmailMessagesField
            End Get
            Set
                Me.countEmailMessagesField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property OtherIndication() As Boolean
            Get
                Return Me.otherIndicationField
            End Get
            Set
                Me.otherIndicationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CountOtherMessages() As Integer
            Get
                Return Me.countOtherMessagesField
            End Get
            Set
                Me.countOtherMessagesField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property StoreMessage() As Boolean
            Get
                ' StoreMessage is separate from the four indication pairs and also defaults to
                ' False.
                Return Me.storeMessageField
            End Get
            Set
                Me.storeMessageField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetASPSMSXObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response values copied from InvokeCompletedEventArgs.Results; index 0 holds the
        ''' operation's return value when the call succeeded.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Declared Friend so that only code in this assembly, such as the proxy's completion
        ''' callback, can create it; the base constructor stores the error, cancellation flag and
        ''' user state.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As cASPSMSX
            Get
                ' RaiseExceptionIfNecessary throws when Error is set or the call was cancelled, so
                ' Result can only be read after a successful call.
                Me.RaiseExceptionIfNecessary
                ' Cast of the stored first value to cASPSMSX, returned without copying.
                Return CType(Me.results(0),cASPSMSX)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PutASPSMSXObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response values for PutASPSMSXObj, kept until Result is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor called by OnPutASPSMSXObjOperationCompleted, which passes the status
        ''' on unchanged.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As cResult
            Get
                ' Throws instead of returning when the call failed or was cancelled, so Error and
                ' Cancelled should be checked first.
                Me.RaiseExceptionIfNecessary
                ' The first response value is returned as a cResult.
                Return CType(Me.results(0),cResult)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckCreditsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response values for CheckCredits; index 0 holds the balance string.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor used by OnCheckCreditsOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Reading Result after a failed or cancelled credit check throws here.
                Me.RaiseExceptionIfNecessary
                ' Returns the balance as the same String the synchronous CheckCredits returns.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SimpleTextSMSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response values for SimpleTextSMS; index 0 holds the Boolean reply.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor used by OnSimpleTextSMSOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws when the send failed or was cancelled, so handlers should check Error and
                ' Cancelled first.
                Me.RaiseExceptionIfNecessary
                ' As in the synchronous method, a Nothing element converts to False here.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SimpleWAPPushCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response values for SimpleWAPPush; index 0 holds the Boolean reply.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor used by OnSimpleWAPPushOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws instead of returning when the push failed or was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Returns the push reply; a Nothing element reads as False, as in SimpleWAPPush.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://webservice.briberio.com/")>  _
    Public Enum ASPSMSX_Operation
        
        '''<remarks/>
        OP_TextSMS
        
        '''<remarks/>
        OP_PictureMessage
        
        '''<remarks/>
        OP_Logo
        
        '''<remarks/>
        OP_GroupLogo
        
        '''<remarks/>
        OP_Ringtone
        
        '''<remarks/>
        OP_VCard
        
        '''<remarks/>
        OP_BinaryData
        
        '''<remarks/>
        OP_MessageWaitingIndication
        
        '''<remarks/>
        OP_RandomLogo
        
        '''<remarks/>
        OP_InquireDeliveryNotifications
        
        '''<remarks/>
        OP_CheckOriginatorAuthorization
        
        '''<remarks/>
        OP_SendOriginatorUnlockCode
        
        '''<remarks/>
        OP_UnlockOriginator
        
        '''<remarks/>
        OP_SendWAPPush
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub GetASPSMSXObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetASPSMSXObjCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub PutASPSMSXObjCompletedEventHandler(ByVal sender As Object, ByVal e As PutASPSMSXObjCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub CheckCreditsCompletedEventHandler(ByVal sender As Object, ByVal e As CheckCreditsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub SimpleTextSMSCompletedEventHandler(ByVal sender As Object, ByVal e As SimpleTextSMSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub SimpleWAPPushCompletedEventHandler(ByVal sender As Object, ByVal e As SimpleWAPPushCompletedEventArgs)
End Namespace
