''' <summary>
''' Runs the reg licence code against the local server, which refuses every trial and full check, so
''' no test here gets True from register. Register calls reg.main.register as Date Reminder's
''' start-up does and hands only the reg.mainfrm window to Work. Dialogs collects every message box
''' and closes the window once Work returns. Tests that build a reg window themselves set the shared
''' reg.main fields first.
''' </summary>
Public Class RegTests
    ''' <summary>
    ''' All three test classes share this path; AutoReminderTests watches its Mono file.
    ''' </summary>
    Public Const KeyPath As String = "Software\ElriRel\Date Reminder"
    ''' <summary>
    ''' This is the address Date Reminder's start-up passes to register, and the one the fake opener
    ''' must receive.
    ''' </summary>
    Const Purchase As String = "http://www.elrirel.example/purchase.php"

    ''' <summary>Runs register as Date Reminder's start does, with Work done in its window.</summary>
    Private Function Register(ByVal dialogs As Dialogs, ByVal work As Action(Of reg.mainfrm)) As Boolean
        ' Message boxes never reach Work, and any other window is left to Dialogs, which closes
        ' it.
        dialogs.Work = Sub(f) If TypeOf f Is reg.mainfrm Then work(DirectCast(f, reg.mainfrm))
        Return reg.main.register(Purchase, "Date Reminder", "1.0")
    End Function

    <Fact>
    Public Sub RegisterWithNoKeyShowsTheWindowAndReturnsFalseWhenItIsClosed()
        ' False means no error when the key is already gone, so each test starts with no stored
        ' key.
        Registry.CurrentUser.DeleteSubKeyTree(KeyPath, False)
        Dim title As String = Nothing
        Using dialogs As New Dialogs
            ' Work only reads the title; once Dialogs closes the window, register is expected to
            ' return False without any message box.
            Assert.False(Register(dialogs, Sub(window) title = window.Text))
            Assert.Empty(dialogs.Messages)
        End Using
        Assert.Equal("Date Reminder", title)
        ' register is expected to leave the key in place with an empty key value.
        Assert.Equal("", Registry.CurrentUser.OpenSubKey(KeyPath).GetValue("key"))
    End Sub

    <Fact>
    Public Sub GetATrialKeyShowsTheServersRefusalAndPutsItInTheKeyBox()
        Registry.CurrentUser.DeleteSubKeyTree(KeyPath, False)
        Dim keybox As String = Nothing
        Using dialogs As New Dialogs
            Assert.False(Register(dialogs, Sub(window)
                                               ' The server answers the trial check with REFUSED,
                                               ' which is expected both in the message and in the
                                               ' key box.
                                               window.trialbut.PerformClick()
                                               keybox = window.keybox.Text
                                           End Sub))
            Assert.Equal({"You have already trialled this software, please use your existing key: REFUSED"}, dialogs.Messages)
        End Using
        Assert.Equal("REFUSED", keybox)
    End Sub

    <Fact>
    Public Sub SubmitWithAnEmptyKeyBoxAsksForAKey()
        Registry.CurrentUser.DeleteSubKeyTree(KeyPath, False)
        Using dialogs As New Dialogs
            Assert.False(Register(dialogs, Sub(window) window.submit.PerformClick()))
            Assert.Equal({"Please enter your product key"}, dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub PurchaseHandsThePurchaseAddressToTheSystemsOpener()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        Dim opened As String = IO.Path.Combine(folder, "opened")
        ' The script appends its arguments to opened, so no browser starts and each call leaves a
        ' line.
        IO.File.WriteAllText(IO.Path.Combine(folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & opened & "'" & vbLf)
        Process.Start("chmod", "+x " & IO.Path.Combine(folder, "xdg-open")).WaitForExit()
        ' With the folder first on PATH, this process and the processes it starts find the script
        ' as xdg-open.
        Environment.SetEnvironmentVariable("PATH", folder & ":" & Environment.GetEnvironmentVariable("PATH"))
        Registry.CurrentUser.DeleteSubKeyTree(KeyPath, False)
        Dim stayed As Boolean
        Using dialogs As New Dialogs
            Register(dialogs, Sub(window)
                                  window.purchasebut.PerformClick()
                                  ' Two clicks must give two openings while the licence window
                                  ' stays visible.
                                  window.purchasebut.PerformClick()
                                  stayed = window.Visible
                              End Sub)
        End Using
        ' The opener runs as a separate process, so the file is polled for up to 5 s until both
        ' lines are there.
        For wait As Integer = 1 To 50
            If IO.File.Exists(opened) AndAlso IO.File.ReadAllLines(opened).Length = 2 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.True(stayed)
        Assert.Equal({Purchase, Purchase}, IO.File.ReadAllLines(opened))
    End Sub

    <Fact>
    Public Sub ProblemSendsAGoodReportWhichTheServerRecordsAndThanksTheUser()
        ' The problem window is used without register, so the shared fields it reports from are
        ' set here.
        reg.main.displayname = "Date Reminder"
        reg.main.version = "1.0"
        Using dialogs As New Dialogs, window As New reg.problem
            window.Show()
            window.namebox.Text = "Ann Smith"
            window.email.Text = "ann@example.com"
            ' The & tests the encoding: the server splits the query on & before decoding, so a
            ' bare one would cut the message short.
            window.message.Text = "It stops & starts"
            window.btn_send.PerformClick()
            Assert.Equal({"Thank you, your problem has been sent to ElriRel"}, dialogs.Messages)
        End Using
        ' The server appends one tab-separated line per report to the file that ELRIREL_RECORD
        ' names.
        Dim record As String = IO.File.ReadAllText(Environment.GetEnvironmentVariable("ELRIREL_RECORD"))
        ' serial comes first and is left out of the check; product is expected as the display name
        ' and version joined by a space.
        Assert.Contains(String.Join(vbTab, "ann@example.com", "Date Reminder 1.0", "Ann Smith", "It stops & starts"), record)
    End Sub

    <Fact>
    Public Sub AStoredRefusedKeyBringsTheWindowBackWithTheKeyInItsBox()
        Registry.CurrentUser.CreateSubKey(KeyPath).SetValue("key", "ABC")
        Dim keybox As String = Nothing
        Using dialogs As New Dialogs
            Assert.False(Register(dialogs, Sub(window) keybox = window.keybox.Text))
            ' A stored key is checked at once: ABC gets code 9, and the window comes back holding
            ' it.
            Assert.Equal({"Your product key is invalid (Error Code 9)"}, dialogs.Messages)
        End Using
        Assert.Equal("ABC", keybox)
    End Sub

    <Fact>
    Public Sub CheckRefusesMalformedKeysWithTheirErrorCodes()
        reg.main.displayname = "Date Reminder"
        Using dialogs As New Dialogs
            ' An empty key returns none with no message, so the seven calls give six messages,
            ' with codes 2, 4, 5, 7, 8 and 9 in call order.
            Assert.Equal("none", reg.check.check(""))
            ' Keys with a hyphen come back as full-key results and keys without one as trial-key
            ' results.
            Assert.Equal("invalid-full-new", reg.check.check("AAAAAAAAAAAAAAA-"))
            Assert.Equal("invalid-full", reg.check.check("AAAAAAAAAAAAAAA-AAAAAA"))
            Assert.Equal("invalid-full", reg.check.check("AB-CD"))
            Assert.Equal("invalid-trial", reg.check.check("AAAAAAAAAAAADAAA"))
            Assert.Equal("invalid-trial", reg.check.check("AAAAAAAAAAAAAAAA"))
            Assert.Equal("invalid-trial", reg.check.check("ABC"))
            Assert.Equal({2, 4, 5, 7, 8, 9}.Select(Function(code) "Your product key is invalid (Error Code " & code & ")"), dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub SubmitTrimsAndUpperCasesTheKeyBeforeItIsChecked()
        reg.main.displayname = "Date Reminder"
        Using dialogs As New Dialogs, window As New reg.mainfrm
            window.Show()
            ' Spaces are trimmed and letters upper-cased before the check, so this key fails like
            ' ABC with code 9.
            window.keybox.Text = "  abc  "
            window.submit.PerformClick()
            Assert.Equal("ABC", window.keybox.Text)
            Assert.Equal({"Your product key is invalid (Error Code 9)"}, dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ValidEmailAcceptsOnlyAWellFormedAddress()
        Using window As New reg.problem
            Assert.True(window.validemail("ann.smith@example.co.uk"))
            For Each address As String In {"", "a""b@c.com", "a..b@c.com", "a!b@c.com", "ann smith@c.com", "abc.com", "a@b@c.com",
                                           "@b.com", "ab.com@", "a.b@com", "a@b.com.", "a@.com"}
                ' Passing the address as the assertion message makes a failure name the address
                ' that was wrongly accepted.
                Assert.False(window.validemail(address), address)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ProblemChecksTheProblemThenTheNameThenTheEmail()
        Using dialogs As New Dialogs, window As New reg.problem
            window.Show()
            window.email.Text = "bad"
            ' Each click reports only the first missing field, problem, then name, then email, as
            ' they are filled in one at a time.
            window.btn_send.PerformClick()
            window.message.Text = "It stops"
            window.btn_send.PerformClick()
            window.namebox.Text = "Ann"
            window.btn_send.PerformClick()
            Assert.Equal({"Please enter your problem", "Please enter your name", "Please enter a valid email address"}, dialogs.Messages)
        End Using
    End Sub
End Class
