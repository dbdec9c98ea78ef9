''' <summary>
''' Runs Auto Reminder's Form1 against records written straight into the registry value Date
''' Reminder uses, then reads back what Form1 left there. Each record is five fields: date, name,
''' current threshold, original threshold and a T/F yearly flag. So stored(2), stored(7) and
''' stored(12) are the current thresholds of the first three events. The last test starts the real
''' program through start.sh instead and checks that it leaves the registry file untouched.
''' </summary>
Public Class AutoReminderTests
    ''' <summary>Stores the events as Date Reminder does and runs Auto Reminder's Form1, answering Dialog1 with Work.</summary>
    Private Function Run(ByVal dialogs As Dialogs, ByVal work As Action(Of Auto_Reminder.Dialog1), ParamArray dates As String()) As String()
        ' CreateSubKey opens the key if it exists, so each run replaces whatever records an
        ' earlier test left; the MultiString holds one array element per field.
        Registry.CurrentUser.CreateSubKey(RegTests.KeyPath).SetValue("dates", dates, RegistryValueKind.MultiString)
        ' Every modal window that is not a message box is cast to Dialog1; any other window would
        ' make the cast throw, which Dialogs keeps and rethrows at Dispose, failing the test.
        dialogs.Work = Sub(f) work(DirectCast(f, Auto_Reminder.Dialog1))
        Using window As New Auto_Reminder.Form1
            ' Form1_Load ends with Application.Exit, which disposes the form under Show; in the
            ' program My.Application's UnhandledException handler ends the run there.
            Assert.Throws(Of ObjectDisposedException)(Sub() window.Show())
        End Using
        Application.DoEvents()
        Return Registry.CurrentUser.OpenSubKey(RegTests.KeyPath).GetValue("dates")
    End Function

    <Fact>
    Public Sub RunRemindsOfTodayAndWhatIsComingAndKeepsTheChoices()
        ' A record twelve years before an occurrence four days ahead makes the dialog read "12th
        ' event" and "4 days to go", so a yearly record is reported at its next occurrence.
        Dim wedding As Date = Date.Today.AddDays(4)
        Dim shown As New List(Of String)
        Using dialogs As New Dialogs
            Dim stored As String() = Run(dialogs, Sub(dialog)
                                                      shown.Add(dialog.messagelabel.Text)
                                                      ' Only the yearly message starts with "The", so
                                                      ' Wedding gets 2 days and OK while Party is
                                                      ' dismissed with Ignore.
                                                      If dialog.messagelabel.Text.StartsWith("The") Then
                                                          dialog.numberselecter.Value = 2
                                                          dialog.DialogResult = DialogResult.OK
                                                      Else
                                                          dialog.DialogResult = DialogResult.Ignore
                                                      End If
                                                  End Sub,
                                         DateReminderTests.Day(0), "Dentist", "3", "3", "F",
                                         wedding.AddYears(-12).ToString("dd/MM/yyyy"), "Wedding", "7", "7", "T",
                                         DateReminderTests.Day(2), "Party", "5", "5", "F")
            ' Dentist falls due today, so it comes as a message box rather than Dialog1 and never
            ' reaches shown.
            Assert.Equal({"Dentist is today"}, dialogs.Messages)
            Assert.Equal({"The 12th event of Wedding is on " & wedding.ToString("dd/MM/yyyy") & " there are 4 days to go",
                          "Party is on " & DateReminderTests.Day(2) & " there are 2 days to go"}, shown)
            ' Dentist, reported today, and Party, ignored, drop to -1; Wedding keeps the 2 set in
            ' numberselecter.
            Assert.Equal({"-1", "2", "-1"}, {stored(2), stored(7), stored(12)})
        End Using
    End Sub

    <Fact>
    Public Sub ADismissedThresholdIsRestoredOnceTheDateIsPastOrFarAway()
        Using dialogs As New Dialogs
            Dim stored As String() = Run(dialogs, Sub(dialog) dialog.DialogResult = DialogResult.OK,
                                         DateReminderTests.Day(-5), "Past", "-1", "4", "F", DateReminderTests.Day(-1), "Yesterday", "-1", "4", "F",
                                         DateReminderTests.Day(320), "Far", "2", "6", "F", DateReminderTests.Day(50), "Coming", "3", "3", "F")
            Assert.Empty(dialogs.Messages)
            ' Past, five days gone, is set back to its original 4, and Far, 320 days off, to 6.
            ' Yesterday keeps -1, and Coming, 50 days off with a threshold of 3, is untouched.
            ' Nothing is within its threshold, so no message box appears.
            Assert.Equal({"4", "-1", "6", "3"}, {stored(2), stored(7), stored(12), stored(17)})
        End Using
    End Sub

    <Fact>
    Public Sub AYearlyRecordOn29FebruaryIsCountedToThe28thInOtherYears()
        ' Thresholds of 400 are used because the next occurrence is never more than a year away.
        Dim leap As (Stored As String, Message As String) = DateReminderTests.LeapDay()
        Dim shown As String = Nothing
        Using dialogs As New Dialogs
            Dim stored As String() = Run(dialogs, Sub(dialog)
                                                      shown = dialog.messagelabel.Text
                                                      dialog.DialogResult = DialogResult.Ignore
                                                  End Sub, leap.Stored, "Leap", "400", "400", "T")
            ' When the occurrence is today, Form1 uses a message box and Dialog1 never opens, so
            ' shown stays Nothing and If falls back to the one recorded message.
            Assert.Equal(leap.Message, If(shown, dialogs.Messages.Single()))
            Assert.Equal("-1", stored(2))
        End Using
    End Sub

    <Fact>
    Public Sub ReturnEndGivesEnglishOrdinals()
        Using window As New Auto_Reminder.Form1
            ' 11, 12, 13 and 111 take th whatever their last digit, while 22 takes nd.
            Assert.Equal({"1st", "2nd", "3rd", "4th", "11th", "12th", "13th", "22nd", "111th"},
                         {1, 2, 3, 4, 11, 12, 13, 22, 111}.Select(Function(number) window.returnend(number)))
        End Using
    End Sub

    <Fact>
    Public Sub TheRealStartEndsNormallyAndWritesNothingWhenNothingIsDue()
        Dim dates As String() = {DateReminderTests.Day(50), "Coming", "3", "3", "F"}
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegTests.KeyPath)
            key.SetValue("dates", dates, RegistryValueKind.MultiString)
        End Using
        ' Mono keeps current-user keys under HOME/.mono/registry with the path lower-cased; this
        ' file holds the value just set.
        Dim file As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".mono/registry/CurrentUser/software/elrirel/date reminder/values.xml")
        Dim written As Date = IO.File.GetLastWriteTimeUtc(file)
        ' The pause puts any write made during the run in a later second, so even whole-second
        ' file times would show it.
        Threading.Thread.Sleep(1100)
        Using program As Process = Process.Start(New ProcessStartInfo("bash", IO.Path.Combine(IO.Path.GetDirectoryName(GetType(AutoReminderTests).Assembly.Location), "../../../../start.sh") & " AutoReminder") With {.UseShellExecute = False})
            Assert.True(program.WaitForExit(60000))
            Assert.Equal(0, program.ExitCode)
        End Using
        Assert.Equal(written, IO.File.GetLastWriteTimeUtc(file))
    End Sub
End Class
