Imports System.NET
Module MyFunction

    ''' <summary>
    ''' One shared generator, so quick repeated calls don't reuse a seed.
    ''' </summary>
    Private rand As New Random

    Public Sub ShowError(ByVal err As String)
        MsgBox(err, vbExclamation + vbOKOnly, "เกิดข้อผิดพลาด")
    End Sub

    Public Sub ShowAlert(ByVal err As String)
        MsgBox(err, vbInformation + vbOKOnly, "แจ้งเตือน")

    End Sub

    Public Function ShowConfirm(ByVal msg As String) As MsgBoxResult
        Return MsgBox(msg, vbInformation + vbYesNo, "ยืนยันเพื่อดำเนินการต่อไป")
    End Function

    Public Function ShowConfirmCancel(ByVal msg As String) As MsgBoxResult
        Return MsgBox(msg, vbInformation + vbYesNoCancel, "ยืนยันเพื่อดำเนินการต่อไป")
    End Function

    Public Function RandomCleanColor() As Color
        Dim c(2) As Integer
        For i As Integer = 0 To 2
            ' The upper bound is exclusive, so each channel is 153 to 254 and colours stay light.
            c(i) = rand.Next(153, 255)
            If (i > 0) Then
                ' Only neighbouring channels must differ, so red and blue may still match.
                While (c(i) = c(i - 1))
                    c(i) = rand.Next(153, 255)
                End While
            End If
        Next
        Return Color.FromArgb(c(0), c(1), c(2))
    End Function

    Public Function ConvertToDatabaseTableName(ByVal str As String)
        str = str.Replace("-", "_")
        Return str.ToLower
    End Function

    Public Function CalculateWidthOfItemInParent(ByVal pw_width As Integer, ByVal pw_padding As Integer, ByVal cw_width As Integer, ByVal cw_margin As Integer) As Integer

        Dim PW_MAX As Integer = pw_width - pw_padding - 20
        If PW_MAX < 0 Then Return cw_width
        'find width of each region

        Dim cw As Integer = cw_width + cw_margin
        Dim pw As Integer = PW_MAX
        Dim n As Integer = 0

        ' With strict >, an exact fit leaves one full slot over, with a ratio of 1.
        While (pw > cw)
            pw -= cw
            n += 1
        End While
        Dim pw_aw_ratio As Double = pw / cw
        Console.WriteLine("pw/aw = {0}", pw_aw_ratio)
        ' A remainder of at least 0.8 of a slot adds one more item, and each item shrinks to fit.
        ' A parent narrower than one slot still holds one item, shrunk to its width.
        ' For example, PW_MAX 480 and cw 110 give n 4, remainder 40 and width 110.
        If (pw_aw_ratio >= 0.8) OrElse n = 0 Then n += 1
        Dim nw As Double = (PW_MAX / n) - cw_margin
        Console.WriteLine("PW_MAX={0}, cw={1}, pw={2}, n={3}, new_width={4}", PW_MAX, cw, pw, n, nw)

        Return nw
    End Function

End Module
