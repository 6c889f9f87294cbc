''' <summary>
''' A stand-in for the SMS gateway's SOAP web service, which can't be reached here; not the real
''' service. It answers the SOAP 1.1 calls of src/com/briberio/webservice/Reference.vb at
''' http://localhost:PORT/aspsmsx.asmx, keeps its accounts in memory and prints one outbox line for
''' each message it delivers. Start: GatewayStub.exe PORT KEY:PASSWORD:CREDITS ...
''' Its ErrorCode values: 1 success, 2 unknown user key or wrong password, 3 no recipients,
''' 4 too few credits, 5 originator not unlocked, 6 wrong unlock code.
''' </summary>
Public Class GatewayStub
    Public Const Success As Integer = 1
    Public Const BadLogin As Integer = 2
    Public Const NoRecipients As Integer = 3
    Public Const TooFewCredits As Integer = 4
    Public Const OriginatorLocked As Integer = 5
    Public Const WrongUnlockCode As Integer = 6
    Private Shared ReadOnly Descriptions() As String = {"", "OK", "Unknown user key or wrong password", "No recipients",
        "Too few credits", "Originator not unlocked", "Wrong unlock code"}
    Private Const Ns As String = "http://webservice.briberio.com/"

    Private Class Account
        Public Password As String
        Public Credits As Integer
        Public ReadOnly Unlocked As New HashSet(Of String)
        Public ReadOnly Codes As New Dictionary(Of String, String)
        ''' <summary>Delivery records: TRN, recipient, status.</summary>
        Public ReadOnly Records As New List(Of String())
    End Class

    Private ReadOnly Accounts As New Dictionary(Of String, Account)
    Private ReadOnly Listener As New HttpListener()
    Private ReadOnly Generator As New Random()
    ''' <summary>One line a delivered message: operation, originator, recipient and what it carries.</summary>
    Public ReadOnly Outbox As New List(Of String)

    Public Sub New(ByVal Port As Integer, ByVal ParamArray Logins() As String)
        For Each Login As String In Logins
            Dim Parts() As String = Login.Split(":"c)
            Accounts(Parts(0)) = New Account With {.Password = Parts(1), .Credits = CInt(Parts(2))}
        Next
        Listener.Prefixes.Add("http://localhost:" & Port & "/")
    End Sub

    Public Shared Sub Main(ByVal Args() As String)
        Dim Stub As New GatewayStub(CInt(Args(0)), Args.Skip(1).ToArray())
        Stub.Start()
        Console.WriteLine("Gateway stand-in at http://localhost:" & Args(0) & "/aspsmsx.asmx")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Sub Start()
        Listener.Start()
        Dim Worker As New Threading.Thread(AddressOf Serve)
        Worker.IsBackground = True
        Worker.Start()
    End Sub

    Public Sub [Stop]()
        Listener.Close()
    End Sub

    Private Sub Serve()
        While Listener.IsListening
            Dim Context As HttpListenerContext
            Try
                Context = Listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Try
                Answer(Context)
            Catch ex As Exception
                ' The caller went away (a cancelled call) before the answer was written.
            End Try
        End While
    End Sub

    ''' <summary>Answers one request. Requests are handled one at a time, each under a lock on this object.</summary>
    Private Sub Answer(ByVal Context As HttpListenerContext)
        Dim Response As HttpListenerResponse = Context.Response
        If Context.Request.HttpMethod <> "POST" OrElse Not Context.Request.Url.AbsolutePath.EndsWith("/aspsmsx.asmx") Then
            Response.StatusCode = 404
            Response.Close()
            Return
        End If
        Dim Request As New XmlDocument()
        Request.Load(Context.Request.InputStream)
        Dim Body As XmlNode = Request.SelectSingleNode("//*[local-name()='Body']/*")
        Dim Reply As String
        SyncLock Me
            Try
                Reply = "<" & Body.LocalName & "Response xmlns=""" & Ns & """><" & Body.LocalName & "Result>" &
                    Handle(Body) & "</" & Body.LocalName & "Result></" & Body.LocalName & "Response>"
            Catch ex As Exception
                Response.StatusCode = 500
                Reply = "<soap:Fault><faultcode>soap:Client</faultcode><faultstring>" &
                    Security.SecurityElement.Escape(ex.Message) & "</faultstring><detail /></soap:Fault>"
            End Try
        End SyncLock
        Dim Bytes() As Byte = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" & Reply &
            "</soap:Body></soap:Envelope>")
        Response.ContentType = "text/xml; charset=utf-8"
        Response.OutputStream.Write(Bytes, 0, Bytes.Length)
        Response.Close()
    End Sub

    Private Function Handle(ByVal Body As XmlNode) As String
        Select Case Body.LocalName
            Case "CheckCredits"
                Dim A As Account = Login(Field(Body, "UserKey"), Field(Body, "Password"))
                If A Is Nothing Then Throw New UnauthorizedAccessException(Descriptions(BadLogin))
                Return A.Credits.ToString(Globalization.CultureInfo.InvariantCulture)
            Case "GetASPSMSXObj"
                Return "<NotificationInquirySettings /><MessageWaitingIndicationSettings /><VCard /><WAPPushSettings />"
            Case "SimpleTextSMS"
                Return IsSent(Body, "OP_TextSMS", Field(Body, "MessageText"))
            Case "SimpleWAPPush"
                Return IsSent(Body, "OP_SendWAPPush", Field(Body, "Description") & " " & Field(Body, "URL"))
            Case "PutASPSMSXObj"
                Return Put(Body("BoosterObj", Ns))
        End Select
        Throw New NotSupportedException("Unknown operation " & Body.LocalName)
    End Function

    Private Function IsSent(ByVal Body As XmlNode, ByVal Operation As String, ByVal Payload As String) As String
        Dim A As Account = Login(Field(Body, "UserKey"), Field(Body, "Password"))
        Dim Sent As Boolean = A IsNot Nothing AndAlso
            Send(A, Operation, Field(Body, "Recipient"), Field(Body, "Originator"), Payload) = Success
        Return Sent.ToString().ToLowerInvariant()
    End Function

    ''' <summary>Carries out one job of PutASPSMSXObj and returns the cResult's elements.</summary>
    Private Function Put(ByVal Job As XmlNode) As String
        Dim A As Account = Login(Field(Job, "UserKey"), Field(Job, "Password"))
        If A Is Nothing Then Return Result(BadLogin)
        Dim Operation As String = Field(Job, "Operation")
        Dim Originator As String = Field(Job, "Originator")
        Select Case Operation
            Case "OP_InquireDeliveryNotifications"
                Dim Separator As String = Field(Job, "NotificationInquirySettings", "Separator")
                If String.IsNullOrEmpty(Separator) Then Separator = ";"
                Dim Lines As New List(Of String)
                For Each TRN As String In Items(Field(Job, "TRNsForNotificationInquiry"))
                    For Each Record As String() In A.Records
                        If Record(0) = TRN Then Lines.Add(String.Join(Separator, Record))
                    Next
                Next
                Return Result(Success, String.Join(vbLf, Lines))
            Case "OP_CheckOriginatorAuthorization"
                Return Result(If(MayUse(A, Originator), Success, OriginatorLocked))
            Case "OP_SendOriginatorUnlockCode"
                A.Codes(Originator) = Generator.Next(100000, 1000000).ToString()
                ' Unlike the real gateway, the unlock code reaches no phone. It lands only in
                ' Outbox and on the console, so a caller has to read it there to pass it to
                ' OP_UnlockOriginator.
                Deliver(Operation, Originator, Originator, A.Codes(Originator))
                Return Result(Success)
            Case "OP_UnlockOriginator"
                Dim Code As String = Nothing
                If Not A.Codes.TryGetValue(Originator, Code) OrElse Code <> Field(Job, "OriginatorUnlockCode") Then Return Result(WrongUnlockCode)
                A.Unlocked.Add(Originator)
                Return Result(Success)
        End Select
        Dim Payload As String
        Select Case Operation
            Case "OP_Logo"
                Payload = "MMC " & Field(Job, "MMC") & " MNC " & Field(Job, "MNC") & " " & Field(Job, "MessageData")
            Case "OP_BinaryData"
                Payload = "XSer " & Field(Job, "XSer") & " " & Field(Job, "MessageData")
            Case "OP_VCard"
                Payload = Field(Job, "VCard", "Name") & " " & Field(Job, "VCard", "PhoneNumber")
            Case "OP_MessageWaitingIndication"
                Payload = "voice " & Field(Job, "MessageWaitingIndicationSettings", "CountVoiceMessages") &
                    " fax " & Field(Job, "MessageWaitingIndicationSettings", "CountFaxMessages") &
                    " email " & Field(Job, "MessageWaitingIndicationSettings", "CountEmailMessages") &
                    " other " & Field(Job, "MessageWaitingIndicationSettings", "CountOtherMessages")
            Case "OP_SendWAPPush"
                Payload = Field(Job, "WAPPushSettings", "Description") & " " & Field(Job, "WAPPushSettings", "URL")
            Case Else
                Payload = Field(Job, "MessageData")
        End Select
        Return Result(Send(A, Operation, Field(Job, "Recipients"), Originator, Payload))
    End Function

    ''' <summary>The send rules: an originator the account may use, recipients, a credit for each.</summary>
    Private Function Send(ByVal A As Account, ByVal Operation As String, ByVal Recipients As String, ByVal Originator As String, ByVal Payload As String) As Integer
        If Not MayUse(A, Originator) Then Return OriginatorLocked
        Dim List() As String = Items(Recipients)
        If List.Length = 0 Then Return NoRecipients
        If A.Credits < List.Length Then Return TooFewCredits
        A.Credits -= List.Length
        For Each Item As String In List
            Dim Parts() As String = Item.Split(","c)
            ' Unlike the real gateway, no message reaches a handset here: each delivery is only a
            ' line in Outbox and on the console.
            Deliver(Operation, Originator, Parts(0), Payload)
            ' Unlike a real delivery report, the status here comes only from whether the recipient
            ' text matches the number pattern, and nothing reports on it later.
            If Parts.Length > 1 Then A.Records.Add({Parts(1), Parts(0), If(IsNumber(Parts(0)), "delivered", "not delivered")})
        Next
        Return Success
    End Function

    Private Sub Deliver(ByVal Operation As String, ByVal Originator As String, ByVal Recipient As String, ByVal Payload As String)
        Dim Line As String = Operation & " from " & Originator & " to " & Recipient & ": " & Payload
        Outbox.Add(Line)
        Console.WriteLine(Line)
    End Sub

    Private Function Login(ByVal UserKey As String, ByVal Password As String) As Account
        Dim A As Account = Nothing
        If UserKey IsNot Nothing AndAlso Accounts.TryGetValue(UserKey, A) AndAlso A.Password = Password Then Return A
        Return Nothing
    End Function

    Private Shared Function MayUse(ByVal A As Account, ByVal Originator As String) As Boolean
        Return Not IsNumber(Originator) OrElse A.Unlocked.Contains(Originator)
    End Function

    Private Shared Function IsNumber(ByVal Value As String) As Boolean
        Return Text.RegularExpressions.Regex.IsMatch(If(Value, ""), "^\+?[0-9]+$")
    End Function

    Private Shared Function Items(ByVal List As String) As String()
        Return If(List, "").Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>The text of the element at Path below Node, or Nothing where it is missing.</summary>
    Private Shared Function Field(ByVal Node As XmlNode, ByVal ParamArray Path() As String) As String
        For Each Name As String In Path
            If Node IsNot Nothing Then Node = Node(Name, Ns)
        Next
        Return If(Node Is Nothing, Nothing, Node.InnerText)
    End Function

    Private Shared Function Result(ByVal Code As Integer, Optional ByVal AdditionalData As String = Nothing) As String
        Return "<ErrorCode>" & Code & "</ErrorCode><ErrorDescription>" & Descriptions(Code) & "</ErrorDescription>" &
            If(AdditionalData Is Nothing, "", "<AdditionalData>" & Security.SecurityElement.Escape(AdditionalData) & "</AdditionalData>")
    End Function
End Class
