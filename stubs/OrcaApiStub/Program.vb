' Stand-in for ORCA's API server, which is not to be had here. It takes
' POST /api21/medicalmodv2 on 127.0.0.1 with Basic authentication, reads the medicalmodv2 XML body
' and answers in ORCA's response layout. A body without patient number, department or doctor gets
' 01, 02 or 03; every accepted body is appended to the file named on the command line.
'
' Usage: mono OrcaApiStub.exe <port> <user> <password> <file for accepted bodies>

Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml.Linq

Module Program

    Sub Main(ByVal args As String())
        Dim strWUser As String = args(1)
        Dim strWPassword As String = args(2)
        Dim strWFile As String = args(3)
        Dim listener As New HttpListener()

        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("ORCA API stand-in on 127.0.0.1:" & args(0))

        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Answer(ctx, strWUser, strWPassword, strWFile)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
            ctx.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal ctx As HttpListenerContext, ByVal strWUser As String, ByVal strWPassword As String, ByVal strWFile As String)
        Dim req As HttpListenerRequest = ctx.Request
        Dim strWBody As String
        Dim strWCode As String
        Dim strWMessage As String

        If req.HttpMethod <> "POST" OrElse req.Url.AbsolutePath <> "/api21/medicalmodv2" Then
            ctx.Response.StatusCode = 404
            Exit Sub
        End If

        If req.Headers("Authorization") <> "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(strWUser & ":" & strWPassword)) Then
            ctx.Response.StatusCode = 401
            ctx.Response.AddHeader("WWW-Authenticate", "Basic realm=""orca""")
            Exit Sub
        End If

        Using sr As New StreamReader(req.InputStream, Encoding.UTF8)
            strWBody = sr.ReadToEnd()
        End Using

        Dim doc As XDocument = XDocument.Parse(strWBody)
        If Value_Of(doc, "Patient_ID").Length = 0 Then
            strWCode = "01" : strWMessage = "患者番号未設定"
        ElseIf Value_Of(doc, "Department_Code").Length = 0 Then
            strWCode = "02" : strWMessage = "診療科未設定"
        ElseIf Value_Of(doc, "Physician_Code").Length = 0 Then
            strWCode = "03" : strWMessage = "ドクター未設定"
        Else
            strWCode = "00" : strWMessage = "登録処理終了"
            File.AppendAllText(strWFile, strWBody & vbLf, New UTF8Encoding(False))
        End If

        Dim strWAnswer As String = "<?xml version=""1.0"" encoding=""UTF-8"" ?>" & vbLf & _
            "<xmlio2><medicalres type=""record"">" & _
            "<Information_Date type=""string"">" & Now.ToString("yyyy-MM-dd") & "</Information_Date>" & _
            "<Information_Time type=""string"">" & Now.ToString("HH:mm:ss") & "</Information_Time>" & _
            "<Api_Result type=""string"">" & strWCode & "</Api_Result>" & _
            "<Api_Result_Message type=""string"">" & strWMessage & "</Api_Result_Message>" & _
            "<Patient_ID type=""string"">" & Value_Of(doc, "Patient_ID") & "</Patient_ID>" & _
            "</medicalres></xmlio2>"
        Dim data As Byte() = Encoding.UTF8.GetBytes(strWAnswer)
        ctx.Response.ContentType = "application/xml; charset=UTF-8"
        ctx.Response.ContentLength64 = data.Length
        ctx.Response.OutputStream.Write(data, 0, data.Length)
    End Sub

    ' The text of the first element of that name, or "" when there is none.
    Private Function Value_Of(ByVal doc As XDocument, ByVal strWName As String) As String
        Dim el As XElement = doc.Descendants(strWName).FirstOrDefault()
        If el Is Nothing Then
            Return ""
        End If
        Return el.Value.Trim
    End Function

End Module
