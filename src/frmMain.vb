' Sends a JSON user/password body to the "user" endpoint of a service base address and shows the
' outcome in txtMsg. CloudWebReq performs the HTTP round trip and hands every outcome to
' CloudMngErr, which decides success and either writes the error text to txtMsg or returns it
' through a ByRef string. DownFileUser and cmdOK use that path, while cmdOK2 uses the separate
' Test2 request path. The base address comes from the SRV_MGR environment variable when it is set,
' otherwise from the built-in URL.
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Globalization
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security

Public Class frmMain

    ReadOnly SRV_MGR As String = If(Environment.GetEnvironmentVariable("SRV_MGR"), "https://services.vendor-cloud.example/")

    ' Web *************************************************************************************
    Enum eMethod
        Web_Get
        Web_Del
        Web_Put
        Web_Post
    End Enum

    ''' <summary>
    ''' Returns False only when the response status is 200, 201 or 204; any other status, and any
    ''' exception, leaves the result True. On success rstrResp holds the body and rdtmNow the
    ''' server's Date header. vblnDummy is passed through to CloudMngErr.
    ''' </summary>
    Friend Function CloudWebReq(ByVal vintMet As eMethod, ByVal vstrUrl As String, ByVal vstrData As String,
                                ByVal vstrType As String, ByRef rstrResp As String, ByRef rdtmNow As Date,
                                Optional ByVal vblnDummy As Boolean = False) As Boolean
        Dim objReq As HttpWebRequest = Nothing
        Dim objRis As HttpWebResponse = Nothing
        Dim blnOK As Boolean = True

        Try
            objReq = DirectCast(WebRequest.Create(New System.Uri(vstrUrl)), HttpWebRequest)
            Select Case vintMet
                Case eMethod.Web_Get
                    objReq.Method = "GET"
                Case eMethod.Web_Del
                    objReq.Method = "DELETE"
                Case eMethod.Web_Put
                    objReq.Method = "PUT"
                Case eMethod.Web_Post
                    objReq.Method = "POST"
            End Select
            objReq.Proxy = Nothing
            ' Only a non-empty body sets ContentLength and writes the request stream, so a GET or
            ' DELETE with "" sends no body.
            If vstrData.Length > 0 Then
                Dim byData() As Byte = Encoding.UTF8.GetBytes(vstrData)
                objReq.ContentLength = byData.Length
                Using objStream As Stream = objReq.GetRequestStream
                    objStream.Write(byData, 0, byData.Length)
                End Using
            End If
            ' HttpWebRequest raises WebException for error statuses, so those reach the catch
            ' below and CloudMngErr sees code 0 rather than the real status.
            objRis = objReq.GetResponse()
            rstrResp = New StreamReader(objRis.GetResponseStream()).ReadToEnd()
            rdtmNow = Date.Parse(objRis.Headers("Date"), CultureInfo.InvariantCulture)

            blnOK = CloudMngErr("HTTP_" & objReq.Method, objRis.StatusCode, vblnDummy, rstrResp, vstrUrl)
        Catch wex As WebException
            Dim strErr As String = wex.Message

            If wex.Response IsNot Nothing Then
                strErr &= vbCr & New StreamReader(wex.Response.GetResponseStream()).ReadToEnd()
                If TypeOf wex.Response Is HttpWebResponse Then

                    strErr &= vbCr & DirectCast(wex.Response, HttpWebResponse).StatusDescription
                End If
                wex.Response.Close()
            End If
            ' Only the error text is reported here; CloudMngErr's return value is dropped, so
            ' blnOK stays True.
            CloudMngErr("WEXC_" & objReq.Method, 0, vblnDummy, rstrResp, strErr)

        Catch ex As Exception
            CloudMngErr("EXCP_" & objReq.Method, 0, vblnDummy, rstrResp, ex.Message)
        End Try

        If Not objRis Is Nothing Then objRis.Close()
        objRis = Nothing
        objReq = Nothing

        CloudWebReq = blnOK
    End Function

    ''' <summary>
    ''' Returns True for an error. When vblnDummy is True, the message goes into rstrErrMsg;
    ''' otherwise it goes into txtMsg. In the exception paths of CloudWebReq, rstrErrMsg is the
    ''' caller's rstrResp.
    ''' </summary>
    Private Function CloudMngErr(ByVal vstrTipo As String, ByVal intRes As HttpStatusCode,
                                 ByVal vblnDummy As Boolean, ByRef rstrErrMsg As String,
                                 Optional ByVal strMsg As String = "") As Boolean

        Dim blnRes As Boolean

        Select Case intRes
            Case HttpStatusCode.OK, HttpStatusCode.Created
                blnRes = False
            Case Else
                ' 200 and 201 are handled by the branch above; 204 also counts as success. For
                ' example, 404 gives blnRes = True.
                blnRes = (intRes <> HttpStatusCode.NoContent)


        End Select
        If blnRes Then
            If vblnDummy Then
                ' Code 0 marks the exception paths, where strMsg carries the exception text; a
                ' real status is reported by its enum name, for example "NotFound".
                If intRes = 0 Then
                    rstrErrMsg = strMsg
                Else
                    rstrErrMsg = intRes.ToString()
                End If
            Else
                txtMsg.Text = "Service Error - " & vstrTipo & " - Request Error : " &
                                              intRes.ToString() & " - " & vbCrLf & strMsg
            End If
            CloudMngErr = True
        Else
            CloudMngErr = False
        End If

    End Function

    Private Sub DownFileUser()
        Dim rdtmNow As Date
        Dim strLogin As String = txtLogin.Text.Trim()
        Dim strPw As String = txtPw.Text.Trim()

        ' Only the login is checked for being empty; an empty password is still sent.
        If strLogin.Trim.Length = 0 Then
            MessageBox.Show("Inserire dati")
            Exit Sub
        End If
        Try
            ' JsonConvert.ToString quotes and escapes each value, so quotes or backslashes in the
            ' login or password keep the JSON valid.
            Dim data As String = "{" & Chr(34) & "user" & Chr(34) & ":" & JsonConvert.ToString(strLogin) &
                    "," & Chr(34) & "password" & Chr(34) & ":" & JsonConvert.ToString(strPw) & "}"
            Dim strAnswer As String = ""

            ' A False return means a 2xx status, so the body is shown. On error, CloudMngErr has
            ' already written txtMsg because vblnDummy is False.
            If Not CloudWebReq(eMethod.Web_Post, SRV_MGR & "user",
                               data, "", strAnswer, rdtmNow, False) Then
                txtMsg.Text = "RISPOSTA:" & vbCrLf & strAnswer
            End If

        Catch ex As Exception
            txtMsg.Text = "EXCPT:" & vbCrLf & ex.Message
        End Try
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Cursor.Current = Cursors.WaitCursor
        txtMsg.Text = "Wait ..."
        Call DownFileUser()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' A standalone variant that sends the Windows default credentials and switches to POST only
    ''' when data is non-empty; otherwise it issues the default GET.
    ''' </summary>
    Public Sub Test2(ByVal vstrUrl As String, ByVal vstrData As String)

        Dim objReq As HttpWebRequest = DirectCast(WebRequest.Create(New System.Uri(vstrUrl)), HttpWebRequest)
        objReq.MaximumAutomaticRedirections = 10
        ' This limit is measured in kilobytes, so response headers may total up to 10 KB.
        objReq.MaximumResponseHeadersLength = 10
        objReq.Credentials = CredentialCache.DefaultCredentials
        objReq.UseDefaultCredentials = True

        Try
            If vstrData.Length > 0 Then
                Dim byData() As Byte = Encoding.UTF8.GetBytes(vstrData)
                objReq.Method = "POST"
                objReq.ContentLength = byData.Length
                Using objStream As Stream = objReq.GetRequestStream
                    objStream.Write(byData, 0, byData.Length)
                End Using
            End If

            Dim objRis As HttpWebResponse = DirectCast(objReq.GetResponse(), HttpWebResponse)

            txtMsg.Text = "RISPOSTA:" & vbCrLf &
            New StreamReader(objRis.GetResponseStream()).ReadToEnd()

            objRis.Close()
            objRis = Nothing
        Catch wex As WebException
            Dim strErr As String = wex.Message

            If wex.Response IsNot Nothing Then
                strErr &= vbCr & New StreamReader(wex.Response.GetResponseStream()).ReadToEnd()
                If TypeOf wex.Response Is HttpWebResponse Then
                    strErr &= vbCr & DirectCast(wex.Response, HttpWebResponse).StatusDescription
                End If
                wex.Response.Close()
            End If

            txtMsg.Text = "WEXC_:" & vbCrLf & strErr
        Catch ex As Exception
            txtMsg.Text = "EXCP_:" & vbCrLf & ex.Message
        End Try

        objReq = Nothing
    End Sub

    Private Sub cmdOK2_Click(sender As Object, e As EventArgs) Handles cmdOK2.Click
        ' This builds the same JSON body as DownFileUser, but does not check for an empty login.
        Dim data As String = "{" & Chr(34) & "user" & Chr(34) & ":" & JsonConvert.ToString(txtLogin.Text.Trim) &
                "," & Chr(34) & "password" & Chr(34) & ":" & JsonConvert.ToString(txtPw.Text.Trim) & "}"

        Cursor.Current = Cursors.WaitCursor
        txtMsg.Text = "Wait ..."
        Call Test2(SRV_MGR & "user", data)
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmMain_Load(s As Object, e As EventArgs) Handles MyBase.Load
        ' cambiamento certificati
        ServicePointManager.ServerCertificateValidationCallback =
            Function(sender As Object, certification As X509Certificate, chain As X509Chain, policyErrors As SslPolicyErrors)
                Return policyErrors = SslPolicyErrors.None
            End Function
    End Sub
End Class
