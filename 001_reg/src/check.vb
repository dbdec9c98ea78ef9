''' <summary>
''' Classifies a stored licence key and returns a status string for register to act on, showing a
''' message box on most failures. Keys containing a dash are full keys. A 16-character full key
''' passes on a character-code checksum alone. A 22-character full key must also have characters 18
''' to 22 equal to the machine-bound code from generatekey.full. Keys without a dash are trial keys:
''' this reverses the layout generatekey.trial builds from the PC ID, a letter-shifted date and the
''' product initials. It reads the shared displayname and version fields, so register must set them
''' first.
''' </summary>
Module check
    Public Function check(ByVal storedkey As String) As String
        Dim keyok As String = "invalid"

        Try
            ' An empty key, which register writes for a new registry entry, returns none without
            ' showing a message.
            If storedkey = "" Then
                keyok = "none"
                Return keyok
            End If

            If storedkey.Contains("-") Then
                'checking full key
                Try
                    If storedkey.Length = 16 Then
                        Dim count As Integer
                        ' The character codes of all 16 characters, added to -748, must total 300,
                        ' so their raw sum must be 1048.
                        count = -748
                        For x = 1 To 16
                            Dim tmp = Asc(GetChar(storedkey, x))
                            count = count + tmp
                        Next
                        If count = 300 Then
                            ' This status differs from valid-full, and register returns True only
                            ' for valid-full and valid-trial.
                            keyok = "valid-full-new"
                            Return keyok
                        Else
                            MsgBox("Your product key is invalid (Error Code 2)", MsgBoxStyle.Critical, "")
                            keyok = "invalid-full-new"
                            Return keyok
                        End If
                    ElseIf storedkey.Length = 22 Then
                        Dim count As Integer
                        count = -748
                        ' Only the first 16 characters enter the checksum, and character 17 is
                        ' skipped.
                        For x = 1 To 16
                            Dim tmp = Asc(GetChar(storedkey, x))
                            count = count + tmp
                        Next
                        If count = 300 Then
                            Dim tmpcode As String
                            tmpcode = generatekey.full
                            ' generatekey.full returns characters 4 to 6 of the PC ID plus the
                            ' first two letters of displayname, uppercased, so the stored tail
                            ' must match in upper case.
                            If tmpcode = Mid(storedkey, 18, 5) Then
                                keyok = "valid-full"
                                Return keyok
                            Else
                                MsgBox("Your product key is invalid (Error Code 3)", MsgBoxStyle.Critical, "")
                                keyok = "invalid-full"
                                Return keyok
                            End If
                        Else
                            MsgBox("Your product key is invalid (Error Code 4)", MsgBoxStyle.Critical, "")
                            keyok = "invalid-full"
                            Return keyok
                        End If
                    Else
                        MsgBox("Your product key is invalid (Error Code 5)", MsgBoxStyle.Critical, "")
                        keyok = "invalid-full"
                        Return keyok
                    End If
                Catch ex As Exception
                    error_report.errors.handle_error(ex, displayname, version, "Unhandled Exception in full product licence check")
                    MsgBox("Your product key is invalid (Error Code 6)", MsgBoxStyle.Critical, "")
                    keyok = "invalid-full"
                    Return keyok
                End Try
            Else

                Try
                    If storedkey.Length = 16 Then
                        Dim idkey As String
                        Dim idkey35, comparison As String
                        Dim datestring As Integer
                        Dim ptodd, ptomonth, ptoyear As String
                        ' Characters 13 and 15 must equal the first two letters of displayname in
                        ' upper case, where generatekey.trial placed them.
                        If Mid(displayname, 1, 2).ToUpper = GetChar(storedkey, 13) & GetChar(storedkey, 15) Then


                            'checking trial key
                            idkey = serial.getpcid
                            idkey35 = Mid(idkey, 1, 6)
                            ' Odd positions 1 to 11 carry the first six PC ID characters, so a key
                            ' used on another machine fails here.
                            comparison = GetChar(storedkey, 1) & GetChar(storedkey, 3) & GetChar(storedkey, 5) & GetChar(storedkey, 7) & GetChar(storedkey, 9) & GetChar(storedkey, 11)
                            If idkey35 = comparison Then
                                Dim dateToday As Date = Date.Today
                                Dim datepurch As Date

                                ' The shifted ddMMyyyy digits come back in the order trial wrote
                                ' them: day from 16 and 4, month from 2 and 12, year from 8, 10, 6
                                ' and 14.
                                ptodd = GetChar(storedkey, 16) & GetChar(storedkey, 4)
                                ptomonth = GetChar(storedkey, 2) & GetChar(storedkey, 12)
                                ptoyear = GetChar(storedkey, 8) & GetChar(storedkey, 10) & GetChar(storedkey, 6) & GetChar(storedkey, 14)

                                ' Subtracting 17 undoes the digit-to-letter shift, e.g. 'A' (65)
                                ' back to '0' (48) and 'F' (70) back to '5' (53).
                                ptodd = Chr(Asc(GetChar(ptodd, 1)) - 17) & Chr(Asc(GetChar(ptodd, 2)) - 17)
                                ptomonth = Chr(Asc(GetChar(ptomonth, 1)) - 17) & Chr(Asc(GetChar(ptomonth, 2)) - 17)
                                ptoyear = Chr(Asc(GetChar(ptoyear, 1)) - 17) & Chr(Asc(GetChar(ptoyear, 2)) - 17) & Chr(Asc(GetChar(ptoyear, 3)) - 17) & Chr(Asc(GetChar(ptoyear, 4)) - 17)
                                ' The strings convert implicitly, so a non-digit or an impossible
                                ' date throws into the Catch below as invalid-trial.
                                datepurch = New Date(ptoyear, ptomonth, ptodd)
                                datestring = DateDiff("d", datepurch, dateToday)
                                ' Day 30 still passes with 0 days left, and a future start date
                                ' gives a negative difference and more than 30 days left.
                                If datestring <= 30 Then
                                    Dim response As MsgBoxResult
                                    response = MsgBox("You have " & 30 - datestring & " days left of your trial." & vbNewLine & "Do you wish to purchase the product now?", MsgBoxStyle.YesNo, "")
                                    If response = MsgBoxResult.No Then
                                        keyok = "valid-trial"
                                        Return keyok
                                    Else
                                        keyok = "purchase"
                                        Return keyok
                                    End If
                                Else
                                    MsgBox("Your 30 day trial has expired, please purchase the product", MsgBoxStyle.Exclamation, "")
                                    keyok = "finished-trial"
                                    Return keyok
                                End If
                            Else
                                MsgBox("Your product key is invalid (Error Code 7)", MsgBoxStyle.Critical, "")
                                keyok = "invalid-trial"
                                Return keyok
                            End If
                        Else
                            MsgBox("Your product key is invalid (Error Code 8)", MsgBoxStyle.Critical, "")
                            keyok = "invalid-trial"
                            Return keyok
                        End If
                    Else
                        MsgBox("Your product key is invalid (Error Code 9)", MsgBoxStyle.Critical, "")
                        keyok = "invalid-trial"
                        Return keyok
                    End If
                Catch ex As Exception
                    error_report.errors.handle_error(ex, displayname, version, "Unhandled Exception in trial product licence check")
                    MsgBox("Your product key is invalid (Error Code 9)", MsgBoxStyle.Critical, "")
                    keyok = "invalid-trial"
                    Return keyok
                End Try
            End If
        Catch ex As Exception
            ' Reached only for exceptions outside the inner handlers, and keyok stays invalid for
            ' the final Return.
            error_report.errors.handle_error(ex, displayname, version, "Unhandled Exception in product licence check")
            MsgBox("Error running licence check.  (Error Code 10)" & ex.Message)
            keyok = "invalid"
        End Try

        Return keyok
    End Function
End Module
