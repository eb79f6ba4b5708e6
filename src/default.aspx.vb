Imports System.IO
Partial Public Class _Default
    Inherits System.Web.UI.Page
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Protected Sub getTvFolderSize()
        ' Dividing the byte total by 1024 three times gives gibibytes, so 1610612736 bytes prints
        ' as 1.50 in fixed-point format; the "/" operator already yields a Double.
        Response.Write(String.Format("{0:f}", Convert.ToDouble(getwjj(System.Configuration.ConfigurationManager.AppSettings("tvpath")) / 1024 / 1024 / 1024)))
    End Sub
    Protected Sub getMovieFolderSize()
        Response.Write(String.Format("{0:f}", Convert.ToDouble(getwjj(System.Configuration.ConfigurationManager.AppSettings("moviepath")) / 1024 / 1024 / 1024)))
    End Sub
    ''' <summary>
    ''' Returns the total byte length of every file under the path by recursing into each
    ''' subdirectory; a missing path raises an exception from GetFileSystemInfos.
    ''' </summary>
    Public Function getwjj(ByVal path As String) As Long
        Dim di As New IO.DirectoryInfo(path)
        Dim diA As IO.FileSystemInfo

        Dim wjj As Long = 0
        For Each diA In di.GetFileSystemInfos()
            ' Tests the Directory flag in the attribute bitmask, so folders recurse and everything
            ' else counts by length.
            If (diA.Attributes And IO.FileAttributes.Directory) = IO.FileAttributes.Directory Then
                wjj = wjj + getwjj(diA.FullName)
            Else
                Dim fi As New IO.FileInfo(diA.FullName)
                wjj = wjj + fi.Length
            End If
        Next
        Return wjj
    End Function
    Protected Sub writeLoginStatus()
        Dim username = Request.Cookies("dorvono_userinfo_username")
        Dim userpass = Request.Cookies("dorvono_userinfo_userpass")
        ' Both cookies must be present; otherwise the login link is shown.
        If username Is Nothing Or userpass Is Nothing Then
            Response.Write("<li><span></span><a href=""/UserAuthentication/?redir=../"">特权登陆</a></li>")
        Else
            ' The password cookie is decrypted before checking it against the username.
            If oath_user.checkUser(username.Value, oath_enc.strDecrypt(userpass.Value)) Then
                Response.Write("<li><span></span><a>雷猴啊 " & HttpUtility.HtmlEncode(username.Value) & " 同学</a></li>")
                Response.Write("<li><span></span><a href=""/UserAuthentication/?action=logout"">注销</a></li>")
            Else
                Response.Write("<li><span></span><a href=""/UserAuthentication/?redir=../"">特权登陆</a></li>")
                ' Setting expiry in the past makes the browser drop both cookies after a failed
                ' check.
                Response.Cookies(username.Name).Expires = Now.AddDays(-1)
                Response.Cookies(userpass.Name).Expires = Now.AddDays(-1)
            End If
        End If
    End Sub
End Class
