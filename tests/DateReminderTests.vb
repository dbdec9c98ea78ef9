''' <summary>
''' Opens Date Reminder's Form1 on records stored directly in the registry and drives its controls
''' as a user would. The tests then check the message boxes Dialogs collects, the list view and the
''' stored array. Open writes the records and shows the form, and Stored reads the value back. Day
''' and LeapDay build dates relative to today, so the expected days to go hold on any run;
''' AutoReminderTests uses them too. Dialogs answers each message box with OK unless its Reply is
''' changed.
''' </summary>
Public Class DateReminderTests
    ''' <summary>Creates the key as register does, stores the events and opens Form1 behind the licence window.</summary>
    Private Function Open(ParamArray dates As String()) As Date_Reminder.Form1
        ' The records are written before the form exists because Form1 lists them as it opens; the
        ' write replaces anything an earlier test stored.
        Registry.CurrentUser.CreateSubKey(RegTests.KeyPath).SetValue("dates", dates, RegistryValueKind.MultiString)
        Dim window As New Date_Reminder.Form1
        window.Show()
        Return window
    End Function

    Private Function Stored() As String()
        Return Registry.CurrentUser.OpenSubKey(RegTests.KeyPath).GetValue("dates")
    End Function

    ''' <summary>
    ''' Gives dates in the dd/MM/yyyy form that records and messages use; Day(3) is three days from
    ''' today and Day(-1) is yesterday.
    ''' </summary>
    Public Shared Function Day(ByVal days As Integer) As String
        Return Date.Today.AddDays(days).ToString("dd/MM/yyyy")
    End Function

    ''' <summary>A yearly event on 29 February, stored four to seven years before its next occurrence, which is the 28th in a year
    ''' without a 29th; and the message that reports it.</summary>
    Public Shared Function LeapDay() As (Stored As String, Message As String)
        ' Finds the year of the next 28/29 February still to come: from March on that is next
        ' year, and in January or February it is this year.
        Dim year As Integer = If(Date.Today.Month > 2, Date.Today.Year + 1, Date.Today.Year)
        ' Subtracting year Mod 4 lands on a multiple of four, four to seven years back: year Mod 4
        ' = 0 gives year - 4, and year Mod 4 = 3 gives year - 7.
        Dim stored As Integer = year - 4 - year Mod 4
        ' AddYears moves 29 February to the 28th in a year without a 29th, which is the count the
        ' tests expect Form1 to make. days is never negative, since the occurrence is this
        ' February or later.
        Dim days As Integer = (New Date(stored, 2, 29).AddYears(year - stored) - Date.Today).Days
        ' The gap is 4 to 7 years, so th is always the right ending. The message still names 29/02
        ' of the target year, and 0 and 1 days read "is today" and "1 day".
        Return ("29/02/" & stored, "The " & (year - stored) & "th event of Leap " &
                If(days = 0, "is today", "is on 29/02/" & year & If(days = 1, " there is 1 day", " there are " & days & " days") & " to go"))
    End Function

    Private Function Names(ByVal window As Date_Reminder.Form1) As String()
        ' Takes the first-column texts in the order the list view shows them.
        Return window.eventview.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray()
    End Function

    <Fact>
    Public Sub StartListsTheStoredEvents()
        Using window As Date_Reminder.Form1 = Open("25/12/2020", "Xmas", "5", "5", "T", "01/01/2030", "Trip", "3", "3", "F")
            ' Both the list view and deletelist are expected in name order, Trip before Xmas, not
            ' in stored order.
            Assert.Equal({"Trip", "Xmas"}, Names(window))
            ' The second column shows the date exactly as it was stored.
            Assert.Equal("01/01/2030", window.eventview.Items(0).SubItems(1).Text)
            Assert.Equal({"Trip", "Xmas"}, window.deletelist.Items.Cast(Of String).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub SaveAddsAnEventWithItsFiveFields()
        Using dialogs As New Dialogs, window As Date_Reminder.Form1 = Open("25/12/2020", "Xmas", "5", "5", "T")
            window.datebox.Text = "10/03/2030"
            window.memo.Text = "Dentist"
            window.togo.Text = "4"
            window.everyyear.Checked = False
            window.save.PerformClick()
            Assert.Equal({"Dentist has been successfully added"}, dialogs.Messages)
            ' The new record is appended after the existing one, with the days value written twice
            ' and F because everyyear was cleared.
            Assert.Equal({"25/12/2020", "Xmas", "5", "5", "T", "10/03/2030", "Dentist", "4", "4", "F"}, Stored())
            ' The list is rebuilt after the save, again in name order.
            Assert.Equal({"Dentist", "Xmas"}, Names(window))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheEventByName()
        Using dialogs As New Dialogs, window As Date_Reminder.Form1 = Open("25/12/2020", "Xmas", "5", "5", "T", "01/01/2030", "Trip", "3", "3", "F")
            window.deletelist.Text = "Xmas"
            ' Removal goes by the name chosen in deletelist and takes all five fields of that
            ' record with it.
            window.Deletebutton.PerformClick()
            Assert.Equal({"Event sucessfully removed"}, dialogs.Messages)
            Assert.Equal({"01/01/2030", "Trip", "3", "3", "F"}, Stored())
            Assert.Equal({"Trip"}, Names(window))
        End Using
    End Sub

    <Fact>
    Public Sub SearchWithinDaysReportsAnEventWithItsDaysToGo()
        Using dialogs As New Dialogs, window As Date_Reminder.Form1 = Open(Day(3), "Trip", "1", "1", "F", Day(9), "Later", "1", "1", "F")
            ' Only events within 5 days are reported: Trip at 3 days is, and Later at 9 is not, so
            ' one message is expected.
            window.sdays.Text = "5"
            window.search.PerformClick()
            Assert.Equal({"Trip is on " & Day(3) & " there are 3 days to go"}, dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AColumnClickSortsTheListAndASecondClickReversesIt()
        Using window As Date_Reminder.Form1 = Open("05/01/2031", "Alpha", "1", "1", "T", "20/12/2030", "Beta", "1", "1", "T", "01/06/2030", "Gamma", "1", "1", "T")
            ' Column 1 is the date, and the expected Gamma, Beta, Alpha follows the real dates;
            ' sorting the text would put Alpha's 05/01 between 01/06 and 20/12.
            Dialogs.Raise(window.eventview, "OnColumnClick", New ColumnClickEventArgs(1))
            Assert.Equal({"Gamma", "Beta", "Alpha"}, Names(window))
            ' A second click on the same column reverses the order.
            Dialogs.Raise(window.eventview, "OnColumnClick", New ColumnClickEventArgs(1))
            Assert.Equal({"Alpha", "Beta", "Gamma"}, Names(window))
        End Using
    End Sub

    <Fact>
    Public Sub TheTitleBarPicturesMinimiseAndCloseAndTheNextWindowOpensWhereThisOneWas()
        ' The window is not in a Using block because ext's click disposes it.
        Dim window As Date_Reminder.Form1 = Open("")
        window.Location = New Drawing.Point(120, 80)
        Dialogs.Raise(window.ext, "OnClick", EventArgs.Empty)
        Assert.True(window.IsDisposed)
        ' Minimising needs a window manager: one runs for this part alone.
        Dim manager As Process = Process.Start("openbox")
        Try
            ' The next window is expected to open where the closed one stood, so the position must
            ' survive from one window to the next.
            Using again As Date_Reminder.Form1 = Open("")
                Assert.Equal(New Drawing.Point(120, 80), again.Location)
                ' Minimising may not take effect at once, so the click is repeated and messages
                ' are pumped for up to 100 rounds of 50 ms.
                For wait As Integer = 1 To 100
                    Dialogs.Raise(again.min, "OnClick", EventArgs.Empty)
                    Application.DoEvents()
                    If again.WindowState = FormWindowState.Minimized Then Exit For
                    Threading.Thread.Sleep(50)
                Next
                Assert.Equal(FormWindowState.Minimized, again.WindowState)
            End Using
        Finally
            ' Killing the manager in Finally stops it outliving the test, whether the test passes
            ' or fails.
            manager.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub SaveChecksDaysNameAndDateInTheirOrder()
        ' Open("") stores a single empty string, yet at the end the stored value is expected to
        ' hold only the two saved records.
        Using dialogs As New Dialogs, window As Date_Reminder.Form1 = Open("")
            ' Each entry is days, name and date, and every entry but the last two is refused with
            ' the message for the first check it fails.
            For Each entry As String() In {({"x", "Party", "10/03/2030"}), ({"", "Party", "10/03/2030"}), ({"3", "", "10/03/2030"}),
                                            ({"3", "Party", "10/0 /2030"}), ({"3", "Party", "10/03/20"}), ({"3", "Party", "10/00/2030"}), ({"3", "Party", "10/13/2030"}),
                                            ({"3", "Party", "00/03/2030"}), ({"3", "Party", "29/02/1900"}), ({"3", "Leap2000", "29/02/2000"}),
                                            ({"3", "Leap2024", "29/02/2024"})}
                window.togo.Text = entry(0)
                window.memo.Text = entry(1)
                window.datebox.Text = entry(2)
                ' Nothing is cleared between saves, so each entry sets all three fields.
                window.save.PerformClick()
            Next
            Dim days As String = "Error, please enter a valid number of days before you wish to be informed of the event"
            Dim month As String = "Error, please enter a valid date, the month must be between 01 and 12"
            ' "x" and an empty days box both give the days message, and "10/0 /2030" and
            ' "10/03/20" the spaces message. Month 00 or 13 gives the month message and day 00 the
            ' day message. 29/02/1900 gives the plain date message, since 1900 has no 29 February.
            Assert.Equal({days, days, "Error, please enter an event",
                          "Error, please enter a valid date, you can't have spaces please enter zero instead",
                          "Error, please enter a valid date, you can't have spaces please enter zero instead", month, month,
                          "Error, please enter a valid date, the day can't be less than 01", "Error, please enter a valid date",
                          "Leap2000 has been successfully added", "Leap2024 has been successfully added"}, dialogs.Messages)
            ' everyyear is left as a new window has it, and both accepted saves are stored with T.
            Assert.Equal({"29/02/2000", "Leap2000", "3", "3", "T", "29/02/2024", "Leap2024", "3", "3", "T"}, Stored())
        End Using
    End Sub

    <Fact>
    Public Sub SavingAnExistingNameAsksBeforeItOverwrites()
        ' Reply No answers the overwrite question for the first save, so nothing is written.
        Using dialogs As New Dialogs With {.Reply = DialogResult.No}, window As Date_Reminder.Form1 = Open("25/12/2020", "Xmas", "5", "5", "T", "01/01/2030", "Trip", "3", "3", "F")
            window.datebox.Text = "24/12/2030"
            window.memo.Text = "Xmas"
            window.togo.Text = "2"
            window.everyyear.Checked = False
            window.save.PerformClick()
            Assert.Equal({"Xmas already exists, do you want to overwrite it?"}, dialogs.Messages)
            Assert.Equal("25/12/2020", Stored()(0))
            dialogs.Reply = DialogResult.Yes
            window.save.PerformClick()
            Assert.Equal("Xmas has been successfully added", dialogs.Messages.Last())
            ' After Yes, the Xmas record is replaced where it stood, first in the array, rather
            ' than appended as a second one.
            Assert.Equal({"24/12/2030", "Xmas", "2", "2", "F", "01/01/2030", "Trip", "3", "3", "F"}, Stored())
        End Using
    End Sub

    <Fact>
    Public Sub EachSearchKindFindsAYearlyEventAtItsNextOccurrence()
        ' An occurrence 5 days ahead of a record 12 years earlier gives "12th" and "5 days" in
        ' each message.
        Dim occurrence As Date = Date.Today.AddDays(5)
        Dim stored As String = occurrence.AddYears(-12).ToString("dd/MM/yyyy")
        Dim found As String = "The 12th event of Anniversary is on " & occurrence.ToString("dd/MM/yyyy") & " there are 5 days to go"
        Using dialogs As New Dialogs, window As Date_Reminder.Form1 = Open(stored, "Anniversary", "1", "1", "T", "01/01/2000", "Other", "1", "1", "F")
            ' A lower-case part of the name is expected to find Anniversary.
            window.sevent.Text = "anniv"
            window.search.PerformClick()
            window.sevent.Text = ""
            ' Left(stored, 5) is the dd/MM part; next syear adds the stored year, and then sdate
            ' is cleared to search by year alone.
            window.sdate.Text = Left(stored, 5)
            window.search.PerformClick()
            window.syear.Text = Right(stored, 4)
            window.search.PerformClick()
            window.sdate.Text = ""
            window.search.PerformClick()
            window.syear.Text = ""
            ' With every search box empty, the form asks for details instead of searching.
            window.search.PerformClick()
            window.sevent.Text = "nothing like it"
            window.search.PerformClick()
            ' Whichever box matched, the yearly event is reported at its next occurrence, not its
            ' stored date, and Other never appears.
            Assert.Equal({found, found, found, found, "Please enter some details to search for",
                          "No events could be found that match your search"}, dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub EachSearchKindCountsAYearlyEventOn29FebruaryToThe28thInOtherYears()
        Dim leap As (Stored As String, Message As String) = LeapDay()
        Using dialogs As New Dialogs, window As Date_Reminder.Form1 = Open(leap.Stored, "Leap", "1", "1", "T")
            ' 400 days always reaches the next occurrence, which is at most a year away.
            window.sdays.Text = "400"
            window.search.PerformClick()
            window.sdays.Text = ""
            window.sevent.Text = "Leap"
            window.search.PerformClick()
            window.sevent.Text = ""
            ' 29/02 is expected to find the record even in a year when the occurrence falls on the
            ' 28th.
            window.sdate.Text = "29/02"
            window.search.PerformClick()
            window.syear.Text = Right(leap.Stored, 4)
            window.search.PerformClick()
            window.sdate.Text = ""
            window.search.PerformClick()
            ' All five searches are expected to give the same message, counted to the 28th where
            ' there is no 29th.
            Assert.Equal(Enumerable.Repeat(leap.Message, 5), dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ReturnEndGivesEnglishOrdinals()
        ' returnend is called on a window that is never shown.
        Using window As New Date_Reminder.Form1
            Assert.Equal({"1st", "2nd", "3rd", "4th", "11th", "12th", "13th", "22nd", "111th"},
                         {1, 2, 3, 4, 11, 12, 13, 22, 111}.Select(Function(number) window.returnend(number)))
        End Using
    End Sub
End Class
