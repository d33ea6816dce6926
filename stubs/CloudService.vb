' Stand-in for the cloud login service that frmMain calls. It listens on 127.0.0.1 only, on the port
' given on its command line, and answers POST /user with the JSON body {"user":"…","password":"…"},
' checked against users.txt beside it (a user, a space and its password, a line).
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json.Linq

Public Module LoginService

    Public Sub Main(ByVal args() As String)
        Dim users As New Dictionary(Of String, String)
        For Each strLine As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "users.txt"))
            Dim intSep As Integer = strLine.IndexOf(" "c)
            If intSep > 0 Then users(strLine.Substring(0, intSep)) = strLine.Substring(intSep + 1)
        Next

        Dim objListener As New HttpListener()
        objListener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        objListener.Start()
        Console.WriteLine("Listening on http://127.0.0.1:" & args(0) & "/")

        Do
            Dim objCtx As HttpListenerContext = objListener.GetContext()
            Dim objAnswer As New JObject()
            Dim strUser As String = Nothing
            Dim strPw As String = Nothing

            Try
                Dim objBody As JObject = JObject.Parse(New StreamReader(objCtx.Request.InputStream, Encoding.UTF8).ReadToEnd())
                strUser = objBody.Value(Of String)("user")
                strPw = objBody.Value(Of String)("password")
            Catch ex As Exception
                ' Not a JSON object: handled below as a body without a user.
            End Try

            If objCtx.Request.Url.AbsolutePath <> "/user" Then
                objCtx.Response.StatusCode = 404
                objAnswer("error") = "not found: " & objCtx.Request.Url.AbsolutePath
            ElseIf String.IsNullOrEmpty(strUser) Then
                objCtx.Response.StatusCode = 400
                objAnswer("error") = "user missing"
            ElseIf users.ContainsKey(strUser) AndAlso users(strUser) = strPw Then
                objCtx.Response.StatusCode = 200
                objAnswer("user") = strUser
            Else
                objCtx.Response.StatusCode = 401
                objAnswer("error") = "unknown user or wrong password"
            End If

            Dim byData() As Byte = Encoding.UTF8.GetBytes(objAnswer.ToString(Newtonsoft.Json.Formatting.None))
            objCtx.Response.ContentType = "application/json"
            objCtx.Response.ContentLength64 = byData.Length
            objCtx.Response.OutputStream.Write(byData, 0, byData.Length)
            objCtx.Response.Close()
        Loop
    End Sub
End Module
