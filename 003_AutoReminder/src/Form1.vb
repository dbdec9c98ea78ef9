''' <summary>
''' When the form loads, this checks dated events stored in the current user's registry, reminds
''' about those that are close, and then ends the application. The "dates" value is a multi-string
''' list read as records of five entries: a dd/MM/yyyy date, a name, the current reminder threshold
''' in days, a default threshold, and a flag where "F" marks a one-off date and anything else a
''' yearly date. Form1_Load makes sure the value exists and calls search. search walks the records,
''' shows a message box or Dialog1 for each record that is due, and changes thresholds in the array.
''' Any changes are saved in one registry write at the end, and returnend supplies the ordinal used
''' for yearly anniversaries.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Opened writable because search and Form1_Load both write the "dates" value through this key,
    ''' which every registry access in the class uses.
    ''' </summary>
    Dim configloc As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\ElriRel\Date Reminder", True)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' For each record, search counts the days until its date and compares them with the threshold
    ''' at place - 2. A count from zero up to that threshold raises a reminder, and the user's
    ''' answer then moves the threshold. The default at place - 1 is put back once a date is far
    ''' ahead or has passed.
    ''' </summary>
    Private Sub search()
        'load the dates
        Dim modif As Boolean = False
        ' Fixed-width day, month and year, so Mid can take them from positions 1, 4 and 7 below.
        Dim today As String = Date.Now.ToString("dd/MM/yyyy")
        Dim dates() As String = configloc.GetValue("dates")
        ' place points at the flag, the fifth entry of each record, so the record's other fields
        ' sit at place - 4 to place - 1.
        Dim place As Integer = 4

        ' Fewer than five entries means no full record, as in the one-element value Form1_Load
        ' creates, so nothing is read or written.
        If dates.Length > 4 Then
            Do
                ' One-off dates: the days are counted to the stored date itself, with no rolling
                ' into a later year.
                If dates(place) = "F" Then
                    'check if it is in the float check, compare eithinf
                    Dim daydiff As Integer = -1
                    Dim datestr As String = dates(place - 4)
                    Dim todaydate As Date

                    ' An empty date leaves daydiff at -1, which matches none of the branches
                    ' below, so that record is never changed.
                    If datestr <> "" Then
                        Dim dateexp As Date


                        Dim daynow As String = Mid(today, 1, 2)
                        Dim monthnow As String = Mid(today, 4, 2)
                        Dim yearnow As String = Mid(today, 7, 4)

                        Dim year As String = Mid(datestr, 7, 4)
                        Dim month As String = Mid(datestr, 4, 2)
                        Dim day As String = Mid(datestr, 1, 2)

                        ' The date is rebuilt as text such as "25 December, 2024" and turned into
                        ' a Date by the assignment.
                        dateexp = day & " " & MonthName(month) & ", " & year

                        'get todays date
                        todaydate = daynow & " " & MonthName(monthnow) & ", " & yearnow
                        ' Positive while the date is still ahead; for example, today 20/12/2024
                        ' and date 25/12/2024 give 5.
                        daydiff = DateDiff(DateInterval.Day, todaydate, dateexp)
                    End If

                    ' Val gives 0 for a threshold that is not a number, so such a record is
                    ' reminded of only on the day itself.
                    If daydiff <= Val(dates(place - 2)) Then
                        'reminder
                        If daydiff >= 0 Then
                            Dim dateexpreal As String = datestr
                            Dim dateexpname As String
                            Dim says As Boolean = False

                            dateexpname = dates(place - 3)

                            ' On the day itself only a message box is shown, and the threshold
                            ' becomes -1, so no reminder follows until the default is put back.
                            If daydiff = 0 Then
                                MsgBox(dateexpname & " is today", MsgBoxStyle.OkOnly, "Auto Reminder")
                                dates(place - 2) = "-1"
                                modif = True
                                says = True
                           ElseIf daydiff = 1 Then
                                Dialog1.messagelabel.Text = dateexpname & " is on " & dateexpreal & " there is " & daydiff & " day to go"
                                ' The selector starts one below today's count, so accepting it
                                ' unchanged brings the reminder back on the next day's run: 5 days
                                ' left stores 4, and tomorrow 4 <= 4.
                                Dialog1.numberselecter.Value = daydiff - 1
                            Else
                                Dialog1.messagelabel.Text = dateexpname & " is on " & dateexpreal & " there are " & daydiff & " days to go"
                                Dialog1.numberselecter.Value = daydiff - 1
                            End If

                            If says = False Then
                                ' The dialog is made 30 wider than the message label when the
                                ' label is wider than 281; otherwise it uses a width of 323.
                                If Dialog1.messagelabel.Width > 281 Then
                                    Dialog1.Width = Dialog1.messagelabel.Width + 30
                                Else
                                    Dialog1.Width = 323
                                End If

                                Dim ret As DialogResult
                                ' OK stores the chosen number as the new threshold, and Ignore
                                ' stores -1 to silence this date. Any other result leaves the
                                ' threshold as it is, so the same reminder shows again on the next
                                ' run.
                                ret = Dialog1.ShowDialog()
                                If ret = Windows.Forms.DialogResult.OK Then
                                    dates(place - 2) = Dialog1.numberselecter.Value
                                    modif = True
                                ElseIf ret = Windows.Forms.DialogResult.Ignore Then
                                    dates(place - 2) = "-1"
                                    modif = True
                                End If
                            End If
                        ElseIf daydiff < -1 Then
                            'change dates as passed
                            modif = True
                            ' A one-off date more than a day past gets its default threshold back.
                            dates(place - 2) = dates(place - 1)
                        End If
                    ElseIf daydiff > 300 Then
                        'change date assume new year
                        modif = True
                        ' Above the threshold and more than 300 days away, the default threshold
                        ' is restored, which re-arms a record that was set to -1.
                        dates(place - 2) = dates(place - 1)
                    End If
                Else
                    'if it is not in the float check, compare here
                    Dim nextyear As String = ""
                    ' Yearly dates: the next occurrence on or after today is used. The stored year
                    ' matters only as the first occurrence when it is still to come, and for the
                    ' anniversary count.
                    Dim datestr As String = dates(place - 4)
                    Dim dateexpreal As String = ""
                    Dim dateexpmonth As String = ""
                    Dim dateexpday As String = ""
                    Dim dateexpyear As String = ""
                    Dim daydiff As Integer = -1

                    If datestr <> "" Then
                        Dim todayday As String = Mid(today, 1, 2)
                        Dim todaymonth As String = Mid(today, 4, 2)
                        Dim todayyear As String = Mid(today, 7, 4)
                        Dim dateexp As Date
                        Dim todaydate As Date


                        'get exp date
                        dateexpyear = Mid(datestr, 7, 4)
                        dateexpmonth = Mid(datestr, 4, 2)
                        dateexpday = Mid(datestr, 1, 2)

                        ' These zero-padded two-digit strings compare in numeric order. If the
                        ' month or day has passed this year, the next year's date is used. The
                        ' same day stays in this year and gives 0. A stored year still to come is
                        ' the first occurrence.
                        If todaymonth > dateexpmonth Then
                            nextyear = Val(todayyear) + 1
                        ElseIf todaymonth = dateexpmonth And todayday > dateexpday Then
                            nextyear = Val(todayyear) + 1
                        Else
                            nextyear = todayyear
                        End If
                        If Val(dateexpyear) > Val(nextyear) Then nextyear = dateexpyear

                        'exp date change, by whole years, so 29 February falls on the 28th in a
                        'year without a 29th
                        dateexp = DateAdd(DateInterval.Year, Val(nextyear) - Val(dateexpyear), CDate(dateexpday & " " & MonthName(dateexpmonth) & ", " & dateexpyear))

                        'get todays date
                        todaydate = todayday & " " & MonthName(todaymonth) & ", " & todayyear
                        ' For a non-empty date this is never negative, because dateexp is today or
                        ' later.
                        daydiff = DateDiff(DateInterval.Day, todaydate, dateexp)
                    End If

                    'do the calc
                    If daydiff <= Val(dates(place - 2)) Then
                        'reminder
                        If daydiff >= 0 Then
                            ' The date shown carries the occurrence year, not the stored one.
                            dateexpreal = dateexpday & "/" & dateexpmonth & "/" & nextyear
                            Dim dateexpname As String
                            Dim anniversary As Integer

                            dateexpname = dates(place - 3)
                            ' This is the count of years since the stored year. For example, today
                            ' 20/12/2024 and event 05/01/2000 gives nextyear 2025, anniversary 25,
                            ' "25th" and 16 days to go. When it is 0, the message has no ordinal.
                            anniversary = Val(nextyear) - Val(dateexpyear)
                            Dim anniversarytext As String

                            If anniversary = 0 Then
                                anniversarytext = ""
                            Else
                                ' For example, 21 gives "21st".
                                anniversarytext = returnend(anniversary)
                            End If

                            Dim says As Boolean = False

                            ' The same messages as for one-off dates, with "The 25th event of" in
                            ' front when there is an anniversary.
                            If anniversarytext = "" Then
                                If daydiff = 0 Then
                                    MsgBox(dateexpname & " is today", MsgBoxStyle.OkOnly, "Auto Reminder")
                                    dates(place - 2) = "-1"
                                    modif = True
                                    says = True
                                ElseIf daydiff = 1 Then
                                    Dialog1.messagelabel.Text = dateexpname & " is on " & dateexpreal & " there is " & daydiff & " day to go"
                                    Dialog1.numberselecter.Value = daydiff - 1
                                Else
                                    Dialog1.messagelabel.Text = dateexpname & " is on " & dateexpreal & " there are " & daydiff & " days to go"
                                    Dialog1.numberselecter.Value = daydiff - 1
                                End If
                            Else
                                If daydiff = 0 Then
                                    MsgBox("The " & anniversarytext & " event of " & dateexpname & " is today", MsgBoxStyle.OkOnly, _
                                           "Auto Reminder")
                                    says = True
                                    dates(place - 2) = "-1"
                                    modif = True
                                ElseIf daydiff = 1 Then
                                    Dialog1.messagelabel.Text = "The " & anniversarytext & " event of " & dateexpname & " is on " & _
                                    dateexpreal & " there is " & daydiff & " day to go"
                                    Dialog1.numberselecter.Value = daydiff - 1
                                Else
                                    Dialog1.messagelabel.Text = "The " & anniversarytext & " event of " & dateexpname & " is on " & _
                                                                dateexpreal & " there are " & daydiff & " days to go"
                                    Dialog1.numberselecter.Value = daydiff - 1
                                End If
                            End If

                            If says = False Then
                                If Dialog1.messagelabel.Width > 281 Then
                                    Dialog1.Width = Dialog1.messagelabel.Width + 30
                                Else
                                    Dialog1.Width = 323
                                End If

                                ' The result is handled the same way as for one-off dates.
                                Dim n As DialogResult = Dialog1.ShowDialog()
                                If n = Windows.Forms.DialogResult.OK Then
                                    dates(place - 2) = Dialog1.numberselecter.Value
                                    modif = True
                                ElseIf n = Windows.Forms.DialogResult.Ignore Then
                                    dates(place - 2) = "-1"
                                    modif = True
                                End If
                            End If
                        ElseIf daydiff < -1 Then
                            'change the date in future
                            modif = True
                            dates(place - 2) = dates(place - 1)
                        End If
                    ElseIf daydiff > 300 Then
                        'change date assume new year
                        modif = True
                        ' Right after an occurrence the next one is about a year away, so this
                        ' restores the default threshold that the day's -1 or the dialog had
                        ' lowered.
                        dates(place - 2) = dates(place - 1)
                    End If
                End If

                ' Moves to the next record's flag. The loop ends once place reaches the end of the
                ' array, so trailing entries short of a full record are skipped.
                place += 5
            Loop Until place >= dates.Length

            If modif = True Then
                ' Writes the whole array back as a multi-string, replacing the stored value, so
                ' every record keeps its position.
                configloc.SetValue("dates", dates, Microsoft.Win32.RegistryValueKind.MultiString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the English ordinal suffix. Numbers ending in 11, 12 or 13 get "th"; otherwise the last
    ''' digit picks "st", "nd", "rd" or "th". For example, 112 gives "112th" and 22 gives "22nd".
    ''' </summary>
    Public Function returnend(ByVal number As Integer) As String
        Dim num As String = number
        Dim last As String
        Dim checknum As String

        If num.Length > 1 Then
            ' Mid starting at position Length - 1 for two characters takes the last two digits,
            ' such as "13" from "113".
            last = Mid(num, num.Length - 1, 2)

            If last = "11" Then
                Return num & "th"
            ElseIf last = "12" Then
                Return num & "th"
            ElseIf last = "13" Then
                Return num & "th"
            Else
                checknum = GetChar(num, num.Length)

                If checknum = "1" Then
                    Return num & "st"
                ElseIf checknum = "2" Then
                    Return num & "nd"
                ElseIf checknum = "3" Then
                    Return num & "rd"
                Else
                    Return num & "th"
                End If
            End If
        Else
            ' A one-digit number is its own last digit, so 1, 2 and 3 get "st", "nd" and "rd" and
            ' the rest get "th".
            last = GetChar(num, num.Length)

            If last = "1" Then
                Return num & "st"
            ElseIf last = "2" Then
                Return num & "nd"
            ElseIf last = "3" Then
                Return num & "rd"
            Else
                Return num & "th"
            End If
        End If

    End Function

    ''' <summary>
    ''' Creates the "dates" value with a single empty entry when it is missing, then runs search and
    ''' ends the application.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'check if the reminder is set up if not install it
        Dim dates(0) As String
        dates(0) = ""

        If configloc.GetValue("dates") Is Nothing Then
            configloc.SetValue("dates", dates, Microsoft.Win32.RegistryValueKind.MultiString)
            ' Execution carries on past this call, and search then sees a single entry and changes
            ' nothing.
            Application.Exit()
        End If
        search()
        Application.Exit()
    End Sub

End Class
