' Builds machine identifiers: getpcid turns the first non-empty network adapter MAC address
' reported by WMI into a letter string with a fixed suffix, and getwinid reads the Windows product
' ID from the registry. Both functions swallow exceptions and fall back to a fixed or empty
' string.
Imports System.Management
Imports Microsoft.Win32

Module serial
    Public Function getpcid() As String
        Try
            Dim mgmtClass As ManagementClass

            mgmtClass = New ManagementClass("Win32_NetworkAdapterConfiguration")

            Dim moc As ManagementObjectCollection
            Dim mo As ManagementObject
            Dim cardid As String
            Dim i As Integer

            moc = mgmtClass.GetInstances
            cardid = ""

            For Each mo In moc
                If Not mo("MacAddress") = Nothing Then
                    cardid = mo("MacAddress").ToString
                    Exit For
                End If
            Next

            Dim firstname As String = ""
            Dim ascCode As Integer

            ' Each character is shifted up by 17 and kept only if it lands in A to Z (65 to 90),
            ' so digit '0' (48) gives 'A', 'F' (70) gives 'W', ':' (58) gives 'K'.
            For i = 1 To cardid.Length
                Dim tempa As String = GetChar(cardid, i)
                Dim tempb As String = Chr(Asc(tempa) + 17)
                tempb.ToUpper()
                ascCode = Asc(tempb)
                If ascCode > 64 And ascCode < 91 Then firstname = firstname + tempb
            Next

            Return firstname + "DKE895F3G"
        Catch ex As Exception

        End Try

        ' Reached only when an exception occurs, so the suffix alone is returned.
        Return "DKE895F3G"
    End Function

    Public Function getwinid() As String

        Dim sKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion", False)
        Dim id As String = ""

        Try
            id = sKey.GetValue("ProductId").ToString
        Catch ex As Exception

        End Try

        Return id
    End Function
End Module
