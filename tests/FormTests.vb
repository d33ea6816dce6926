Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

Public Class FormTests

    ''' <summary>
    ''' Shared and initialised once for the class, so every test talks to the same service instance,
    ''' which is started before any test body runs.
    ''' </summary>
    Private Shared ReadOnly strService As String = StartService()

    Private Shared Function FreePort() As Integer
        ' Port 0 lets the system choose a free loopback port; stopping right away leaves that port
        ' closed, ready for StartService to listen on or for a test to hit with nothing listening.
        Dim objPort As New TcpListener(IPAddress.Loopback, 0)
        objPort.Start()
        FreePort = DirectCast(objPort.LocalEndpoint, IPEndPoint).Port
        objPort.Stop()
    End Function

    ' The service from stubs/, in this process, on a free loopback port.
    Private Shared Function StartService() As String
        Dim intPort As Integer = FreePort()
        ' Main loops forever, so it runs on a background thread that does not keep the test
        ' process alive.
        Dim objThread As New Thread(Sub() CloudService.LoginService.Main({intPort.ToString()}))
        objThread.IsBackground = True
        objThread.Start()
        ' Polls up to 50 times, 100 ms apart (about 5 seconds), until a TCP connect succeeds; if
        ' it never does, the URL is still returned and the tests fail on their own asserts.
        For intTry As Integer = 1 To 50
            Try
                Using objClient As New TcpClient("127.0.0.1", intPort)
                End Using
                Exit For
            Catch ex As SocketException
                Thread.Sleep(100)
            End Try
        Next
        Return "http://127.0.0.1:" & intPort & "/"
    End Function

    ' Opens frmMain pointed at strUrl, fills the fields, clicks the button and returns txtMsg.
    Private Shared Function Click(strUrl As String, strButton As String, strUser As String, strPw As String) As String
        ' Set before the form is constructed, so the URL is in place when the form starts.
        Environment.SetEnvironmentVariable("SRV_MGR", strUrl)
        Using frm As New LoginTest.frmMain()
            ' Show raises Load before the fields are filled.
            frm.Show()
            ' Searching with True reaches controls nested in containers such as tab pages;
            ' indexing (0) throws if the name is absent.
            frm.Controls.Find("txtLogin", True)(0).Text = strUser
            frm.Controls.Find("txtPw", True)(0).Text = strPw
            ' txtMsg is read as soon as PerformClick returns.
            DirectCast(frm.Controls.Find(strButton, True)(0), Button).PerformClick()
            Return frm.Controls.Find("txtMsg", True)(0).Text
        End Using
    End Function

    <Fact>
    Public Sub StartOpensWindowWithCertificateRule()
        Using frm As New LoginTest.frmMain()
            Assert.Equal("WEB CLIENT TEST", frm.Text)
            Assert.Equal("TEST WEB CLIENT", frm.Controls.Find("TabPage1", True)(0).Text)
            Assert.NotNull(frm.Icon)
            frm.Show()
            Dim objRule As RemoteCertificateValidationCallback = ServicePointManager.ServerCertificateValidationCallback
            ' The rule is process-wide; it passes a certificate with no policy errors and rejects
            ' a name mismatch.
            Assert.True(objRule(Nothing, Nothing, Nothing, SslPolicyErrors.None))
            Assert.False(objRule(Nothing, Nothing, Nothing, SslPolicyErrors.RemoteCertificateNameMismatch))
        End Using
    End Sub

    <Theory>
    <InlineData("cmdOK", "Service Error - WEXC_POST")>
    <InlineData("cmdOK2", "WEXC_:")>
    Public Sub ButtonShowsReplyOrError(strButton As String, strError As String)
        ' users.txt beside the service must hold mario with rossi123 and luca with pa"ss\1.
        Dim strMsg As String = Click(strService, strButton, "mario", "rossi123")
        Assert.StartsWith("RISPOSTA:", strMsg)
        Assert.Contains("""user"":""mario""", strMsg)

        strMsg = Click(strService, strButton, "mario", "wrong")
        Assert.StartsWith(strError, strMsg)
        Assert.Contains("401", strMsg)
        Assert.Contains("unknown user or wrong password", strMsg)

        ' A quote and a backslash in the password reach the service as typed.
        strMsg = Click(strService, strButton, "luca", "pa""ss\1")
        ' The literal is pa"ss\1, so a login succeeds only if the client escapes the quote and
        ' backslash in its JSON body.
        Assert.StartsWith("RISPOSTA:", strMsg)
        Assert.Contains("""user"":""luca""", strMsg)
    End Sub

    <Theory>
    <InlineData("cmdOK", "Service Error - WEXC_POST")>
    <InlineData("cmdOK2", "WEXC_:")>
    Public Sub ButtonShowsErrorWhenServiceIsUnreachable(strButton As String, strError As String)
        ' A freshly freed port has nothing listening, so the connection is refused.
        Dim strMsg As String = Click("http://127.0.0.1:" & FreePort() & "/", strButton, "mario", "rossi123")
        Assert.DoesNotContain("RISPOSTA:", strMsg)
        Assert.StartsWith(strError, strMsg)
    End Sub
End Class
