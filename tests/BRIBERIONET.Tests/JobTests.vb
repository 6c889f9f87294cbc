''' <summary>
''' The library's jobs run as a caller runs them, against the gateway stand-in started here on the
''' port of the service address that App.config sets.
''' </summary>
Public Class JobTests
    ''' <summary>
    ''' Started once for the whole class and never stopped. Each test uses its own account, so
    ''' credit counts don't leak between tests; the exception is "direct", which three tests share
    ''' without checking credits.
    ''' </summary>
    Private Shared ReadOnly Gateway As GatewayStub = StartGateway()

    Private Shared Function StartGateway() As GatewayStub
        ' Each login is KEY:PASSWORD:CREDITS. "sends" has 100 credits because the theory below
        ' runs eight cases that each charge one. "poor" has 1 so that a two-recipient send is
        ' refused.
        Dim Stub As New GatewayStub(New Uri(New ASPSMSSOAPWebService().Url).Port, "text:pw:10", "sends:pw:100",
            "report:pw:10", "origin:pw:10", "direct:pw:10", "async:pw:10", "wrong:pw:10", "poor:pw:1")
        Stub.Start()
        Return Stub
    End Function

    ''' <summary>
    ''' Password "pw" matches every account above. The originator "Shop" is not a number, so the
    ''' stub lets it send without unlocking.
    ''' </summary>
    Private Shared Function Client(ByVal UserKey As String) As ASPSMSNET
        Dim SMS As New ASPSMSNET()
        SMS.UserKey = UserKey
        SMS.Password = "pw"
        SMS.Originator = "Shop"
        SMS.MessageData = "0A0B"
        Return SMS
    End Function

    ''' <summary>Runs the call and returns the outbox lines that the gateway wrote meanwhile.</summary>
    Private Shared Function Sent(ByVal Call_ As Action) As String()
        ' The stub adds outbox lines inside its lock before it writes its reply, so a synchronous
        ' call has produced all its lines by the time it returns. Everything past Before belongs
        ' to this call as long as no other test sends meanwhile.
        Dim Before As Integer = Gateway.Outbox.Count
        Call_()
        Return Gateway.Outbox.Skip(Before).ToArray()
    End Function

    <Fact>
    Public Sub SendTextSMS_ReachesEachRecipient_AndCheckCreditsShowsTheCharge()
        Dim SMS As ASPSMSNET = Client("text")
        SMS.Recipients.Add("111")
        SMS.Recipients.Add("222")
        ' Two recipients cost two credits in the stub's Send, so the account's 10 credits become
        ' the 8 that CheckCredits reports below.
        Assert.Equal({"OP_TextSMS from Shop to 111: 0A0B", "OP_TextSMS from Shop to 222: 0A0B"}, Sent(AddressOf SMS.SendTextSMS))
        Assert.Equal(GatewayStub.Success, SMS.ErrorCode)
        Assert.Equal(8.0F, SMS.CheckCredits())
    End Sub

    ''' <summary>
    ''' Some rows have no case of their own in the stub's Put: picture message, group logo, ringtone
    ''' and random logo. Those carry MessageData unchanged, while the others build their payload
    ''' from the fields set below.
    ''' </summary>
    <Theory>
    <InlineData("SendPictureMessage", "OP_PictureMessage from Shop to 333: 0A0B")>
    <InlineData("SendLogo", "OP_Logo from Shop to 333: MMC 228 MNC 1 0A0B")>
    <InlineData("SendGroupLogo", "OP_GroupLogo from Shop to 333: 0A0B")>
    <InlineData("SendRingtone", "OP_Ringtone from Shop to 333: 0A0B")>
    <InlineData("SendVCard", "OP_VCard from Shop to 333: Ann Lee +41791112233")>
    <InlineData("SendBinaryData", "OP_BinaryData from Shop to 333: XSer 0605040B84 0A0B")>
    <InlineData("SendMessageWaitingIndication", "OP_MessageWaitingIndication from Shop to 333: voice 2 fax 3 email 5 other 1")>
    <InlineData("SendRandomLogo", "OP_RandomLogo from Shop to 333: 0A0B")>
    Public Sub EachSend_DeliversWhatItsOperationCarries(ByVal Operation As String, ByVal Expected As String)
        Dim SMS As ASPSMSNET = Client("sends")
        SMS.Recipients.Add("333")
        ' Every field is set for every row, so one setup serves all operations. Each row reads
        ' only the fields its payload uses; OP_Logo, for example, gives "MMC 228 MNC 1 0A0B".
        SMS.MMC = 228
        SMS.MNC = 1
        SMS.XSer = "0605040B84"
        SMS.VCard.Name = "Ann Lee"
        SMS.VCard.PhoneNumber = "+41791112233"
        SMS.MessageWaitingIndicationSettings.CountVoiceMessages = 2
        SMS.MessageWaitingIndicationSettings.CountFaxMessages = 3
        SMS.MessageWaitingIndicationSettings.CountEmailMessages = 5
        SMS.MessageWaitingIndicationSettings.CountOtherMessages = 1
        ' CallByName invokes, at run time, the send method that the row names.
        Assert.Equal({Expected}, Sent(Sub() CallByName(SMS, Operation, CallType.Method)))
        Assert.Equal(GatewayStub.Success, SMS.ErrorCode)
    End Sub

    <Fact>
    Public Sub InquireDeliveryNotifications_ReportsTheRecordsOfTheListedTRNs()
        Dim SMS As ASPSMSNET = Client("report")
        SMS.Recipients.Add("111")
        ' The stub keeps a delivery record only for a recipient with a TRN, so "111" leaves none.
        ' "+222" matches its number pattern and is recorded as delivered; "abc" does not and is
        ' recorded as not delivered.
        SMS.Recipients.Add("+222", 42)
        SMS.Recipients.Add("abc", 43)
        Assert.Equal({"OP_TextSMS from Shop to 111: 0A0B", "OP_TextSMS from Shop to +222: 0A0B", "OP_TextSMS from Shop to abc: 0A0B"},
            Sent(AddressOf SMS.SendTextSMS))
        SMS.Recipients.ClearAll()
        ' TRN "0" has no record and adds no line. The answer holds the lines for 42 and 43, joined
        ' by a line feed in the order the TRNs are listed.
        SMS.TRNsForNotificationInquiry.Add("0")
        SMS.TRNsForNotificationInquiry.Add("42")
        SMS.TRNsForNotificationInquiry.Add("43")
        ' Without a separator, the stub joins a record's fields with ";".
        SMS.NotificationInquirySettings.Separator = "|"
        Assert.Equal("42|+222|delivered" & vbLf & "43|abc|not delivered", SMS.InquireDeliveryNotifications())
        Assert.Equal(GatewayStub.Success, SMS.ErrorCode)
    End Sub

    <Fact>
    Public Sub OriginatorNumber_SendsOnlyAfterUnlockingWithTheCodeSentToIt()
        Dim SMS As ASPSMSNET = Client("origin")
        ' A numeric originator may send only after it is unlocked for this account, so both the
        ' check and the send below report OriginatorLocked.
        SMS.Originator = "+41790000001"
        SMS.Recipients.Add("111")
        SMS.CheckOriginatorAuthorization()
        Assert.Equal(GatewayStub.OriginatorLocked, SMS.ErrorCode)
        ' The stub refuses before it charges anything, which the final credit count confirms.
        Assert.Empty(Sent(AddressOf SMS.SendTextSMS))
        Assert.Equal(GatewayStub.OriginatorLocked, SMS.ErrorCode)

        ' The stub sends the six-digit unlock code to the originator number itself. The test reads
        ' it back as the last word of that outbox line, while "000" can never match.
        Dim CodeLine As String = Assert.Single(Sent(AddressOf SMS.SendOriginatorUnlockCode))
        Assert.StartsWith("OP_SendOriginatorUnlockCode from +41790000001 to +41790000001: ", CodeLine)
        SMS.OriginatorUnlockCode = "000"
        SMS.UnlockOriginator()
        Assert.Equal(GatewayStub.WrongUnlockCode, SMS.ErrorCode)
        SMS.OriginatorUnlockCode = CodeLine.Substring(CodeLine.LastIndexOf(" ") + 1)
        SMS.UnlockOriginator()
        Assert.Equal(GatewayStub.Success, SMS.ErrorCode)

        SMS.CheckOriginatorAuthorization()
        Assert.Equal(GatewayStub.Success, SMS.ErrorCode)
        Assert.Single(Sent(AddressOf SMS.SendTextSMS))
        ' The account's 10 credits less the one recipient of the single accepted send.
        Assert.Equal(9.0F, SMS.CheckCredits())
    End Sub

    <Fact>
    Public Sub GetASPSMSXObj_GivesAnEmptyJob_ThatPutASPSMSXObjSends()
        Dim Service As New ASPSMSSOAPWebService()
        ' The stub's reply has empty settings elements but no Recipients. So Recipients stays
        ' Nothing, while WAPPushSettings exists to be filled below.
        Dim Job As cASPSMSX = Service.GetASPSMSXObj()
        Assert.Null(Job.Recipients)
        Job.UserKey = "direct"
        Job.Password = "pw"
        Job.Originator = "Shop"
        ' The trailing ";" yields no second recipient, because the stub drops empty entries.
        Job.Recipients = "444;"
        Job.Operation = ASPSMSX_Operation.OP_SendWAPPush
        Job.WAPPushSettings.Description = "News"
        Job.WAPPushSettings.URL = "http://news.example/today"
        Dim Result As cResult = Nothing
        ' The Action passed to Sent returns nothing, so the lambda stores the cResult for the
        ' check that follows.
        Assert.Equal({"OP_SendWAPPush from Shop to 444: News http://news.example/today"}, Sent(Sub() Result = Service.PutASPSMSXObj(Job)))
        Assert.Equal(GatewayStub.Success, Result.ErrorCode)
    End Sub

    <Fact>
    Public Sub SimpleTextSMS_SendsOneMessageInOneCall()
        Dim Service As New ASPSMSSOAPWebService()
        Dim Taken As Boolean
        ' The stub answers "true" only when both the login and the send succeed.
        Assert.Equal({"OP_TextSMS from Shop to 555: Hi"}, Sent(Sub() Taken = Service.SimpleTextSMS("direct", "pw", "555", "Shop", "Hi")))
        Assert.True(Taken)
    End Sub

    <Fact>
    Public Sub SimpleWAPPush_SendsOnePushInOneCall()
        Dim Service As New ASPSMSSOAPWebService()
        Dim Taken As Boolean
        Assert.Equal({"OP_SendWAPPush from Shop to 666: Menu http://menu.example/"},
            Sent(Sub() Taken = Service.SimpleWAPPush("direct", "pw", "666", "Shop", "Menu", "http://menu.example/")))
        Assert.True(Taken)
    End Sub

    <Fact>
    Public Sub AsyncCall_ReportsThroughCompleted_AndCancelAsyncCancelsIt()
        Dim Service As New ASPSMSSOAPWebService()
        ' The Completed event arrives on another thread. The collection lets the test wait for it
        ' with a ten-second limit.
        Dim Done As New Concurrent.BlockingCollection(Of CheckCreditsCompletedEventArgs)()
        AddHandler Service.CheckCreditsCompleted, Sub(Sender, e) Done.Add(e)
        Dim Report As CheckCreditsCompletedEventArgs = Nothing
        ' The third argument is the user state that tells the two calls apart; CancelAsync names
        ' it later.
        Service.CheckCreditsAsync("async", "pw", "first")
        Assert.True(Done.TryTake(Report, 10000))
        Assert.Equal("10", Report.Result)

        ' The gateway answers nothing while this lock is held, so the call is still pending.
        SyncLock Gateway
            Service.CheckCreditsAsync("async", "pw", "second")
            Service.CancelAsync("second")
        End SyncLock
        Assert.True(Done.TryTake(Report, 10000))
        Assert.True(Report.Cancelled)
        Assert.Equal("second", Report.UserState)
    End Sub

    <Fact>
    Public Sub WrongPassword_IsRefusedByEveryKindOfCall()
        Dim SMS As ASPSMSNET = Client("wrong")
        SMS.Password = "nope"
        SMS.Recipients.Add("111")
        Assert.Empty(Sent(AddressOf SMS.SendTextSMS))
        Assert.Equal(GatewayStub.BadLogin, SMS.ErrorCode)
        Assert.Equal("Unknown user key or wrong password", SMS.ErrorDescription)
        ' For CheckCredits the stub throws, and Answer turns that into a SOAP fault whose
        ' faultstring is the BadLogin description. A send reports the same refusal as ErrorCode 2,
        ' and SimpleTextSMS reports it as False.
        Dim Fault As Web.Services.Protocols.SoapException = Assert.Throws(Of Web.Services.Protocols.SoapException)(Function() SMS.CheckCredits())
        Assert.Contains("wrong password", Fault.Message)
        Assert.False(New ASPSMSSOAPWebService().SimpleTextSMS("wrong", "nope", "111", "Shop", "Hi"))
        SMS.Password = "pw"
        ' None of the refused calls charged the account, so it still has all 10 credits.
        Assert.Equal(10.0F, SMS.CheckCredits())
    End Sub

    <Fact>
    Public Sub RefusedSend_DeliversAndChargesNothing()
        Dim SMS As ASPSMSNET = Client("poor")
        Dim Removed As New cRecipient()
        Removed.SubscriberNumber = "111"
        SMS.Recipients.AddObj(Removed)
        ' Adding and then removing the recipient must leave nothing to send. The stub answers that
        ' with NoRecipients before any charge.
        SMS.Recipients.Remove(Removed)
        Assert.Empty(Sent(AddressOf SMS.SendTextSMS))
        Assert.Equal(GatewayStub.NoRecipients, SMS.ErrorCode)

        SMS.Recipients.Add("111")
        SMS.Recipients.Add("222")
        Assert.Empty(Sent(AddressOf SMS.SendTextSMS))
        ' The stub compares the credits with the whole recipient count before delivering to any of
        ' them. So no recipient is reached and the single credit stays.
        Assert.Equal(GatewayStub.TooFewCredits, SMS.ErrorCode)
        Assert.Equal(1.0F, SMS.CheckCredits())
    End Sub

    <Fact>
    Public Sub LocalServiceAddress_UsesDefaultCredentials_UntilMovedAway()
        Dim Service As New ASPSMSSOAPWebService()
        Assert.True(Service.UseDefaultCredentials)
        ' Only the property is checked; no call goes to this address.
        Service.Url = "https://gateway.example/aspsmsx.asmx"
        Assert.False(Service.UseDefaultCredentials)
    End Sub
End Class
