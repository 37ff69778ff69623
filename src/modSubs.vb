''' <summary>
''' Extracts a bracketed ID from the end of a title and turns a TimeSpan into text. TimeSpanToString
''' reads the shared TimeFormat setting on each call and sends the span to one of four private
''' formatters, which match the TimeFormats samples by index.
''' </summary>
Module modSubs

    Public Function ExtractID(ByVal strTitle As String) As String
        Dim x As Integer
        Dim strID As String

        ' InStrRev finds the last "[", so for "Task [42]" x is 6 and only the final bracket group
        ' is used.
        x = InStrRev(strTitle, "[")
        If x = 0 Then
            ' A title with no "[" gives the string "0" rather than an empty ID.
            Return "0"
        End If

        strID = Mid(strTitle, x + 1)
        ' Only trailing "]" characters are trimmed, so any text after the closing bracket stays in
        ' the result.
        strID = strID.TrimEnd("]"c)
        Return strID
    End Function

    Public Function TimeSpanToString(ByVal tSpan As TimeSpan) As String
        Select Case TimeFormat
            Case 0
                Return TimeFormat0(tSpan)
            Case 1
                Return TimeFormat1(tSpan)
            Case 2
                Return TimeFormat2(tSpan)
            Case 3
                Return TimeFormat3(tSpan)
            ' Any TimeFormat value outside 0 to 3 falls back to the day-based style.
            Case Else
                Return TimeFormat0(tSpan)
        End Select
    End Function

    Private Function TimeFormat0(ByVal tSpan As TimeSpan) As String
        Dim sResult As String = ""
        Dim iDays As Integer
        Dim iHours As Integer
        Dim iMinutes As Integer
        Dim iSeconds As Integer

        iDays = tSpan.Days
        iHours = tSpan.Hours
        iMinutes = tSpan.Minutes
        iSeconds = tSpan.Seconds

        ' Zero parts are skipped, so 1d 0h 5m 0s gives "1d 5m " with a trailing space, and a zero
        ' span gives an empty string.
        If iDays > 0 Then
            sResult &= CStr(iDays) & "d "
        End If

        If iHours > 0 Then
            sResult &= CStr(iHours) & "h "
        End If

        If iMinutes > 0 Then
            sResult &= CStr(iMinutes) & "m "
        End If

        If iSeconds > 0 Then
            sResult &= CStr(iSeconds) & "s"
        End If

        Return sResult

    End Function

    Private Function TimeFormat1(ByVal tSpan As TimeSpan) As String
        Dim sResult As String = ""

        Dim iHours As Integer
        Dim iMinutes As Integer
        Dim iSeconds As Integer

        ' Days fold into hours, so 1 day 2 hours shows as "26h".
        iHours = tSpan.Hours + (tSpan.Days * 24)
        iMinutes = tSpan.Minutes
        iSeconds = tSpan.Seconds

        If iHours > 0 Then
            sResult &= CStr(iHours) & "h "
        End If

        If iMinutes > 0 Then
            sResult &= CStr(iMinutes) & "m "
        End If

        If iSeconds > 0 Then
            sResult &= CStr(iSeconds) & "s"
        End If

        Return sResult

    End Function

    Private Function TimeFormat2(ByVal tSpan As TimeSpan) As String
        Dim sResult As String = ""

        Dim iHours As Integer
        Dim iMinutes As Integer
        Dim iSeconds As Integer

        iHours = tSpan.Hours + (tSpan.Days * 24)
        iMinutes = tSpan.Minutes
        iSeconds = tSpan.Seconds

        ' Seconds appear only when the span is under a minute and are dropped otherwise, so 1h 0m
        ' 30s gives "1h ".
        If iHours = 0 And iMinutes = 0 Then
            Return CStr(iSeconds) & "s"
        End If

        If iHours > 0 Then
            sResult &= CStr(iHours) & "h "
        End If

        If iMinutes > 0 Then
            sResult &= CStr(iMinutes) & "m "
        End If

        Return sResult
    End Function
    Private Function TimeFormat3(ByVal tSpan As TimeSpan) As String
        Dim sResult As String = ""

        Dim iHours As Integer
        Dim iMinutes As Integer
        Dim iSeconds As Integer

        iHours = tSpan.Hours + (tSpan.Days * 24)
        iMinutes = tSpan.Minutes
        iSeconds = tSpan.Seconds

        If iHours = 0 And iMinutes = 0 Then
            Return CStr(iSeconds) & "s"
        End If

        If iHours > 0 Then
            sResult = CStr(iHours) & ":"
        Else
            sResult = "0:"
        End If

        ' Minutes are padded to two digits, so 26h 5m gives "26:05" and 7m gives "0:07".
        sResult &= Format(iMinutes, "00")

        Return sResult
    End Function

End Module
