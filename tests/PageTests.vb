''' <summary>
''' Integration tests that request default.aspx from a local server with a chosen Cookie header and
''' check the returned text for folder sizes and login state.
''' </summary>
Public Class PageTests
    Private Shared Function getPage(ByVal cookie As String) As String
        Dim client As New Net.Http.HttpClient()
        client.DefaultRequestHeaders.TryAddWithoutValidation("Cookie", cookie)
        ' .Result blocks until the response arrives, so the server must already be listening on
        ' port 8080.
        Dim page = client.GetAsync("http://127.0.0.1:8080/default.aspx").Result
        ' The response's ToString output includes its headers, so tests can match Set-Cookie
        ' values as well as the HTML body.
        Return page.ToString() & page.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub showsFolderSizes()
        ' The 1.50 GB entry must appear somewhere before the 1.00 GB entry.
        Assert.Matches("1\.50 GB[\s\S]*1\.00 GB", getPage(""))
    End Sub

    <Fact>
    Public Sub showsLoginStatus()
        Assert.Contains("特权登陆", getPage(""))
        Dim user = "dorvono_userinfo_username=admin; dorvono_userinfo_userpass="
        ' This encrypted password is expected to log admin in and show the greeting.
        Assert.Contains("雷猴啊 admin 同学", getPage(user & "waHRTB4cYJPmaqaR3PREpw=="))
        ' This password is expected to fail, so the page expires the userpass cookie and shows the
        ' login prompt again.
        Assert.Matches("userpass=;.*expires[\s\S]*特权登陆", getPage(user & "MlvnImfthCH+9+uhi1wPjQ=="))
        ' A value that is not valid Base64 leaves the visitor logged out.
        Assert.Contains("特权登陆", getPage(user & "x"))
    End Sub
End Class
