Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' Collects user name, password and server address, asks the server's Login page whether they fit,
''' and on success marks the program connected through shared globals and the main window.
''' </summary>
Public Class frmLogin
    Dim request As System.Net.WebRequest
    Dim response As System.Net.HttpWebResponse
    Dim sr As StreamReader
    Dim answer As String

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'What File > Exit stored at the last log out
        txtuser.Text = Application.UserAppDataRegistry.GetValue("User")
        Dim pass = Application.UserAppDataRegistry.GetValue("Pass")
        ' The password is stored encrypted for the current Windows user, so only that account can
        ' turn it back into text; with no stored value the box is left as it was.
        If pass IsNot Nothing Then txtpass.Text = System.Text.Encoding.UTF8.GetString(ProtectedData.Unprotect(pass, Nothing, DataProtectionScope.CurrentUser))
        txtserver.Text = Application.UserAppDataRegistry.GetValue("ServerIP")
    End Sub

    Private Sub cmdlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlogin.Click
        Try
            UName = txtuser.Text
            PWord = txtpass.Text
            ServerIP = txtserver.Text
            ' Both credentials are escaped so characters such as & and + survive in the query
            ' string; unescaped, a password like p&ss+1 would be cut at the & and its + read as a
            ' space.
            request = System.Net.WebRequest.Create("http://" & ServerIP & "/live/M/Login.aspx?username=" & Uri.EscapeDataString(UName) & "&password=" & Uri.EscapeDataString(PWord))
            response = CType(request.GetResponse(), System.Net.HttpWebResponse)
            sr = New StreamReader(response.GetResponseStream())
            answer = sr.ReadLine
            sr.Close()
            answer = Trim(answer)
            ' Only the first line of the reply is read, and the login counts only when that line,
            ' trimmed, is exactly True; any other text, such as a refusal message, is shown to the
            ' user as it came.
            If answer = "True" Then
                LoggedIn = True
                MDIMain.lblconnection.Text = "Connected"
                MDIMain.ViewMenu.Enabled = True
                Me.Close()
            Else
                MsgBox(answer, , "Login")
            End If
        Catch ex As Exception
            ' Network failures, such as an unreachable server or an HTTP error status, land here
            ' and leave LoggedIn unchanged.
            MsgBox(ex.Message, , "Error in Login")
        End Try
    End Sub

    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        Me.Close()
    End Sub
End Class
