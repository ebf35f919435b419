' Stand-in for the scoreboard web service that Black Hole V4 uploads its scores to. It answers the
' SOAP 1.1 document/literal wrapped calls of WebReference1/Reference.vb, storeData and getList, on
' localhost (port from the first argument, 8090 by default as in the program's setting), and keeps
' the stored rows in memory.
Imports System.Net
Imports System.Security
Imports System.Xml

Module Program

    Private Const ServiceNamespace As String = "http://services.scoreboard.example"
    Private Const SoapNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Private Class Row
        Public UserName, Processor, OperatingSystem As String
        Public ProcessorSpeed, TotalScore, MultiThreadedScore, SingleThreadedScore As Integer
    End Class

    Private ReadOnly rows As New List(Of Row)

    Sub Main(ByVal args() As String)
        Dim port = If(args.Length > 0, args(0), "8090")
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://localhost:" & port & "/")
        listener.Start()
        Console.WriteLine("Scoreboard stand-in listening on http://localhost:" & port & "/")
        Do
            Dim context = listener.GetContext()
            Try
                Dim request As New XmlDocument()
                request.Load(context.Request.InputStream)
                Dim operation = request.GetElementsByTagName("Body", SoapNamespace)(0).ChildNodes.OfType(Of XmlElement)().First()
                Dim parameter = Function(name As String) If(operation(name, ServiceNamespace)?.InnerText, "")
                Dim result As String
                If operation.LocalName = "storeData" Then
                    result = StoreData(New Row With {
                        .UserName = parameter("userName"), .Processor = parameter("processor"),
                        .ProcessorSpeed = CInt(parameter("processorSpeed")), .TotalScore = CInt(parameter("totalScore")),
                        .MultiThreadedScore = CInt(parameter("multiThreadedScore")), .SingleThreadedScore = CInt(parameter("singleThreadedScore")),
                        .OperatingSystem = parameter("operatingSystem")})
                ElseIf operation.LocalName = "getList" Then
                    result = GetList(parameter("str"))
                Else
                    Throw New ArgumentException("Unknown operation " & operation.LocalName & ".")
                End If
                Reply(context, 200, "<" & operation.LocalName & "Response xmlns=""" & ServiceNamespace & """><" & operation.LocalName & "Return>" &
                      SecurityElement.Escape(result) & "</" & operation.LocalName & "Return></" & operation.LocalName & "Response>")
            Catch ex As Exception
                Reply(context, 500, "<soap:Fault><faultcode>soap:Client</faultcode><faultstring>" & SecurityElement.Escape(ex.Message) & "</faultstring></soap:Fault>")
            End Try
        Loop
    End Sub

    ' Keeps the row and answers with its rank by total score among all rows stored.
    Private Function StoreData(ByVal row As Row) As String
        If row.UserName = "" Then Throw New ArgumentException("A user name is required.")
        rows.Add(row)
        Return "Rank " & (1 + rows.Where(Function(r) r.TotalScore > row.TotalScore).Count()) & " of " & rows.Count
    End Function

    ' The rows whose processor contains the text (all rows for empty text), highest total first.
    Private Function GetList(ByVal processor As String) As String
        Return String.Join(vbLf, rows.Where(Function(r) r.Processor.Contains(processor)).OrderByDescending(Function(r) r.TotalScore).Select(
            Function(r) String.Join(" | ", r.UserName, r.Processor, r.ProcessorSpeed & " MHz", "total " & r.TotalScore,
                                    "multi " & r.MultiThreadedScore, "single " & r.SingleThreadedScore, r.OperatingSystem)))
    End Function

    Private Sub Reply(ByVal context As HttpListenerContext, ByVal status As Integer, ByVal body As String)
        Dim bytes = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & SoapNamespace & """><soap:Body>" & body & "</soap:Body></soap:Envelope>")
        context.Response.StatusCode = status
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

End Module
