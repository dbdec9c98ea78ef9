' Keeps a list of dated events in one registry multi-string value and lets the user add, remove,
' list and search them. The value is a flat string array read as five-string records: the date as
' dd/MM/yyyy, the name, the days figure twice, and a T or F flag for events that repeat every
' year. The save and delete handlers each read the whole array, build a new one and write it back
' whole. Form1_Load seeds the value with a one-element placeholder when it is missing, and
' populate refills the delete list and the list view from it after every change. search_Click
' counts days to one-off dates and to the next occurrence of yearly dates, using returnend for
' anniversary ordinals, while two fields carry the column sort state so populate can re-apply it.
Imports Microsoft.Win32

Public Class Form1
    ''' <summary>
    ''' Header of the column last sorted by a click. It stays Nothing until the first column click,
    ''' and populate relies on that by falling back to column 0.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    Dim lvItem As ListViewItem
    ''' <summary>
    ''' Direction last applied by a column click: "&gt;" after an ascending sort and "&lt;" after a
    ''' descending one. It is Nothing before any click, which both the click handler and populate
    ''' treat as ascending.
    ''' </summary>
    Dim csortorder As String

    ''' <summary>
    ''' Opened writable because the load, save and delete handlers all call SetValue on it.
    ''' OpenSubKey returns Nothing when the key is absent, so the key must already exist before the
    ''' form loads, since every use of configloc here assumes it is set.
    ''' </summary>
    Private configloc As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\ElriRel\Date Reminder", True)
#Region "Title bar"
    ''' <summary>
    ''' Me.Close raises FormClosing, which stores the window position before the form goes away.
    ''' </summary>
    Private Sub ext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ext.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Minimizing leaves WindowState other than Normal, so a form closed while minimized keeps the
    ''' position saved on an earlier close.
    ''' </summary>
    Private Sub min_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles min.Click
        Me.WindowState = FormWindowState.Minimized

    End Sub

    ''' <summary>
    ''' The MouseEnter and MouseLeave handlers swap each button's picture between a hover image and
    ''' its normal one. Every Enter image is undone only by the matching Leave handler, so both must
    ''' be changed together.
    ''' </summary>
    Private Sub min_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles min.MouseEnter
        min.BackgroundImage = My.Resources.minover
    End Sub

    Private Sub ext_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ext.MouseEnter
        ext.BackgroundImage = My.Resources.xover

    End Sub

    Private Sub min_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles min.MouseLeave
        min.BackgroundImage = My.Resources.ming

    End Sub

    Private Sub ext_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ext.MouseLeave
        ext.BackgroundImage = My.Resources.xg

    End Sub
    ''' <summary>
    ''' Chooses the direction for the clicked column. The first click anywhere, or a click on a
    ''' different column, sorts ascending, and a repeat click on the same column flips the direction
    ''' recorded in csortorder. For example, clicking the same header three times gives ascending,
    ''' descending, ascending, and clicking another header after that starts it ascending again.
    ''' </summary>
    Private Sub eventview_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles eventview.ColumnClick
        ' Get the new sorting column.
        Dim new_sorting_column As ColumnHeader = eventview.Columns(e.Column)
        Dim sort_order As System.Windows.Forms.SortOrder

        If m_SortingColumn Is Nothing Then
            sort_order = System.Windows.Forms.SortOrder.Ascending
        Else

            ' Both headers come from the same eventview.Columns collection, so a repeat click on
            ' one header yields the same object as the stored one.
            If new_sorting_column.Equals(m_SortingColumn) Then

                If csortorder = ">" Then
                    sort_order = System.Windows.Forms.SortOrder.Descending
                Else
                    sort_order = System.Windows.Forms.SortOrder.Ascending
                End If

            Else
                sort_order = System.Windows.Forms.SortOrder.Ascending
            End If

        End If

        ' Save the new sorting column.
        m_SortingColumn = new_sorting_column

        ' The direction is kept as a one-character marker so that populate can rebuild the same
        ' sort after the list is refilled.
        If sort_order = System.Windows.Forms.SortOrder.Ascending Then
            csortorder = ">"
        Else
            csortorder = "<"
        End If

        ' Perform the sort.
        eventview.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        ' Sort reorders the rows already in the list using the comparer just assigned, and
        ' populate repeats the same two steps after refilling.
        eventview.Sort()

    End Sub

#End Region

    ''' <summary>
    ''' Restores the window position, makes sure the "dates" value exists and fills the list. The
    ''' seeding must come before populate, which reads the value and takes its Length.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' A Point compared with Nothing is compared with its default of (0,0), so a saved position
        ' at the screen origin counts as no saved position and the form keeps its starting
        ' location.
        If My.Settings.location <> Nothing Then
            Me.Location = My.Settings.location
        End If

        ' A one-element array holding an empty string stands for an empty store. Its Length of 1
        ' fails the Length > 4 test in every reader, so no record is read from it.
        Dim sdate(0) As String
        sdate(0) = ""
        ' Only a missing value is seeded, so records already stored are left as they are at
        ' start-up.
        If configloc.GetValue("dates") Is Nothing Then
            configloc.SetValue("dates", sdate, RegistryValueKind.MultiString)
        End If

        populate()
    End Sub

    ''' <summary>
    ''' search_Click checks the boxes in the order days, event, date and year and uses the first
    ''' that has text. Each click handler therefore blanks the boxes that would compete with the one
    ''' clicked, and the days box clears all three others.
    ''' </summary>
    Private Sub sdays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sdays.Click
        sdate.Text = ""
        syear.Text = ""
        sevent.Text = ""


    End Sub

    ''' <summary>
    ''' The year box is kept because a date plus a year together select the exact-date search. The
    ''' event and days boxes are cleared because search_Click would check them first.
    ''' </summary>
    Private Sub sdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sdate.Click
        sevent.Text = ""
        sdays.Text = ""

    End Sub

    ''' <summary>
    ''' The event search uses no other box, so all three others are cleared.
    ''' </summary>
    Private Sub sevent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sevent.Click
        sdays.Text = ""
        sdate.Text = ""
        syear.Text = ""


    End Sub

    ''' <summary>
    ''' The date box is kept so that year and date can be combined. The event and days boxes are
    ''' cleared because search_Click checks them before the year.
    ''' </summary>
    Private Sub syear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles syear.Click
        sevent.Text = ""
        sdays.Text = ""

    End Sub

    ''' <summary>
    ''' Rebuilds both the delete list and the list view from the stored records, then re-applies the
    ''' last column sort. It runs at load and after every save and delete, so both controls follow
    ''' the registry value.
    ''' </summary>
    Public Sub populate()

        deletelist.Items.Clear()
        eventview.Items.Clear()
        ' The array is read as records of five strings. col points at the last field of a record,
        ' so col - 4 is its date and col - 3 its name. With ten strings, col takes 4 and then 9,
        ' reading indices 0 to 4 and then 5 to 9, and stops at 14.
        Dim passdata As String() = configloc.GetValue("dates")

        ' Length > 4 means at least one full record. The one-element placeholder written at load,
        ' or after the last record is deleted, fails this test.
        If passdata.Length > 4 Then
            Dim col As Integer = 4
            Do While col < passdata.Length
                Dim eventname As String = passdata(col - 3)
                Dim eventdate As String = passdata(col - 4)

                ' Records with an empty name are skipped, so they show in neither control.
                If eventname <> "" Then
                    deletelist.Items.Add(eventname)

                    ' The row's first column is the name and its sub-item the date. That is why
                    ' populate maps a header titled Date to column index 1.
                    Dim lvItem As New ListViewItem(eventname)
                    lvItem.SubItems.Add(eventdate)
                    eventview.Items.Add(lvItem)
                End If
                col = col + 5
            Loop
        End If
        ' Clearing the combo box text leaves no event chosen, which Deletebutton_Click checks
        ' before removing anything.
        deletelist.TabIndex = 0
        deletelist.Text = ""


        Dim csort As SortOrder

        ' Nothing, as before any column click, falls through to ascending here.
        If csortorder = "<" Then
            csort = SortOrder.Descending
        Else
            csort = SortOrder.Ascending
        End If
        Dim scolumn As Integer
        ' Before the first column click m_SortingColumn is Nothing, so reading its Text throws and
        ' the catch falls back to the first column.
        Try
            If m_SortingColumn.Text = "Date" Then
                scolumn = 1
            Else
                scolumn = 0
            End If
        Catch ex As Exception
            scolumn = 0
        End Try

        ' The sort has to be applied again because the rows were just added in stored order.
        eventview.ListViewItemSorter = New ListViewComparer(scolumn, csort)
        eventview.Sort()


    End Sub

    ''' <summary>
    ''' Removes every stored record whose name equals the text in the delete list. It copies all
    ''' other named records into a new array, writes that back, then refreshes the controls through
    ''' populate.
    ''' </summary>
    Private Sub Deletebutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Deletebutton.Click

        If deletelist.Text = "" Then

            MsgBox("Error, please select an event to remove.", MsgBoxStyle.Exclamation, "Error")

        Else
            ' As in populate, c points at the last field of each five-string record. cu counts the
            ' strings copied into newpassdata so far.
            Dim passdata As String() = configloc.GetValue("dates")
            Dim c As Integer = 4
            Dim cu As Integer = 0
            Dim deleted As Boolean = False
            Dim newpassdata(0) As String

            If passdata.Length > 4 Then
                Do While c < passdata.Length
                    ' A record is kept when its name is non-empty and differs from the chosen
                    ' name. Records with an empty name are dropped, which compacts the store.
                    ' Because the test is by name, two records that share the chosen name are both
                    ' removed.
                    If passdata(c - 3) <> "" And passdata(c - 3) <> deletelist.Text Then
                        ' This flag records that at least one record was kept, not that one was
                        ' removed. When it stays False, the array written is the single-slot
                        ' placeholder.
                        deleted = True

                        cu = cu + 5
                        ' Each kept record grows the array by five. On the first one it grows from
                        ' the initial single slot to five, and that slot is then overwritten with
                        ' the date.
                        Array.Resize(newpassdata, cu)
                        newpassdata(cu - 5) = passdata(c - 4)
                        newpassdata(cu - 4) = passdata(c - 3)
                        newpassdata(cu - 3) = passdata(c - 2)
                        newpassdata(cu - 2) = passdata(c - 1)
                        newpassdata(cu - 1) = passdata(c - 0)
                    End If
                    c = c + 5
                Loop
            Else
                newpassdata(0) = ""
            End If
            If deleted = False Then
                ' When no record is kept the array still has its one initial slot. Setting it to
                ' an empty string makes the written value match the placeholder seeded at load.
                newpassdata(0) = ""
            End If
            ' The whole value is replaced, so afterwards the store holds exactly the kept records.
            configloc.SetValue("dates", newpassdata, RegistryValueKind.MultiString)
            populate()
            MsgBox("Event sucessfully removed")
        End If


    End Sub

    ''' <summary>
    ''' Runs one of five searches, chosen by the first filled box in this order: days ahead, event
    ''' name, day and month with or without a year, and year alone. Each matching record gets its
    ''' own message box. go becomes True when any message is shown, so the final not-found message
    ''' appears only when nothing matched. With every box empty, the method asks for input and exits
    ''' before that check.
    ''' </summary>
    Private Sub search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles search.Click
        Dim go As Boolean = False


        If sdays.Text <> "" Then
            ' Val reads the leading number of the text. Text with no leading digits gives 0, and
            ' the search then shows only events due today.
            Dim days As Integer = Val(sdays.Text)
            Dim today As String
            ' The "/" in the format is the culture's date separator, but only positions 1, 4 and 7
            ' are read, so the separator itself is never compared.
            today = System.DateTime.Now.ToString("dd/MM/yyyy")
            Dim passdata As String() = configloc.GetValue("dates")
            Dim d As Integer = 4

            If passdata.Length > 4 Then
                Do While d < passdata.Length

                    ' Only the exact flag "F" marks a one-off event. Any other flag value, "T"
                    ' included, takes the yearly branch below.
                    If passdata(d) = "F" Then

                        ' total starts at -1, so a record with an empty date fails the total >= 0
                        ' test and shows nothing.
                        Dim total As Integer = -1
                        Dim eventdate As String = passdata(d - 4)
                        If eventdate <> "" Then
                            ' Day, month and year are taken by fixed position, both from the
                            ' stored dd/MM/yyyy text and from today's text built the same way.
                            Dim cmonth As String = Mid(eventdate, 4, 2)
                            Dim cday As String = Mid(eventdate, 1, 2)
                            Dim cyear As String = Mid(eventdate, 7, 4)
                            Dim fyear As String = Mid(today, 7, 4)
                            Dim fmonth As String = Mid(today, 4, 2)
                            Dim fday As String = Mid(today, 1, 2)

                            ' The date is rebuilt as day, month name and year and parsed with
                            ' CDate. MonthName receives the two-digit month converted to a number,
                            ' so "03" gives the name of month 3 in the current culture. DateDiff
                            ' by day is negative for a past date; for example, today 15/08/2024
                            ' and an event on 20/08/2024 give 5.
                            Dim eventdue As Date = CDate(cday & " " & MonthName(cmonth) & ", " & cyear)
                            Dim fdate As Date = CDate(fday & " " & MonthName(fmonth) & ", " & fyear)
                            total = DateDiff(DateInterval.Day, fdate, eventdue)
                        End If
                        ' A one-off event is reported when it falls between today and the given
                        ' number of days ahead, inclusive. Past one-off events are never shown by
                        ' this search.
                        If total <= days Then
                            If total >= 0 Then
                                Dim edate As String = eventdate
                                Dim ename As String = passdata(d - 3)
                                ' The three messages differ only in wording: no count for today,
                                ' the singular for one day and the plural otherwise.
                                If total = 0 Then
                                    MsgBox(ename & " is today")
                                ElseIf total = 1 Then
                                    MsgBox(ename & " is on " & edate & " there is " & total & " day to go")
                                Else
                                    MsgBox(ename & " is on " & edate & " there are " & total & " days to go")
                                End If
                                go = True
                            End If
                        End If
                    Else

                        ' fyear ends up as the year of the next occurrence and cyear as the stored
                        ' year, both kept as text. Val converts them back to numbers whenever they
                        ' are compared or subtracted.
                        Dim fyear As String = ""
                        Dim cmonth As String = ""
                        Dim cday As String = ""
                        Dim cyear As String = ""
                        Dim total As Integer = -1
                        Dim eventdate As String = passdata(d - 4)

                        If eventdate <> "" Then
                            Dim realfdate As String = Mid(today, 1, 2)
                            Dim realfmonth As String = Mid(today, 4, 2)
                            Dim realfyear As String = Mid(today, 7, 4)
                            cyear = Mid(eventdate, 7, 4)
                            cmonth = Mid(eventdate, 4, 2)
                            cday = Mid(eventdate, 1, 2)

                            ' A yearly event counts toward its next occurrence. If today's month
                            ' is past the event month, or it is the same month and today's day is
                            ' past the event day, the occurrence falls next year. Otherwise it
                            ' falls this year, and today itself counts as this year. Both sides
                            ' are zero-padded two-digit strings, so string order matches numeric
                            ' order. For example, today 15/08/2024 and an event on 10/03/1990 give
                            ' 2025. An event whose stored year is still to come first falls in that
                            ' year. The stored date is moved on by whole years, so 29 February falls
                            ' on the 28th in a year without a 29th.
                            If realfmonth > cmonth Then
                                fyear = Val(realfyear) + 1

                            ElseIf realfmonth = cmonth And realfdate > cday Then
                                fyear = Val(realfyear) + 1
                            Else
                                fyear = realfyear
                            End If
                            If Val(cyear) > Val(fyear) Then fyear = cyear
                            Dim eventdue As Date = DateAdd(DateInterval.Year, Val(fyear) - Val(cyear), CDate(cday & " " & MonthName(cmonth) & ", " & cyear))
                            Dim fdate As Date = CDate(realfdate & " " & MonthName(realfmonth) & ", " & realfyear)
                            total = DateDiff(DateInterval.Day, fdate, eventdue)
                        End If
                        ' The next occurrence of a dated yearly event is today or later, so total
                        ' is zero or more here, and the >= 0 test only screens out records with no
                        ' date.
                        If total <= days Then
                            If total >= 0 Then
                                ' The shown date is built from the stored day and month and the
                                ' year of the next occurrence.
                                Dim edate As String = cday & "/" & cmonth & "/" & fyear
                                Dim ename As String = passdata(d - 3)
                                ' ndate is the number of whole years from the stored year to the
                                ' next occurrence, and 0 selects the plain wording. With an event
                                ' on 10/03/1990 and today 15/08/2024 it is 35, returnend gives
                                ' "35th", and the count is 207 days, so the message appears when
                                ' the days box is 207 or more.
                                Dim ndate As Integer = Val(fyear) - Val(cyear)
                                Dim nameend As String

                                If ndate = 0 Then
                                    nameend = ""
                                Else
                                    nameend = returnend(ndate)
                                End If

                                If nameend = "" Then
                                    If total = 0 Then
                                        MsgBox(ename & " is today")
                                    ElseIf total = 1 Then
                                        MsgBox(ename & " is on " & edate & " there is " & total & " day to go")
                                    Else
                                        MsgBox(ename & " is on " & edate & " there are " & total & " days to go")
                                    End If

                                Else

                                    If total = 0 Then
                                        ' The anniversary wording puts the ordinal first, as in
                                        ' "The 35th event of" followed by the name.
                                        MsgBox("The " & nameend & " event of " & ename & " is today")
                                    ElseIf total = 1 Then
                                        MsgBox("The " & nameend & " event of " & ename & " is on " & edate & " there is " & total & " day to go")

                                    Else
                                        MsgBox("The " & nameend & " event of " & ename & " is on " & edate & " there are " & total & " days to go")

                                    End If
                                End If
                                go = True
                            End If
                        End If

                    End If
                    ' Stepping by five moves d to the last field of the next record.
                    d = d + 5
                Loop
            End If

        ElseIf sevent.Text <> "" Then

            Dim today As String
            today = System.DateTime.Now.ToString("dd/MM/yyyy")
            Dim passdata As String() = configloc.GetValue("dates")
            Dim d As Integer = 4

            If passdata.Length > 4 Then
                Do While d < passdata.Length

                    ' Matching ignores case and accepts any part of the name, so "bir" finds
                    ' "Birthday".
                    If passdata(d - 3).ToUpper.Contains(sevent.Text.ToUpper) Then
                        If passdata(d) = "F" Then

                            Dim total As Integer = -1
                            Dim eventdate As String = passdata(d - 4)
                            If eventdate <> "" Then
                                Dim cmonth As String = Mid(eventdate, 4, 2)
                                Dim cday As String = Mid(eventdate, 1, 2)
                                Dim cyear As String = Mid(eventdate, 7, 4)

                                Dim fyear As String = Mid(today, 7, 4)
                                Dim fmonth As String = Mid(today, 4, 2)
                                Dim fday As String = Mid(today, 1, 2)

                                Dim eventdue As Date = CDate(cday & " " & MonthName(cmonth) & ", " & cyear)
                                Dim fdate As Date = CDate(fday & " " & MonthName(fmonth) & ", " & fyear)
                                total = DateDiff(DateInterval.Day, fdate, eventdue)
                            End If
                            ' Unlike the days search, there is no upper limit. A matching one-off
                            ' event in the future gets a day count, and one in the past is still
                            ' listed with its stored date.
                            If total >= 0 Then
                                Dim edate As String = eventdate
                                Dim ename As String = passdata(d - 3)

                                If total = 0 Then
                                    MsgBox(ename & " is today")
                                ElseIf total = 1 Then
                                    MsgBox(ename & " is on " & edate & " there is " & total & " day to go")
                                Else
                                    MsgBox(ename & " is on " & edate & " there are " & total & " days to go")
                                End If
                                go = True
                            Else
                                ' Past or undated one-off matches get the plain date message and
                                ' still count as found.
                                MsgBox(passdata(d - 3) & " is on " & passdata(d - 4))
                                go = True
                            End If

                        Else
                            Dim fyear As String = ""
                            Dim cmonth As String = ""
                            Dim cday As String = ""
                            Dim cyear As String = ""
                            Dim total As Integer = -1
                            Dim eventdate As String = passdata(d - 4)

                            If eventdate <> "" Then
                                Dim realfdate As String = Mid(today, 1, 2)
                                Dim realfmonth As String = Mid(today, 4, 2)
                                Dim realfyear As String = Mid(today, 7, 4)
                                cyear = Mid(eventdate, 7, 4)
                                cmonth = Mid(eventdate, 4, 2)
                                cday = Mid(eventdate, 1, 2)

                                If realfmonth > cmonth Then
                                    fyear = Val(realfyear) + 1
                                ElseIf realfmonth = cmonth And realfdate > cday Then
                                    fyear = Val(realfyear) + 1
                                Else
                                    fyear = realfyear
                                End If
                                If Val(cyear) > Val(fyear) Then fyear = cyear

                                Dim eventdue As Date = DateAdd(DateInterval.Year, Val(fyear) - Val(cyear), CDate(cday & " " & MonthName(cmonth) & ", " & cyear))
                                Dim fdate As Date = CDate(realfdate & " " & MonthName(realfmonth) & ", " & realfyear)
                                total = DateDiff(DateInterval.Day, fdate, eventdue)

                            End If
                            ' For a yearly event with a date, the next occurrence is today or
                            ' later, so the else branch below is reached only when the stored date
                            ' is empty.
                            If total >= 0 Then
                                Dim edate As String = cday & "/" & cmonth & "/" & fyear
                                Dim ename As String = passdata(d - 3)
                                Dim ndate As Integer = Val(fyear) - Val(cyear)
                                Dim nameend As String

                                If ndate = 0 Then
                                    nameend = ""

                                Else
                                    nameend = returnend(ndate)
                                End If

                                If nameend = "" Then
                                    If total = 0 Then
                                        MsgBox(ename & " is today")
                                    ElseIf total = 1 Then
                                        MsgBox(ename & " is on " & edate & " there is " & total & " day to go")

                                    Else
                                        MsgBox(ename & " is on " & edate & " there are " & total & " days to go")

                                    End If

                                Else
                                    If total = 0 Then
                                        MsgBox("The " & nameend & " event of " & ename & " is today")
                                    ElseIf total = 1 Then
                                        MsgBox("The " & nameend & " event of " & ename & " is on " & edate & " there is " & total & " day to go")

                                    Else
                                        MsgBox("The " & nameend & " event of " & ename & " is on " & edate & " there are " & total & " days to go")

                                    End If
                                End If
                                go = True
                            Else
                                MsgBox(passdata(d - 3) & " is on " & passdata(d - 4))
                                go = True
                            End If
                        End If
                    End If
                    d = d + 5
                Loop
            End If

            'On to the third search, searching by date. This one is a bit difficult because it takes into account MMYYYY OR just DD/MM.
        ElseIf sdate.Text <> "  /" Then
            ' Without a year, the box's day and month are compared with the first five characters
            ' of each stored date. Yearly and one-off events on that day of any year therefore
            ' both match.
            If syear.Text = "" Then
                'Different criteria for different searches, first search if it's a yearly event then weight against that.
                Dim today As String
                today = System.DateTime.Now.ToString("dd/MM/yyyy")
                Dim passdata As String() = configloc.GetValue("dates")
                Dim d As Integer = 4

                If passdata.Length > 4 Then
                    Do While d < passdata.Length
                        'OK, get event dates and compare in here, first of all comparing with yearly events and dates.
                        If Mid(passdata(d - 4), 1, 5) = sdate.Text Then
                            If passdata(d) = "F" Then

                                Dim total As Integer = -1
                                Dim eventdate As String = passdata(d - 4)
                                If eventdate <> "" Then
                                    Dim cmonth As String = Mid(eventdate, 4, 2)
                                    Dim cday As String = Mid(eventdate, 1, 2)
                                    Dim cyear As String = Mid(eventdate, 7, 4)

                                    Dim fyear As String = Mid(today, 7, 4)
                                    Dim fmonth As String = Mid(today, 4, 2)
                                    Dim fday As String = Mid(today, 1, 2)

                                    Dim eventdue As Date = CDate(cday & " " & MonthName(cmonth) & ", " & cyear)
                                    Dim fdate As Date = CDate(fday & " " & MonthName(fmonth) & ", " & fyear)
                                    total = DateDiff(DateInterval.Day, fdate, eventdue)
                                End If
                                ' A one-off match in the past is still listed, with its stored
                                ' date, by the else branch.
                                If total >= 0 Then
                                    Dim edate As String = eventdate
                                    Dim ename As String = passdata(d - 3)

                                    If total = 0 Then
                                        MsgBox(ename & " is today")
                                    ElseIf total = 1 Then
                                        MsgBox(ename & " is on " & edate & " there is " & total & " day to go")
                                    Else
                                        MsgBox(ename & " is on " & edate & " there are " & total & " days to go")
                                    End If
                                    go = True
                                Else
                                    MsgBox(passdata(d - 3) & " is on " & passdata(d - 4))
                                    go = True
                                End If

                            Else
                                'OK, here the search is for yearly dates. It is more difficult to search by finding the next available date, but this 'algorithm' makes this much easier.
                                Dim fyear As String = ""
                                Dim cmonth As String = ""
                                Dim cday As String = ""
                                Dim cyear As String = ""
                                Dim total As Integer = -1
                                Dim eventdate As String = passdata(d - 4)

                                If eventdate <> "" Then
                                    Dim realfdate As String = Mid(today, 1, 2)
                                    Dim realfmonth As String = Mid(today, 4, 2)
                                    Dim realfyear As String = Mid(today, 7, 4)
                                    cyear = Mid(eventdate, 7, 4)
                                    cmonth = Mid(eventdate, 4, 2)
                                    cday = Mid(eventdate, 1, 2)

                                    If realfmonth > cmonth Then
                                        fyear = Val(realfyear) + 1


                                    ElseIf realfmonth = cmonth And realfdate > cday Then
                                        fyear = Val(realfyear) + 1


                                    Else
                                        fyear = realfyear
                                    End If
                                    If Val(cyear) > Val(fyear) Then fyear = cyear

                                    Dim eventdue As Date = DateAdd(DateInterval.Year, Val(fyear) - Val(cyear), CDate(cday & " " & MonthName(cmonth) & ", " & cyear))
                                    Dim fdate As Date = CDate(realfdate & " " & MonthName(realfmonth) & ", " & realfyear)
                                    total = DateDiff(DateInterval.Day, fdate, eventdue)

                                End If
                                If total >= 0 Then
                                    Dim edate As String = cday & "/" & cmonth & "/" & fyear
                                    Dim ename As String = passdata(d - 3)
                                    Dim ndate As Integer = Val(fyear) - Val(cyear)
                                    Dim nameend As String

                                    If ndate = 0 Then
                                        nameend = ""

                                    Else
                                        nameend = returnend(ndate)
                                    End If

                                    If nameend = "" Then
                                        If total = 0 Then
                                            MsgBox(ename & " is today")
                                        ElseIf total = 1 Then
                                            MsgBox(ename & " is on " & edate & " there is " & total & " day to go")

                                        Else
                                            MsgBox(ename & " is on " & edate & " there are " & total & " days to go")

                                        End If

                                    Else
                                        If total = 0 Then
                                            MsgBox("The " & nameend & " event of " & ename & " is today")
                                        ElseIf total = 1 Then
                                            MsgBox("The " & nameend & " event of " & ename & " is on " & edate & " there is " & total & " day to go")

                                        Else
                                            MsgBox("The " & nameend & " event of " & ename & " is on " & edate & " there are " & total & " days to go")

                                        End If
                                    End If
                                    go = True
                                Else
                                    MsgBox(passdata(d - 3) & " is on " & passdata(d - 4))
                                    go = True
                                End If
                            End If
                        End If
                        d = d + 5
                    Loop


                End If

            Else 'OK, now search by year and the day date.

                Dim today As String
                today = System.DateTime.Now.ToString("dd/MM/yyyy")
                Dim passdata As String() = configloc.GetValue("dates")
                Dim d As Integer = 4

                If passdata.Length > 4 Then
                    Do While d < passdata.Length
                        'OK, get events using search syear so we don't have to weight and it corresponds to the years.
                        'Some code duplicating inside here, rather inefficient. I.e. checking for F, which is inherently useless after the first round it doconverting values.

                        If passdata(d - 4) = sdate.Text + "/" + syear.Text Then
                            ' Date and year together must equal the whole stored string. A yearly
                            ' event therefore matches only on the year it was stored with, not on
                            ' the year of a later occurrence.
                            If passdata(d) = "F" Then

                                Dim total As Integer = -1
                                Dim eventdate As String = passdata(d - 4)
                                If eventdate <> "" Then
                                    Dim cmonth As String = Mid(eventdate, 4, 2)
                                    Dim cday As String = Mid(eventdate, 1, 2)
                                    Dim cyear As String = Mid(eventdate, 7, 4)

                                    Dim fyear As String = Mid(today, 7, 4)
                                    Dim fmonth As String = Mid(today, 4, 2)
                                    Dim fday As String = Mid(today, 1, 2)

                                    Dim eventdue As Date = CDate(cday & " " & MonthName(cmonth) & ", " & cyear)
                                    Dim fdate As Date = CDate(fday & " " & MonthName(fmonth) & ", " & fyear)
                                    total = DateDiff(DateInterval.Day, fdate, eventdue)
                                End If
                                If total >= 0 Then
                                    Dim edate As String = eventdate
                                    Dim ename As String = passdata(d - 3)

                                    If total = 0 Then
                                        MsgBox(ename & " is today")
                                    ElseIf total = 1 Then
                                        MsgBox(ename & " is on " & edate & " there is " & total & " day to go")
                                    Else
                                        MsgBox(ename & " is on " & edate & " there are " & total & " days to go")
                                    End If
                                    go = True

                                Else
                                    MsgBox(passdata(d - 3) & " is on " & passdata(d - 4))
                                    go = True
                                End If

                            Else
                                Dim fyear As String = ""
                                Dim cmonth As String = ""
                                Dim cday As String = ""
                                Dim cyear As String = ""
                                Dim total As Integer = -1
                                Dim eventdate As String = passdata(d - 4)

                                If eventdate <> "" Then
                                    Dim realfdate As String = Mid(today, 1, 2)
                                    Dim realfmonth As String = Mid(today, 4, 2)
                                    Dim realfyear As String = Mid(today, 7, 4)
                                    cyear = Mid(eventdate, 7, 4)
                                    cmonth = Mid(eventdate, 4, 2)
                                    cday = Mid(eventdate, 1, 2)

                                    If realfmonth > cmonth Then
                                        fyear = Val(realfyear) + 1


                                    ElseIf realfmonth = cmonth And realfdate > cday Then
                                        fyear = Val(realfyear) + 1


                                    Else
                                        fyear = realfyear
                                    End If
                                    If Val(cyear) > Val(fyear) Then fyear = cyear

                                    Dim eventdue As Date = DateAdd(DateInterval.Year, Val(fyear) - Val(cyear), CDate(cday & " " & MonthName(cmonth) & ", " & cyear))
                                    Dim fdate As Date = CDate(realfdate & " " & MonthName(realfmonth) & ", " & realfyear)
                                    total = DateDiff(DateInterval.Day, fdate, eventdue)

                                End If
                                If total >= 0 Then
                                    Dim edate As String = cday & "/" & cmonth & "/" & fyear
                                    Dim ename As String = passdata(d - 3)
                                    Dim ndate As Integer = Val(fyear) - Val(cyear)
                                    Dim nameend As String

                                    If ndate = 0 Then
                                        nameend = ""

                                    Else
                                        nameend = returnend(ndate)
                                    End If

                                    If nameend = "" Then
                                        If total = 0 Then
                                            MsgBox(ename & " is today")
                                        ElseIf total = 1 Then
                                            MsgBox(ename & " is on " & edate & " there is " & total & " day to go")

                                        Else
                                            MsgBox(ename & " is on " & edate & " there are " & total & " days to go")

                                        End If

                                    Else
                                        If total = 0 Then
                                            MsgBox("The " & nameend & " event of " & ename & " is today")
                                        ElseIf total = 1 Then
                                            MsgBox("The " & nameend & " event of " & ename & " is on " & edate & " there is " & total & " day to go")

                                        Else
                                            MsgBox("The " & nameend & " event of " & ename & " is on " & edate & " there are " & total & " days to go")

                                        End If
                                    End If
                                    go = True
                                Else
                                    MsgBox(passdata(d - 3) & " is on " & passdata(d - 4))
                                    go = True
                                End If
                            End If
                        End If
                        d = d + 5
                    Loop


                End If
            End If

        Else
            'Add year only search here, code really needs to be restructured, it grew as I added more searches. Isn't very elegant!
            If syear.Text <> "" Then
                Dim today As String
                today = System.DateTime.Now.ToString("dd/MM/yyyy")
                Dim passdata As String() = configloc.GetValue("dates")
                Dim d As Integer = 4

                If passdata.Length > 4 Then
                    Do While d < passdata.Length
                        'OK, get events using search syear so we don't have to weight and it corresponds to the years.
                        'Some code duplicating inside here, rather inefficient. I.e. checking for F, which is inherently useless after the first round it doconverting values.


                        If Mid(passdata(d - 4), 7, 4) = syear.Text Then
                            If passdata(d) = "F" Then

                                Dim total As Integer = -1
                                Dim eventdate As String = passdata(d - 4)
                                If eventdate <> "" Then
                                    Dim cmonth As String = Mid(eventdate, 4, 2)
                                    Dim cday As String = Mid(eventdate, 1, 2)
                                    Dim cyear As String = Mid(eventdate, 7, 4)

                                    Dim fyear As String = Mid(today, 7, 4)
                                    Dim fmonth As String = Mid(today, 4, 2)
                                    Dim fday As String = Mid(today, 1, 2)

                                    Dim eventdue As Date = CDate(cday & " " & MonthName(cmonth) & ", " & cyear)
                                    Dim fdate As Date = CDate(fday & " " & MonthName(fmonth) & ", " & fyear)
                                    total = DateDiff(DateInterval.Day, fdate, eventdue)
                                End If
                                If total >= 0 Then
                                    Dim edate As String = eventdate
                                    Dim ename As String = passdata(d - 3)

                                    If total = 0 Then
                                        MsgBox(ename & " is today")
                                    ElseIf total = 1 Then
                                        MsgBox(ename & " is on " & edate & " there is " & total & " day to go")
                                    Else
                                        MsgBox(ename & " is on " & edate & " there are " & total & " days to go")
                                    End If
                                    go = True

                                Else
                                    MsgBox(passdata(d - 3) & " is on " & passdata(d - 4))
                                    go = True
                                End If

                            Else
                                Dim fyear As String = ""
                                Dim cmonth As String = ""
                                Dim cday As String = ""
                                Dim cyear As String = ""
                                Dim total As Integer = -1
                                Dim eventdate As String = passdata(d - 4)

                                If eventdate <> "" Then
                                    Dim realfdate As String = Mid(today, 1, 2)
                                    Dim realfmonth As String = Mid(today, 4, 2)
                                    Dim realfyear As String = Mid(today, 7, 4)
                                    cyear = Mid(eventdate, 7, 4)
                                    cmonth = Mid(eventdate, 4, 2)
                                    cday = Mid(eventdate, 1, 2)

                                    If realfmonth > cmonth Then
                                        fyear = Val(realfyear) + 1


                                    ElseIf realfmonth = cmonth And realfdate > cday Then
                                        fyear = Val(realfyear) + 1


                                    Else
                                        fyear = realfyear
                                    End If
                                    If Val(cyear) > Val(fyear) Then fyear = cyear

                                    Dim eventdue As Date = DateAdd(DateInterval.Year, Val(fyear) - Val(cyear), CDate(cday & " " & MonthName(cmonth) & ", " & cyear))
                                    Dim fdate As Date = CDate(realfdate & " " & MonthName(realfmonth) & ", " & realfyear)
                                    total = DateDiff(DateInterval.Day, fdate, eventdue)

                                End If
                                If total >= 0 Then
                                    Dim edate As String = cday & "/" & cmonth & "/" & fyear
                                    Dim ename As String = passdata(d - 3)
                                    Dim ndate As Integer = Val(fyear) - Val(cyear)
                                    Dim nameend As String

                                    If ndate = 0 Then
                                        nameend = ""

                                    Else
                                        nameend = returnend(ndate)
                                    End If

                                    If nameend = "" Then
                                        If total = 0 Then
                                            MsgBox(ename & " is today")
                                        ElseIf total = 1 Then
                                            MsgBox(ename & " is on " & edate & " there is " & total & " day to go")

                                        Else
                                            MsgBox(ename & " is on " & edate & " there are " & total & " days to go")

                                        End If

                                    Else
                                        If total = 0 Then
                                            MsgBox("The " & nameend & " event of " & ename & " is today")
                                        ElseIf total = 1 Then
                                            MsgBox("The " & nameend & " event of " & ename & " is on " & edate & " there is " & total & " day to go")

                                        Else
                                            MsgBox("The " & nameend & " event of " & ename & " is on " & edate & " there are " & total & " days to go")

                                        End If
                                    End If
                                    go = True
                                Else
                                    MsgBox(passdata(d - 3) & " is on " & passdata(d - 4))
                                    go = True
                                End If
                            End If
                        End If
                        d = d + 5
                    Loop


                End If

            Else
                ' With no search criteria the method exits here, so no not-found message follows.
                MsgBox("Please enter some details to search for")
                Exit Sub
            End If
        End If
        ' go stays False only when no branch showed a message.
        If go = False Then
            MsgBox("No events could be found that match your search")
        End If
    End Sub


    ''' <summary>
    ''' Builds the English ordinal for a whole number by appending st, nd, rd or th to its decimal
    ''' text. A number whose last two digits are 11, 12 or 13 takes th. Otherwise the last digit
    ''' decides: 1 gives st, 2 gives nd, 3 gives rd and any other digit gives th. For example, 21
    ''' gives "21st", 112 gives "112th" and 3 gives "3rd". The result is returned by assigning it to
    ''' the function name.
    ''' </summary>
    Function returnend(ByVal number As Integer) As String
        'Function used to return the ending of a number:
        Dim x As String
        x = CStr(number)
        Dim ending As String
        Dim endingnum As String

        If x.Length > 1 Then
            ' Mid from position Length - 1 for two characters takes the last two digits, so "112"
            ' yields "12".
            ending = Mid(x, x.Length - 1, 2)

            If ending = "11" Then
                returnend = x & "th"
            ElseIf ending = "12" Then
                returnend = x & "th"
            ElseIf ending = "13" Then
                returnend = x & "th"
            Else
                ' GetChar counts from 1, so position Length is the last character.
                endingnum = GetChar(x, x.Length)

                If endingnum = "1" Then
                    returnend = x & "st"
                    Exit Function
                ElseIf endingnum = "2" Then
                    returnend = x & "nd"
                    Exit Function
                ElseIf endingnum = "3" Then
                    returnend = x & "rd"
                    Exit Function
                Else
                    returnend = x & "th"
                    Exit Function
                End If
            End If
        Else
            ' A single-character number goes straight to the last-digit rule, since it cannot end
            ' in 11 to 13.
            endingnum = GetChar(x, x.Length)
            If endingnum = "1" Then
                returnend = x & "st"
                Exit Function
            ElseIf endingnum = "2" Then
                returnend = x & "nd"
                Exit Function
            ElseIf endingnum = "3" Then
                returnend = x & "rd"
                Exit Function
            Else
                returnend = x & "th"
                Exit Function
            End If
        End If

    End Function
    ''' <summary>
    ''' Checks that the text is a whole number in the 16-bit range -32768 to 32767. Every character
    ''' must be a digit, except that the first may be a plus or minus sign. n counts accepted
    ''' characters, and any other character returns False at once. An empty string runs no loop and
    ''' passes, since Val gives 0, which is why save_Click tests for empty text separately.
    ''' </summary>
    Private Function IsInteger(ByVal str As String) As Boolean
        Dim i As Byte
        Dim n As Byte
        Dim CH As Integer
        For i = 1 To Len(str)
            CH = Asc(Mid$(str, i, 1))
            ' Asc codes 48 to 57 are the digits 0 to 9, and the codes 43 and 45 tested for the
            ' first character are plus and minus.
            If CH > 47 And CH < 58 Then
                n = n + 1
            ElseIf i = 1 Then
                If CH <> 43 And CH <> 45 Then
                    IsInteger = False
                    Exit Function
                Else
                    n = n + 1
                End If
            Else
                IsInteger = False
                Exit Function
            End If
        Next i
        If n = Len(str) Then
            ' Val returns a Double, so a value such as 40000 is compared without overflowing and
            ' is rejected.
            If Val(str) > 32767 Or Val(str) < -32768 Then
                IsInteger = False

            Else
                IsInteger = True
            End If
        End If

    End Function

    ''' <summary>
    ''' Validates the days figure, the event name and the date, then rewrites the store and
    ''' refreshes the controls. The new record either replaces a same-named record in place, after
    ''' the user confirms, or is appended at the end. Nothing is written if any check fails or the
    ''' user declines to overwrite.
    ''' </summary>
    Private Sub save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles save.Click
        ' IsInteger accepts empty text, so the empty case is caught by the next branch. A failing
        ' or empty figure clears the box.
        If IsInteger(togo.Text) = False Then
            MsgBox("Error, please enter a valid number of days before you wish to be informed of the event", MsgBoxStyle.Exclamation, "Error")
            togo.Text = ""

        ElseIf togo.Text = "" Then

            MsgBox("Error, please enter a valid number of days before you wish to be informed of the event", MsgBoxStyle.Exclamation, "Error")
            togo.Text = ""

        ElseIf memo.Text = "" Then

            MsgBox("Error, please enter an event", MsgBoxStyle.Exclamation, "Error")

        Else
            Dim maximumdays As Integer

            Dim charnum As Integer = 1

            ' The mask "##/##/####" shows unfilled positions as spaces and leaves trailing ones out,
            ' so the text is padded to ten. All ten characters must be filled before the parts can be
            ' sliced by position.
            Do While charnum < 11
                Dim datechar As String = GetChar(datebox.Text.PadRight(10), charnum)
                If datechar = " " Then
                    MsgBox("Error, please enter a valid date, you can't have spaces please enter zero instead", MsgBoxStyle.Exclamation, "Error")
                    Exit Sub
                End If
                charnum = charnum + 1
            Loop

            ' The date is sliced by fixed positions from the dd/MM/yyyy text, so day, month and
            ' year come out as two, two and four characters.
            Dim cmonth As String = Mid(datebox.Text, 4, 2)
            Dim cday As String = Mid(datebox.Text, 1, 2)
            Dim cyear As String = Mid(datebox.Text, 7, 4)

            ' Comparing these strings with numbers converts them to numbers, so a month of "00"
            ' fails this test and "13" fails the third.
            If cmonth < 1 Then

                MsgBox("Error, please enter a valid date, the month must be between 01 and 12", MsgBoxStyle.Exclamation, "Error")

            ElseIf cday < 1 Then

                MsgBox("Error, please enter a valid date, the day can't be less than 01", MsgBoxStyle.Exclamation, "Error")

            ElseIf cmonth > 12 Then

                MsgBox("Error, please enter a valid date, the month must be between 01 and 12", MsgBoxStyle.Exclamation, "Error")

            Else
                ' The month is matched as text. A month outside the listed cases leaves
                ' maximumdays at 0, so every day then fails the check below.
                Select Case cmonth
                    Case "01"
                        maximumdays = 31
                    Case "02"
                        ' Not applies to the comparison before And and Or join the parts, which
                        ' gives the Gregorian rule: divisible by 4 and not by 100, or divisible by
                        ' 400. So 2024 and 2000 give 29 days, and 1900 gives 28.
                        If cyear Mod 4 = 0 And Not cyear Mod 100 = 0 Or cyear Mod 400 = 0 Then
                            maximumdays = 29
                        Else
                            maximumdays = 28
                        End If
                    Case "03"
                        maximumdays = 31
                    Case "04"
                        maximumdays = 30
                    Case "05"
                        maximumdays = 31
                    Case "06"
                        maximumdays = 30
                    Case "07"
                        maximumdays = 31
                    Case "08"
                        maximumdays = 31
                    Case "09"
                        maximumdays = 30
                    Case "10"
                        maximumdays = 31
                    Case "11"
                        maximumdays = 30
                    Case "12"
                        maximumdays = 31
                End Select
                ' For example, 31/04/2024 and 29/02/2023 both fail here.
                If cday > maximumdays Then
                    MsgBox("Error, please enter a valid date", MsgBoxStyle.Exclamation, "Error")
                Else


                    ' Uses the same five-string copy as Deletebutton_Click. Other named records
                    ' are carried over and empty-named records are dropped, and a record whose
                    ' name equals the new one is where the overwrite question is asked.
                    Dim passdata As String() = configloc.GetValue("dates")
                    Dim c As Integer = 4
                    Dim cu As Integer = 0
                    Dim overwrite As Boolean = False
                    Dim newpassdata(0) As String

                    If passdata.Length > 4 Then
                        Do While c < passdata.Length
                            If passdata(c - 3) <> "" Then
                                If passdata(c - 3) <> memo.Text Then
                                    cu = cu + 5
                                    Array.Resize(newpassdata, cu)
                                    newpassdata(cu - 5) = passdata(c - 4)
                                    newpassdata(cu - 4) = passdata(c - 3)
                                    newpassdata(cu - 3) = passdata(c - 2)
                                    newpassdata(cu - 2) = passdata(c - 1)
                                    newpassdata(cu - 1) = passdata(c - 0)
                                Else
                                    Dim answer As MsgBoxResult
                                    ' Yes puts the new record in the old one's place, keeping its
                                    ' position in the list. No exits without writing, so the store
                                    ' is unchanged.
                                    answer = MsgBox(memo.Text & " already exists, do you want to overwrite it?", MsgBoxStyle.YesNo)
                                    If answer = MsgBoxResult.Yes Then
                                        overwrite = True
                                        cu = cu + 5
                                        Array.Resize(newpassdata, cu)
                                        newpassdata(cu - 5) = datebox.Text
                                        newpassdata(cu - 4) = memo.Text
                                        ' The third and fourth fields are both set from the days
                                        ' box.
                                        newpassdata(cu - 3) = togo.Text
                                        newpassdata(cu - 2) = togo.Text
                                        ' Checked gives "T", which search_Click treats as yearly.
                                        ' Unchecked gives "F", the only flag it treats as one-off.
                                        If everyyear.Checked = True Then
                                            newpassdata(cu - 1) = "T"
                                        Else
                                            newpassdata(cu - 1) = "F"
                                        End If

                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                            c = c + 5
                        Loop

                    Else
                        ' With no records stored, the new one becomes the only record. overwrite
                        ' is set so that the block below does not append it a second time.
                        overwrite = True
                        cu = cu + 5
                        Array.Resize(newpassdata, cu)
                        newpassdata(cu - 5) = datebox.Text
                        newpassdata(cu - 4) = memo.Text
                        newpassdata(cu - 3) = togo.Text
                        newpassdata(cu - 2) = togo.Text
                        If everyyear.Checked = True Then
                            newpassdata(cu - 1) = "T"
                        Else
                            newpassdata(cu - 1) = "F"
                        End If
                    End If

                    ' overwrite False means no stored record carried the new name, so the record
                    ' is appended after all kept records.
                    If overwrite = False Then
                        cu = cu + 5
                        Array.Resize(newpassdata, cu)
                        newpassdata(cu - 5) = datebox.Text
                        newpassdata(cu - 4) = memo.Text
                        newpassdata(cu - 3) = togo.Text
                        newpassdata(cu - 2) = togo.Text
                        If everyyear.Checked = True Then
                            newpassdata(cu - 1) = "T"
                        Else
                            newpassdata(cu - 1) = "F"
                        End If
                    End If


                    ' Writing the whole array replaces the value. populate then shows the new list
                    ' with the last sort re-applied, and the input boxes are cleared for the next
                    ' entry.
                    configloc.SetValue("dates", newpassdata, RegistryValueKind.MultiString)
                    MsgBox(memo.Text & " has been successfully added")
                    populate()
                    datebox.Text = ""
                    memo.Text = ""
                    togo.Text = ""
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Answers window message &amp;H84 itself with the result 2 and does not pass it on. Every
    ''' other message goes to the base form, which still has to handle them for the form to paint
    ''' and respond.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        If m.Msg = &H84 Then
            m.Result = New IntPtr(2)
        Else
            MyBase.WndProc(m)
        End If

    End Sub

    ''' <summary>
    ''' Stores the position only in the normal state, because a minimized or maximized form's
    ''' Location is not where it sits when restored. Form1_Load reads the stored position back on
    ''' the next start.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.location = Me.Location
        End If

    End Sub
End Class
