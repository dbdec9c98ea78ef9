Imports Microsoft.Win32

''' <summary>
''' A registration form that obtains a trial key or validates an entered product key, then stores
''' the accepted key under the current user's registry subkey and sets main.valid before closing. A
''' typed key first goes through check.check, which returns a status. Trial requests and new full
''' keys are then confirmed by a hidden web request through checkwb. That browser's Navigating,
''' Navigated and DocumentCompleted events drive a progress form (frmserver) and then read the
''' server's reply from the page title and body. The trialkey and prod fields carry state from the
''' button handlers through to that reply.
''' </summary>
Public Class mainfrm
    Dim frmserver As New server
    Dim frmproblem As New problem
    ''' <summary>
    ''' Set when the trial button is clicked and compared with the server reply; a reply equal to it
    ''' means the server accepted this new key.
    ''' </summary>
    Dim trialkey As String
    ''' <summary>
    ''' Opened writable so SetValue can store the accepted key under a subkey named after
    ''' main.displayname.
    ''' </summary>
    Dim prod As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\ElriRel\" & main.displayname, True)
    Sub purchase()
        Process.Start(main.purchaseurl)
    End Sub
    Private Sub trialbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trialbut.Click
        ' The request carries the machine id, product name with version, the generated key and the
        ' Windows id; the answer is handled in checkwb_DocumentCompleted.
        Dim pcid As String = serial.getpcid()
        trialkey = generatekey.trial()
        Dim product As String = main.displayname & " " & main.version
        Dim winid As String = serial.getwinid()
        checkwb.Navigate("http://www.elrirel.example/hidden/trialcheck.php?serial=" & pcid & "&product=" & product & "&key=" & trialkey & "&winid=" & winid)
    End Sub
    Private Sub checkwb_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles checkwb.DocumentCompleted
        ' Closes the progress form that checkwb_Navigating opened for this request.
        frmserver.Close()
        'if a trial key has been found
        Dim value As String = checkwb.Document.Body.InnerText
        ' The page title tells which request answered: "trial" for a trial request, "full" for a
        ' full-key check, anything else is treated as a connection failure.
        If checkwb.DocumentTitle.Contains("trial") Then
            If value = trialkey Then
                'create new key/use existing key
                keybox.Text = trialkey
            ElseIf value = "" Then
                'there was an error connecting
                keybox.Text = trialkey
            Else
                ' Any other non-empty body is taken as the key already issued for this machine,
                ' and it replaces the generated one in the box.
                MsgBox("You have already trialled this software, please use your existing key: " & value, MsgBoxStyle.OkOnly Or vbCritical, "")
                keybox.Text = value
            End If
        ElseIf checkwb.DocumentTitle.Contains("full") Then
            If value = "valid" Then
                ' The stored key is the entered key upper-cased, a hyphen, then a freshly
                ' generated suffix, e.g. "AB12" becomes "AB12-" followed by generatekey.full().
                Dim newkey As String = keybox.Text.ToUpper() & "-" & generatekey.full()
                prod.SetValue("key", newkey)

                ' Tells the caller registration succeeded before the form closes.
                main.valid = True
                Me.Close()
            ElseIf value = "invalid" Then
                MsgBox("Your product key is invalid (Error Code 13)", MsgBoxStyle.OkOnly Or vbCritical, "")
            ElseIf value = "used" Then
                MsgBox("Your product key has already been registered", MsgBoxStyle.OkOnly Or vbCritical, "")
            ElseIf value = "" Then
                'there was an error connecting
                MsgBox("Error, the product could not connect to the ElriRel server (Error Code 14)", MsgBoxStyle.OkOnly Or vbCritical, "")
            End If
        Else
            're connect, error
            MsgBox("Error, the product could not connect to the ElriRel server (Error Code 15)", MsgBoxStyle.OkOnly Or vbCritical, "")
        End If
    End Sub

    Private Sub submit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles submit.Click
        ' Upper-cases, then strips spaces one at a time from each end, so "  ab1 " becomes "AB1";
        ' only spaces are removed.
        keybox.Text = keybox.Text.ToUpper()
        While keybox.Text.StartsWith(" ")
            keybox.Text = Mid(keybox.Text, 2)
        End While
        While keybox.Text.EndsWith(" ")
            keybox.Text = Mid(keybox.Text, 1, keybox.Text.Length - 1)
        End While
        ' Each branch handles one status string; a status matching none of them does nothing.
        Dim checkedkey As String = check.check(keybox.Text)
        If checkedkey = "valid-full-new" Then
            'checks if full is valid
            'checks if full is already used
            checkwb.Navigate("http://www.elrirel.example/hidden/fullcheck.php?product=" & main.displayname & "&key=" & keybox.Text & "&serial=" & serial.getpcid())

        ElseIf checkedkey = "valid-full" Then
            ' A "valid-full" status without "-new" is rejected here with no server call.
            MsgBox("Your product key is invalid (Error Code 16)", MsgBoxStyle.OkOnly Or vbCritical, "")

        ElseIf checkedkey = "valid-trial" Then
            'sets key to be valid, to access tool
            Dim newkey As String = keybox.Text.ToUpper()
            ' Trial keys are accepted locally and stored without asking the server.
            prod.SetValue("key", newkey)
            main.valid = True

            Me.Close()
        ElseIf checkedkey = "none" Then
            'no key error
            MsgBox("Please enter your product key", MsgBoxStyle.OkOnly Or vbCritical, "")
        ElseIf checkedkey = "purchase" Then
            Dim type As String
            type = keybox.Text.ToUpper()
            ' The key is saved even on the purchase path, the trial button is disabled, and the
            ' purchase page opens.
            prod.SetValue("key", type)
            trialbut.Enabled = False
            purchase()
        ElseIf checkedkey = "finished-trial" Then
            'stop them having another trial
            trialbut.Enabled = False
        End If
    End Sub

    Private Sub problembut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles problembut.Click
        'show problem form
        frmproblem = New problem
        ' A new instance each time, so the dialog always starts fresh.
        frmproblem.ShowDialog()
    End Sub

    Private Sub purchasebut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles purchasebut.Click
        purchase()
    End Sub

    Private Sub checkwb_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles checkwb.Navigating
        'shows server load form
        frmserver = New server
        frmserver.Labela.Visible = True
        frmserver.Labelb.Visible = False
        frmserver.Imagea.Visible = True
        frmserver.Imageb.Visible = False
        ' First stage shown as in progress while the request is sent.
        frmserver.Imagea.Image = My.Resources.doing
        frmserver.Show()
        ' Pauses the UI thread for 100 ms after showing the form.
        System.Threading.Thread.Sleep(100)
    End Sub

    ''' <summary>
    ''' Marks the first stage done and the second in progress while the page loads;
    ''' DocumentCompleted then closes the form.
    ''' </summary>
    Private Sub checkwb_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles checkwb.Navigated
        frmserver.Labela.Visible = True
        frmserver.Labelb.Visible = True
        frmserver.Imagea.Visible = True
        frmserver.Imageb.Visible = True
        frmserver.Imagea.Image = My.Resources.done
        frmserver.Imageb.Image = My.Resources.doing
        System.Threading.Thread.Sleep(100)
    End Sub
End Class
