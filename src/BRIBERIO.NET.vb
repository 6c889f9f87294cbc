' Builds and sends requests to a SOAP web service: ASPSMSNET collects user settings, recipients
' and TRN strings in its own properties, then copies them into one reused cASPSMSX request object.
' Each public operation calls SetAll to refresh that request, stamps an ASPSMSX_Operation value on
' it, sends it through PutASPSMSXObj and keeps the returned error code and description for the
' caller to read. cRecipients and cTRNs are typed CollectionBase lists that feed the request. They
' are flattened into semicolon-terminated strings at send time. The small settings classes mirror
' the service's nested objects of the same names and are copied field by field.
Imports BRIBERIO.NET.com.briberio.webservice
''' <summary>
''' Typed list of cRecipient objects; CollectionBase's default validation rejects Nothing on Add and
''' on index assignment with ArgumentNullException, and duplicates are kept.
''' </summary>
<Serializable()> Public Class cRecipients : Inherits CollectionBase
    Default Public Property thisItem(ByVal index As Integer) As cRecipient
        Get
            ' Reads through InnerList, so no CollectionBase hooks run on get; an index outside
            ' 0..Count-1 throws ArgumentOutOfRangeException.
            Return CType(Me.InnerList(index), cRecipient)
        End Get
        Set(ByVal Value As cRecipient)
            ' Writes through List so the CollectionBase validation and change hooks run on
            ' replacement.
            Me.List(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the zero-based position the item was stored at, which is always the old Count
    ''' because IList.Add appends.
    ''' </summary>
    Public Function AddObj(ByVal Item As cRecipient) As Integer
        Return Me.List.Add(Item)
    End Function
    ''' <summary>
    ''' A TransactionReferenceNumber of 0, the default, is treated as "none" by
    ''' ASPSMSNET.AddRecipients and is left out of the sent string. The return value is the list
    ''' index from AddObj.
    ''' </summary>
    Public Function Add(ByVal SubscriberNumber As String, Optional ByVal TransactionReferenceNumber As Integer = 0)
        Dim lItem As New cRecipient()
        lItem.SubscriberNumber = SubscriberNumber
        lItem.TransactionReferenceNumber = TransactionReferenceNumber
        Return Me.AddObj(lItem)
    End Function
    ''' <summary>
    ''' cRecipient does not override Equals, so removal matches by reference; CollectionBase throws
    ''' ArgumentException when the object is not in the list.
    ''' </summary>
    Public Sub Remove(ByVal Item As cRecipient)
        Me.List.Remove(Item)
    End Sub
    Sub ClearAll()
        Me.List.Clear()
    End Sub
End Class
''' <summary>
''' One destination. SubscriberNumber is sent exactly as stored, and the number must not contain ";"
''' or "," because those separate entries and fields in the flattened recipients string.
''' </summary>
<Serializable()> Public Class cRecipient
    Private mSubscriberNumber As String
    Public Property SubscriberNumber() As String
        Get
            Return mSubscriberNumber
        End Get
        Set(ByVal Value As String)
            mSubscriberNumber = Value
        End Set
    End Property
    Private mTransactionReferenceNumber As Integer
    Public Property TransactionReferenceNumber() As Integer
        Get
            Return mTransactionReferenceNumber
        End Get
        Set(ByVal Value As Integer)
            mTransactionReferenceNumber = Value
        End Set
    End Property
End Class
''' <summary>
''' Typed list of strings sent in TRNsForNotificationInquiry; each entry is joined with a trailing
''' ";", so entries should not contain that character.
''' </summary>
<Serializable()> Public NotInheritable Class cTRNs : Inherits CollectionBase
    Default Public ReadOnly Property Item(ByVal index As Integer) As String
        Get
            ' Read-only indexer; entries can only change through Add, Remove and ClearAll.
            Return CType(Me.InnerList(index), String)
        End Get
    End Property

    Public Function Add(ByVal Item As String) As Integer
        Return Me.List.Add(Item)
    End Function
    ''' <summary>
    ''' Strings compare by value, so this removes the first equal entry; CollectionBase throws
    ''' ArgumentException if no entry matches.
    ''' </summary>
    Public Sub Remove(ByVal Item As String)
        Me.List.Remove(Item)
    End Sub
    Sub ClearAll()
        Me.List.Clear()
    End Sub
End Class
''' <summary>
''' Local holder whose Name and PhoneNumber are copied into the service's own cVCard by
''' ASPSMSNET.SetUserSettings on every send.
''' </summary>
Public Class cVCard
    Private mName As String
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property
    Private mPhoneNumber As String
    Public Property PhoneNumber() As String
        Get
            Return mPhoneNumber
        End Get
        Set(ByVal Value As String)
            mPhoneNumber = Value
        End Set
    End Property
End Class
''' <summary>
''' Local holder for Format and Separator, copied into the service object of the same name before
''' each call.
''' </summary>
Public Class cNotificationInquirySettings
    Private mFormat As Integer
    Public Property Format() As Integer
        Get
            Return mFormat
        End Get
        Set(ByVal Value As Integer)
            mFormat = Value
        End Set
    End Property
    Private mSeparator As String
    Public Property Separator() As String
        Get
            Return mSeparator
        End Get
        Set(ByVal Value As String)
            mSeparator = Value
        End Set
    End Property
End Class
''' <summary>
''' Local holder for indication flags and message counts, copied field by field into the service's
''' settings object before each call.
''' </summary>
Public Class cMessageWaitingIndicationSettings
    Private mVoiceIndication As Boolean
    Public Property VoiceIndication() As Boolean
        Get
            Return mVoiceIndication
        End Get
        Set(ByVal Value As Boolean)
            mVoiceIndication = Value
        End Set
    End Property
    Private mCountVoiceMessages As Integer
    Public Property CountVoiceMessages() As Integer
        Get
            Return mCountVoiceMessages
        End Get
        Set(ByVal Value As Integer)
            mCountVoiceMessages = Value
        End Set
    End Property
    Private mFaxIndication As Boolean
    Public Property FaxIndication() As Boolean
        Get
            Return mFaxIndication
        End Get
        Set(ByVal Value As Boolean)
            mFaxIndication = Value
        End Set
    End Property
    Private mCountFaxMessages As Integer
    Public Property CountFaxMessages() As Integer
        Get
            Return mCountFaxMessages
        End Get
        Set(ByVal Value As Integer)
            mCountFaxMessages = Value
        End Set
    End Property
    Private mEMailIndication As Boolean
    Public Property EMailIndication() As Boolean
        Get
            Return mEMailIndication
        End Get
        Set(ByVal Value As Boolean)
            mEMailIndication = Value
        End Set
    End Property
    Private mCountEMailMessages As Integer
    Public Property CountEmailMessages() As Integer
        Get
            Return mCountEMailMessages
        End Get
        Set(ByVal Value As Integer)
            mCountEMailMessages = Value
        End Set
    End Property
    Private mOtherIndication As Boolean
    Public Property OtherIndication() As Boolean
        Get
            Return mOtherIndication
        End Get
        Set(ByVal Value As Boolean)
            mOtherIndication = Value
        End Set
    End Property
    Private mCountOtherMessages As Integer
    Public Property CountOtherMessages() As Integer
        Get
            Return mCountOtherMessages
        End Get
        Set(ByVal Value As Integer)
            mCountOtherMessages = Value
        End Set
    End Property
    Private mStoreMessage As Boolean
    Public Property StoreMessage() As Boolean
        Get
            Return mStoreMessage
        End Get
        Set(ByVal Value As Boolean)
            mStoreMessage = Value
        End Set
    End Property
End Class
''' <summary>
''' Local holder for Description and URL, copied into the service's WAP push settings before each
''' call.
''' </summary>
Public Class cWAPPushSettings
    Private mDescription As String
    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property
    Private mURL As String
    Public Property URL() As String
        Get
            Return mURL
        End Get
        Set(ByVal Value As String)
            mURL = Value
        End Set
    End Property
End Class
''' <summary>
''' Each instance owns one service proxy and one request object that every operation reuses. Call
''' order matters only in that properties must be set before an operation; the request is rebuilt
''' from them on each call.
''' </summary>
Public Class ASPSMSNET
    ''' <summary>
    ''' Single proxy shared by all operations of this instance, including CheckCredits.
    ''' </summary>
    Private ASPSMSX As New ASPSMSSOAPWebService()
    ''' <summary>
    ''' Request object is overwritten by SetAll on each call, so values from a previous call never
    ''' leak into the next one, except where a property is left unchanged in this class.
    ''' </summary>
    Private SMSXObj As New cASPSMSX()
    Private mUserKey As String
    Public Property UserKey() As String
        Get
            Return mUserKey
        End Get
        Set(ByVal Value As String)
            mUserKey = Value
        End Set
    End Property
    Private mPassword As String
    Public Property Password() As String
        Get
            Return mPassword
        End Get
        Set(ByVal Value As String)
            mPassword = Value
        End Set
    End Property
    Private mOriginator As String
    Public Property Originator() As String
        Get
            Return mOriginator
        End Get
        Set(ByVal Value As String)
            mOriginator = Value
        End Set
    End Property
    Private mOriginatorUnlockCode As String
    Public Property OriginatorUnlockCode() As String
        Get
            Return mOriginatorUnlockCode
        End Get
        Set(ByVal Value As String)
            mOriginatorUnlockCode = Value
        End Set
    End Property
    Private mDeferredDeliveryTime As String
    Public Property DeferredDeliveryTime() As String
        Get
            Return mDeferredDeliveryTime
        End Get
        Set(ByVal Value As String)
            mDeferredDeliveryTime = Value
        End Set
    End Property
    Private mMessageData As String
    Public Property MessageData() As String
        Get
            Return mMessageData
        End Get
        Set(ByVal Value As String)
            mMessageData = Value
        End Set
    End Property
    Private mFlashingSMS As Boolean
    Public Property FlashingSMS() As Boolean
        Get
            Return mFlashingSMS
        End Get
        Set(ByVal Value As Boolean)
            mFlashingSMS = Value
        End Set
    End Property
    Private mBlinkingSMS As Boolean
    Public Property BlinkingSMS() As Boolean
        Get
            Return mBlinkingSMS
        End Get
        Set(ByVal Value As Boolean)
            mBlinkingSMS = Value
        End Set
    End Property
    Private mReplaceMessage As Integer
    Public Property ReplaceMessage() As Integer
        Get
            Return mReplaceMessage
        End Get
        Set(ByVal Value As Integer)
            mReplaceMessage = Value
        End Set
    End Property
    Private mURLBufferedMessageNotification As String
    Public Property URLBufferedMessageNotification() As String
        Get
            Return mURLBufferedMessageNotification
        End Get
        Set(ByVal Value As String)
            mURLBufferedMessageNotification = Value
        End Set
    End Property
    Private mURLDeliveryNotification As String
    Public Property URLDeliveryNotification() As String
        Get
            Return mURLDeliveryNotification
        End Get
        Set(ByVal Value As String)
            mURLDeliveryNotification = Value
        End Set
    End Property
    Private mURLNonDeliveryNotification As String
    Public Property URLNonDeliveryNotification() As String
        Get
            Return mURLNonDeliveryNotification
        End Get
        Set(ByVal Value As String)
            mURLNonDeliveryNotification = Value
        End Set
    End Property
    Private mTimeOut As Integer
    Public Property TimeOut() As Integer
        Get
            Return mTimeOut
        End Get
        Set(ByVal Value As Integer)
            mTimeOut = Value
        End Set
    End Property
    Private mTimeZone As Integer
    Public Property TimeZone() As Integer
        Get
            Return mTimeZone
        End Get
        Set(ByVal Value As Integer)
            mTimeZone = Value
        End Set
    End Property
    ''' <summary>
    ''' Must not be set to Nothing: AddRecipients enumerates it on every operation and would throw
    ''' NullReferenceException.
    ''' </summary>
    Private mRecipients As New cRecipients()
    Public Property Recipients() As cRecipients
        Get
            Return mRecipients
        End Get
        Set(ByVal Value As cRecipients)
            mRecipients = Value
        End Set
    End Property
    ''' <summary>
    ''' This and the other nested settings properties must not be set to Nothing, because
    ''' SetUserSettings reads their members on every operation.
    ''' </summary>
    Private mNotificationInquirySettings As New cNotificationInquirySettings()
    Public Property NotificationInquirySettings() As cNotificationInquirySettings
        Get
            Return mNotificationInquirySettings
        End Get
        Set(ByVal Value As cNotificationInquirySettings)
            mNotificationInquirySettings = Value
        End Set
    End Property
    Private mMessageWaitingIndicationSettings As New cMessageWaitingIndicationSettings()
    Public Property MessageWaitingIndicationSettings() As cMessageWaitingIndicationSettings
        Get
            Return mMessageWaitingIndicationSettings
        End Get
        Set(ByVal Value As cMessageWaitingIndicationSettings)
            mMessageWaitingIndicationSettings = Value
        End Set
    End Property
    Private mVCard As New cVCard()
    Public Property VCard() As cVCard
        Get
            Return mVCard
        End Get
        Set(ByVal Value As cVCard)
            mVCard = Value
        End Set
    End Property
    Private mMMC As Integer
    Public Property MMC() As Integer
        Get
            Return mMMC
        End Get
        Set(ByVal Value As Integer)
            mMMC = Value
        End Set
    End Property
    Private mMNC As Integer
    Public Property MNC() As Integer
        Get
            Return mMNC
        End Get
        Set(ByVal Value As Integer)
            mMNC = Value
        End Set
    End Property
    Private mXSer As String
    Public Property XSer() As String
        Get
            Return mXSer
        End Get
        Set(ByVal Value As String)
            mXSer = Value
        End Set
    End Property
    ''' <summary>
    ''' Flattened by AddTRNs on every operation, not only for InquireDeliveryNotifications, and must
    ''' not be Nothing.
    ''' </summary>
    Private mTRNsForNotificationInquiry As New cTRNs()
    Public Property TRNsForNotificationInquiry() As cTRNs
        Get
            Return mTRNsForNotificationInquiry
        End Get
        Set(ByVal Value As cTRNs)
            mTRNsForNotificationInquiry = Value
        End Set
    End Property
    Private mLifeTime As Integer
    Public Property LifeTime() As Integer
        Get
            Return mLifeTime
        End Get
        Set(ByVal Value As Integer)
            mLifeTime = Value
        End Set
    End Property

    Private mWAPPushSettings As New cWAPPushSettings()
    Public Property WAPPushSettings() As cWAPPushSettings
        Get
            Return mWAPPushSettings
        End Get
        Set(ByVal Value As cWAPPushSettings)
            mWAPPushSettings = Value
        End Set
    End Property
    ''' <summary>
    ''' Holds the result of the last PutASPSMSXObj call; if a call throws before returning, the
    ''' values from the previous call stay.
    ''' </summary>
    Private rErrorCode As Integer
    Public ReadOnly Property ErrorCode() As Integer
        Get
            Return rErrorCode
        End Get
    End Property
    Private rErrorDescription As String
    Public ReadOnly Property ErrorDescription() As String
        Get
            Return rErrorDescription
        End Get
    End Property

    ''' <summary>
    ''' The service object's nested members are created here because SetUserSettings assigns into
    ''' their fields and would fail on Nothing. The names are fully qualified because the local
    ''' classes of the same names would otherwise be chosen.
    ''' </summary>
    Public Sub New()
        SMSXObj.MessageWaitingIndicationSettings = New com.briberio.webservice.cMessageWaitingIndicationSettings()
        SMSXObj.NotificationInquirySettings = New com.briberio.webservice.cNotificationInquirySettings()
        SMSXObj.VCard = New com.briberio.webservice.cVCard()
        SMSXObj.WAPPushSettings = New com.briberio.webservice.cWAPPushSettings()
    End Sub

    ''' <summary>
    ''' Every Send and check method follows the same steps: refresh the request, set the operation,
    ''' send, then copy ErrorCode and ErrorDescription from the returned cResult.
    ''' </summary>
    Public Sub SendTextSMS()
        SetAll()
        SMSXObj.Operation = ASPSMSX_Operation.OP_TextSMS
        ' Any exception from the proxy, such as a network failure, propagates to the caller and
        ' leaves ErrorCode unchanged.
        Dim Result As cResult = ASPSMSX.PutASPSMSXObj(SMSXObj)
        rErrorCode = Result.ErrorCode
        rErrorDescription = Result.ErrorDescription
    End Sub
    Public Sub SendPictureMessage()
        SetAll()
        SMSXObj.Operation = ASPSMSX_Operation.OP_PictureMessage
        Dim Result As cResult = ASPSMSX.PutASPSMSXObj(SMSXObj)
        rErrorCode = Result.ErrorCode
        rErrorDescription = Result.ErrorDescription
    End Sub
    Public Sub SendLogo()
        SetAll()
        SMSXObj.Operation = ASPSMSX_Operation.OP_Logo
        Dim Result As cResult = ASPSMSX.PutASPSMSXObj(SMSXObj)
        rErrorCode = Result.ErrorCode
        rErrorDescription = Result.ErrorDescription
    End Sub
    Public Sub SendGroupLogo()
        SetAll()
        SMSXObj.Operation = ASPSMSX_Operation.OP_GroupLogo
        Dim Result As cResult = ASPSMSX.PutASPSMSXObj(SMSXObj)
        rErrorCode = Result.ErrorCode
        rErrorDescription = Result.ErrorDescription
    End Sub
    Public Sub SendRingtone()
        SetAll()
        SMSXObj.Operation = ASPSMSX_Operation.OP_Ringtone
        Dim Result As cResult = ASPSMSX.PutASPSMSXObj(SMSXObj)
        rErrorCode = Result.ErrorCode
        rErrorDescription = Result.ErrorDescription
    End Sub
    Public Sub SendVCard()
        SetAll()
        SMSXObj.Operation = ASPSMSX_Operation.OP_VCard
        Dim Result As cResult = ASPSMSX.PutASPSMSXObj(SMSXObj)
        rErrorCode = Result.ErrorCode
        rErrorDescription = Result.ErrorDescription
    End Sub
    Public Sub SendBinaryData()
        SetAll()
        SMSXObj.Operation = ASPSMSX_Operation.OP_BinaryData
        Dim Result As cResult = ASPSMSX.PutASPSMSXObj(SMSXObj)
        rErrorCode = Result.ErrorCode
        rErrorDescription = Result.ErrorDescription
    End Sub
    Public Sub SendMessageWaitingIndication()
        SetAll()
        SMSXObj.Operation = ASPSMSX_Operation.OP_MessageWaitingIndication
        Dim Result As cResult = ASPSMSX.PutASPSMSXObj(SMSXObj)
        rErrorCode = Result.ErrorCode
        rErrorDescription = Result.ErrorDescription
    End Sub
    Public Sub SendRandomLogo()
        SetAll()
        SMSXObj.Operation = ASPSMSX_Operation.OP_RandomLogo
        Dim Result As cResult = ASPSMSX.PutASPSMSXObj(SMSXObj)
        rErrorCode = Result.ErrorCode
        rErrorDescription = Result.ErrorDescription
    End Sub

    ''' <summary>
    ''' Unlike the other operations, returns the result's AdditionalData. The inquiry uses the TRN
    ''' list and NotificationInquirySettings, but all other settings are still sent.
    ''' </summary>
    Public Function InquireDeliveryNotifications() As String
        SetAll()
        SMSXObj.Operation = ASPSMSX_Operation.OP_InquireDeliveryNotifications
        Dim Result As cResult = ASPSMSX.PutASPSMSXObj(SMSXObj)
        rErrorCode = Result.ErrorCode
        rErrorDescription = Result.ErrorDescription
        Return Result.AdditionalData
    End Function
    ''' <summary>
    ''' Sends the full current settings like any send; the outcome is only visible through ErrorCode
    ''' and ErrorDescription.
    ''' </summary>
    Public Sub CheckOriginatorAuthorization()
        SetAll()
        SMSXObj.Operation = ASPSMSX_Operation.OP_CheckOriginatorAuthorization
        Dim Result As cResult = ASPSMSX.PutASPSMSXObj(SMSXObj)
        rErrorCode = Result.ErrorCode
        rErrorDescription = Result.ErrorDescription
    End Sub
    Public Sub SendOriginatorUnlockCode()
        SetAll()
        SMSXObj.Operation = ASPSMSX_Operation.OP_SendOriginatorUnlockCode
        Dim Result As cResult = ASPSMSX.PutASPSMSXObj(SMSXObj)
        rErrorCode = Result.ErrorCode
        rErrorDescription = Result.ErrorDescription
    End Sub
    Public Sub UnlockOriginator()
        SetAll()
        SMSXObj.Operation = ASPSMSX_Operation.OP_UnlockOriginator
        Dim Result As cResult = ASPSMSX.PutASPSMSXObj(SMSXObj)
        rErrorCode = Result.ErrorCode
        rErrorDescription = Result.ErrorDescription
    End Sub

    ''' <summary>
    ''' Bypasses SetAll and the request object, passing only the stored credentials; it does not
    ''' update ErrorCode or ErrorDescription.
    ''' </summary>
    Public Function CheckCredits() As Single
        Return ASPSMSX.CheckCredits(mUserKey, mPassword)
    End Function

    ''' <summary>
    ''' Order is credentials, scalar and nested settings, then the two flattened lists; each step
    ''' overwrites its part of the request, so the request always reflects this object's current
    ''' properties.
    ''' </summary>
    Private Sub SetAll()
        SetCredentials()
        SetUserSettings()
        AddRecipients()
        AddTRNs()
    End Sub
    ''' <summary>
    ''' Copies by value into the service's nested objects created in the constructor, so later
    ''' changes to this object's settings do not affect a request already sent.
    ''' </summary>
    Private Sub SetUserSettings()
        With SMSXObj
            .BlinkingSMS = mBlinkingSMS
            .DeferredDeliveryTime = mDeferredDeliveryTime
            .FlashingSMS = mFlashingSMS
            .LifeTime = mLifeTime
            .MessageData = mMessageData
            .MMC = mMMC
            .MNC = mMNC
            .Originator = mOriginator
            .OriginatorUnlockCode = mOriginatorUnlockCode
            .ReplaceMessage = mReplaceMessage
            .TimeOut = mTimeOut
            .TimeZone = mTimeZone
            .URLBufferedMessageNotification = mURLBufferedMessageNotification
            .URLDeliveryNotification = mURLDeliveryNotification
            .URLNonDeliveryNotification = mURLNonDeliveryNotification
            .XSer = mXSer
            .MessageWaitingIndicationSettings.CountEmailMessages = mMessageWaitingIndicationSettings.CountEmailMessages
            .MessageWaitingIndicationSettings.CountFaxMessages = mMessageWaitingIndicationSettings.CountFaxMessages
            .MessageWaitingIndicationSettings.CountOtherMessages = mMessageWaitingIndicationSettings.CountOtherMessages
            .MessageWaitingIndicationSettings.CountVoiceMessages = mMessageWaitingIndicationSettings.CountVoiceMessages
            .MessageWaitingIndicationSettings.EMailIndication = mMessageWaitingIndicationSettings.EMailIndication
            .MessageWaitingIndicationSettings.FaxIndication = mMessageWaitingIndicationSettings.FaxIndication
            .MessageWaitingIndicationSettings.OtherIndication = mMessageWaitingIndicationSettings.OtherIndication
            .MessageWaitingIndicationSettings.StoreMessage = mMessageWaitingIndicationSettings.StoreMessage
            .MessageWaitingIndicationSettings.VoiceIndication = mMessageWaitingIndicationSettings.VoiceIndication
            .NotificationInquirySettings.Format = mNotificationInquirySettings.Format
            .NotificationInquirySettings.Separator = mNotificationInquirySettings.Separator
            .VCard.Name = mVCard.Name
            .VCard.PhoneNumber = mVCard.PhoneNumber
            .WAPPushSettings.Description = mWAPPushSettings.Description
            .WAPPushSettings.URL = mWAPPushSettings.URL
        End With
    End Sub
    Private Sub SetCredentials()
        SMSXObj.UserKey = mUserKey
        SMSXObj.Password = mPassword
    End Sub
    ''' <summary>
    ''' Flattens recipients into one string. For example, "111" with TRN 0 and "222" with TRN 42
    ''' give "111;222,42;". An empty list leaves the field Nothing.
    ''' </summary>
    Private Sub AddRecipients()
        ' Reset first because the request object is reused; without it recipients from earlier
        ' calls would be appended again.
        SMSXObj.Recipients = Nothing
        For Each item As cRecipient In mRecipients
            If (item.TransactionReferenceNumber = 0) Then
                ' String + on Nothing acts as an empty string, so the first append needs no
                ' special case.
                SMSXObj.Recipients += item.SubscriberNumber & ";"
            Else
                ' The integer is converted with the current culture; a negative TRN appears with a
                ' leading minus sign, as in "222,-5;".
                SMSXObj.Recipients += item.SubscriberNumber & "," & item.TransactionReferenceNumber & ";"
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same pattern as AddRecipients. For example, "A" and "B" become "A;B;", and an empty list
    ''' leaves the field Nothing.
    ''' </summary>
    Private Sub AddTRNs()
        ' Cleared for the same reuse reason as the recipients string; otherwise TRNs would
        ' accumulate across calls.
        SMSXObj.TRNsForNotificationInquiry = Nothing
        For Each item As String In mTRNsForNotificationInquiry
            SMSXObj.TRNsForNotificationInquiry += item & ";"
        Next
    End Sub
End Class
