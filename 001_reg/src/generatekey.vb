''' <summary>
''' Builds the two key forms that check validates, both tied to the machine through serial.getpcid
''' and to the product through the shared displayname. full returns the short code expected after
''' the dash of a 22-character key. trial returns a 16-character key embedding the PC ID, today's
''' date and the product initials. On an exception each shows a message and returns an empty string.
''' </summary>
Module generatekey
    Public Function full() As String
        Try
            Dim key As String
            Dim idkey As String = serial.getpcid
            key = Mid(idkey, 4, 3) & Mid(displayname, 1, 2)
            key = key.ToUpper
            Return key
        Catch ex As Exception
            MsgBox("Error generating full licence. (Error Code 11)" & ex.Message, , "")
            Return ""
        End Try
    End Function

    Public Function trial() As String
        Try
            Dim key As String
            Dim idkey As String = serial.getpcid
            Dim currentdate As String
            currentdate = Format(Now, "ddMMyyyy")

            Dim encryptdate As String
            encryptdate = ""
            For y = 1 To currentdate.Length
                ' Adding 17 maps each digit to a capital, '0' (48) to 'A' (65) through '9' to 'J',
                ' so all eight pass the 65 to 90 filter.
                Dim testletter As String = Chr(Asc(GetChar(currentdate, y)) + 17)
                testletter.ToUpper()
                Dim testcode As Integer = Asc(testletter)
                If testcode > 64 And testcode < 91 Then
                    encryptdate = encryptdate & testletter
                End If
            Next

            Dim ID1 As String = displayname
            ' These positions must stay in step with the decoding in check.
            key = GetChar(idkey, 1) & GetChar(encryptdate, 3) & GetChar(idkey, 2) & GetChar(encryptdate, 2) & GetChar(idkey, 3) & GetChar(encryptdate, 7) & GetChar(idkey, 4) & GetChar(encryptdate, 5) & GetChar(idkey, 5) & GetChar(encryptdate, 6) & GetChar(idkey, 6) & GetChar(encryptdate, 4) & GetChar(ID1, 1) & GetChar(encryptdate, 8) & GetChar(ID1, 2) & GetChar(encryptdate, 1)

            key = key.ToUpper
            Return key
        Catch ex As Exception
            MsgBox("Error generating trial licence. (Error Code 12)" & ex.Message, , "")
            Return ""
        End Try
    End Function

End Module
