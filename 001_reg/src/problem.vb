Public Class problem
    Private Sub problem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts each report with empty fields.
        namebox.Text = ""
        message.Text = ""
        email.Text = ""
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks run message, then name, then email, so only the first problem found is reported.
    ''' </summary>
    Private Sub btn_send_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_send.Click
        If message.Text = "" Then
            MsgBox("Please enter your problem", MsgBoxStyle.Exclamation, "")
            Exit Sub
        End If

        If namebox.Text = "" Then
            MsgBox("Please enter your name", MsgBoxStyle.Exclamation, "")
            Exit Sub
        End If

        If validemail(email.Text) = False Then
            MsgBox("Please enter a valid email address", MsgBoxStyle.Exclamation, "")
            Exit Sub
        End If

        Dim product As String = main.displayname + " " + main.version

        ' The free-text values are URL-encoded, but the id from getpcid is added as it is. The
        ' reply arrives through wb_DocumentCompleted.
        wb.Navigate("http://www.elrirel.example/hidden/problem.php?serial=" + serial.getpcid + "&email=" + System.Net.WebUtility.UrlEncode(email.Text) + "&product=" + System.Net.WebUtility.UrlEncode(product) + "&name=" + System.Net.WebUtility.UrlEncode(namebox.Text) + "&message=" + System.Net.WebUtility.UrlEncode(message.Text))
    End Sub

    ''' <summary>
    ''' Rejects empty input, quotes, doubled dots and listed punctuation. It also requires exactly
    ''' one '@' with a later '.' that isn't last.
    ''' </summary>
    Function validemail(ByVal strCheck As String) As Boolean
        'positions of the '@' and the last '.', and the number of '@'s
        Dim at, dot, j As Integer
        'default our findings to false.
        'if we met the requirements of our function, then set it to true
        validemail = False

        'Make sure that we have a value to check
        If strCheck = "" Then Exit Function

        If strCheck.Contains("""") Then Exit Function

        If strCheck.Contains("..") Then Exit Function

        ' Space is in this list, so any address containing a space fails here.
        For i = 1 To ("!#$%^&*()=+{}[]|\;:'/?>,< ").Length
            If strCheck.Contains(GetChar("!#$%^&*()=+{}[]|\;:'/?>,< ", i)) Then
                Return False
            End If
        Next

        'there must be exactly one '@'
        For i = 1 To strCheck.Length
            If GetChar(strCheck, i) = "@" Then j = j + 1
        Next
        If j <> 1 Then Exit Function

        'Make sure the beginning character isn't the '@'
        at = strCheck.IndexOf("@")
        If at = 0 Then Exit Function

        'Make sure the end character isn't a '@'
        If at = strCheck.Length - 1 Then Exit Function

        'the last '.' must come after the '@'
        dot = strCheck.LastIndexOf(".")
        ' This also catches an address with no '.', where LastIndexOf returns -1.
        If dot < at Then Exit Function

        'Make sure the end character isn't a '.'
        If dot = strCheck.Length - 1 Then Exit Function

        'The '@' shouldn't be right next to the '.'
        If dot = at + 1 Then Exit Function

        'it looks like we've succeeded
        validemail = True
    End Function

    Private Sub wb_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wb.DocumentCompleted
        ' The page title carries the server's answer. Any other title, such as an error page, is
        ' reported as a connection failure.
        If wb.Document.Title = "OK" Then
            MsgBox("Thank you, your problem has been sent to ElriRel", MsgBoxStyle.Information, "")
        ElseIf wb.Document.Title = "FAIL" Then
            MsgBox("Error, your problem couldn’t be sent.", MsgBoxStyle.Critical, "")
        Else
            MsgBox("Error, " + main.displayname + " couldn’t connect to the ElriRel server", MsgBoxStyle.Critical, "")
        End If
    End Sub
End Class
