''' <summary>
''' Sends one text SMS through the gateway that App.config names, then prints the credits left.
''' Usage: mono Example.exe USERKEY PASSWORD NUMBER [NUMBER ...]
''' </summary>
Module Program
    Sub Main(ByVal Args() As String)
        Dim SMS As New BRIBERIO.NET.ASPSMSNET()
        SMS.UserKey = Args(0)
        SMS.Password = Args(1)
        For Each Number As String In Args.Skip(2)
            SMS.Recipients.Add(Number)
        Next
        SMS.Originator = "Example"
        SMS.MessageData = "Hello from the example"
        SMS.SendTextSMS()
        Console.WriteLine("ErrorCode: " & SMS.ErrorCode & " (" & SMS.ErrorDescription & ")")
        Try
            Console.WriteLine("Credits left: " & SMS.CheckCredits())
        Catch ex As System.Web.Services.Protocols.SoapException
            Console.WriteLine("CheckCredits refused: " & ex.Message)
        End Try
    End Sub
End Module
