Imports Microsoft.Win32

''' <summary>
''' register stores the purchase URL, product name and version in shared fields that check and
''' generatekey read. It then loads the saved key from the current user's registry and classifies it
''' with check. valid-full and valid-trial return True at once; other statuses open the registration
''' form, then return the shared valid flag.
''' </summary>
Public Module main
    Public purchaseurl As String
    Public displayname, version As String
    Public valid As Boolean = False
    Public Function register(ByVal ppurchaseurl As String, ByVal pdisplayname As String, ByVal pversion As String) As Boolean
        purchaseurl = ppurchaseurl
        displayname = pdisplayname
        version = pversion

        Dim regKey As RegistryKey
        regKey = Registry.CurrentUser.OpenSubKey("Software\ElriRel\" & displayname, True)
        Try
            Dim storedkey As String
            Try
                storedkey = regKey.GetValue("key").ToString
            Catch ex As Exception
                Dim regkey2 As RegistryKey
                regkey2 = Registry.CurrentUser.OpenSubKey("Software", True)
                Dim newsubKey3 As RegistryKey = regkey2.CreateSubKey("ElriRel\" & displayname)
                newsubKey3.SetValue("key", "")
                storedkey = ""
                regKey = Registry.CurrentUser.OpenSubKey("Software\ElriRel\" & displayname, True)
            End Try

            Dim check As String
            check = reg.check.check(storedkey)

            If check = "valid-full" Then
                Return True
            ElseIf check = "valid-trial" Then
                Return True
            ElseIf check = "finished-trial" Then
                Dim mainfrm As New mainfrm
                mainfrm.Text = displayname
                mainfrm.trialbut.Enabled = False
                mainfrm.keybox.Text = storedkey
                mainfrm.ShowDialog()
                mainfrm.purchase()
            ElseIf check = "purchase" Then
                Dim mainfrm As New mainfrm
                mainfrm.Text = displayname
                mainfrm.trialbut.Enabled = False
                mainfrm.keybox.Text = storedkey
                ' Here purchase runs before the dialog opens, whereas the expired-trial branch
                ' calls it after the dialog closes.
                mainfrm.purchase()
                mainfrm.ShowDialog()
            Else
                Dim mainfrm As New mainfrm
                mainfrm.Text = displayname
                mainfrm.keybox.Text = storedkey
                mainfrm.ShowDialog()
            End If
        Catch ex As Exception
            MsgBox("Error checking your software licence. (Error Code 1) " & ex.Message, MsgBoxStyle.Critical, displayname)
        End Try

        Return valid
    End Function
End Module
