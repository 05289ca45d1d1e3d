''' <summary>
''' A form that, when reset, turns the current date and the machine's host name into encoded text
''' and stores it with SaveSetting under the "Magte"/"Oin" section, then ends the program.
''' btnReset_Click builds yyyyMMdd strings for today and the previous day and hands them to
''' RegWrite. RegWrite calls CreateID, ChangeHex, AlphaShift and HostNameGet in a fixed order. None
''' of these helpers return a value. Each one leaves its result in a public field (Ret_Base16,
''' Rec_Locate, Ret_HostName, RetPrdID), so every result must be read before the next helper call
''' overwrites it. The other buttons only end the program or open a help file.
''' </summary>
Public Class CodeReset
    ''' <summary>
    ''' Output of ChangeHex. It is cleared and rebuilt on every call, so it holds only the most
    ''' recent conversion.
    ''' </summary>
    Public Ret_Base16 As String = ""
    ''' <summary>
    ''' Output of AlphaShift. RegWrite prefixes it with "Z" or "R" before storing it.
    ''' </summary>
    Public Rec_Locate As String = ""        '========UP 10/13
    ''' <summary>
    ''' Output of HostNameGet: one "S"-prefixed hex group per host-name character, last character
    ''' first.
    ''' </summary>
    Public Ret_HostName As String = ""      '========UP 10/13
    ''' <summary>
    ''' Set by RegWrite to the CreateID result that it also stores under "Iste".
    ''' </summary>
    Public ProductID1 As String = ""        '========UP 10/22
    Public ProductID2 As String = ""        '========UP 10/22
    Public ProductID3 As String = ""        '========UP 10/22
    ''' <summary>
    ''' Output of CreateID. It is read immediately after each CreateID call.
    ''' </summary>
    Public RetPrdID As String = ""          '========UP 10/22
    ''' <summary>
    ''' Set by RegWrite to the same "Z"-prefixed text that it stores under "Wklt".
    ''' </summary>
    Public LimDate1 As String = ""          '========UP 10/27
    Public LimDate2 As String = ""          '========UP 10/27
    Public LimDate3 As String = ""          '========UP 10/27
    ''' <summary>
    ''' Set by RegWrite to the same "R"-prefixed text that it stores under "Rcdt".
    ''' </summary>
    Public RctDate1 As String = ""          '========UP 10/27
    Public RctDate2 As String = ""          '========UP 10/27
    Public RctDate3 As String = ""          '========UP 10/27
    Public HostName1 As String = ""         '========UP 10/27
    Public NGPass As String = "BADID"
    Dim ctCreate As DateTime = "#2013/10/22 12:00:00#"

    Private Sub CodeReset_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Fixes the client area at 750 by 480 pixels each time the form loads.
        Me.ClientSize = New System.Drawing.Size(750, 480)

    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click

        ' Tells the user that the ID will be cleared and the program will end. The message is
        ' shown before any value is written.
        MsgBox("IDをクリアして、プログラムを終了します。")
        Dim Flag As String = ""        '===============UP 10/14

        Dim DateNow As DateTime
        Dim DateLimit As DateTime
        Dim SaveToday As String
        Dim SaveLimit As String


        DateNow = Now
        ' The second date is exactly one day before now, so DateLimit always falls in the previous
        ' day, month or year when now is the first of one.
        DateLimit = DateAdd(DateInterval.Day, -1, DateNow)
        ' Zero-pads month and day to two digits, giving an 8-digit yyyyMMdd string. For example,
        ' month 3 becomes Right("03", 2) = "03" and month 11 becomes Right("011", 2) = "11".
        SaveToday = Year(DateNow) & Strings.Right("0" & Month(DateNow), 2) & Strings.Right("0" & DateAndTime.Day(DateNow), 2)
        SaveLimit = Year(DateLimit) & Strings.Right("0" & Month(DateLimit), 2) & Strings.Right("0" & DateAndTime.Day(DateLimit), 2)
        '================DOWN 10/29
        RegWrite(CStr(DateNow), SaveToday, SaveLimit, "0")
        '================UP 10/29

        Try
            End
        Catch ex As Exception                    '===================UP 09/18

        End Try

    End Sub

    '================DOWN 10/27
    Private Sub RegWrite(DateTime As String, DateToday As String, DateLimit As String, TempFlag As String)
        ' Writes four values in turn: "Iste" (encoded ID), "Wklt" (today plus the previous day),
        ' "Rcdt" (today twice) and "Hnst" (host name). Each value is copied out of a shared field
        ' immediately after the helper that fills it runs.
        Dim Flag As String
        ' The date string passed in is converted back to DateTime implicitly. TNo 2 picks the
        ' "Z1…X2…" layout and the +2 letter shift inside CreateID.
        CreateID(DateTime, TNo:=2)
        SaveSetting("Magte", "Oin", "Iste", RetPrdID)       '=======UP 10/20
        ProductID1 = RetPrdID                   '=======UP 10/20
        ' The two 8-digit strings are joined as text, not added, giving a 16-digit number. With a
        ' four-digit year it stays below 2^53, so the Double holds it exactly before hex
        ' conversion.
        ChangeHex(CDbl(DateToday + DateLimit))
        ' Shift 2 with order "O" puts odd positions first, then even positions, both reading left
        ' to right.
        AlphaShift(Ret_Base16, 2, "O")
        SaveSetting("Magte", "Oin", "Wklt", "Z" & Rec_Locate)  '=======UP 10/13
        LimDate1 = "Z" & Rec_Locate               '=======UP 10/27
        ' Today's string repeated twice forms the second 16-digit value.
        ChangeHex(CDbl(DateToday + DateToday))
        ' Shift 3 with a type other than "O" reads both the odd and the even positions right to
        ' left.
        AlphaShift(Ret_Base16, 3, "D")
        SaveSetting("Magte", "Oin", "Rcdt", "R" & Rec_Locate)  '=======UP 10/13
        RctDate1 = "R" & Rec_Locate               '=======UP 10/27
        ' Must run after the date values are stored, because it calls ChangeHex and overwrites
        ' Ret_Base16.
        HostNameGet()                           '=======UP 10/13
        ' Flag is always "E" here, so the stored host value starts "X0E" or "X1E".
        Flag = "E"                              '=======UP 10/14
        '======================DOWN 10/29
        If CDbl(TempFlag) = 1 Then
            ' Chosen only when TempFlag converts to 1. btnReset_Click passes "0", so the "X0"
            ' branch runs from there. A non-numeric TempFlag makes CDbl throw.
            SaveSetting("Magte", "Oin", "Hnst", "X1" & Flag & Ret_HostName) '=======UP 10/20  '=====UP 10/14
        Else
            SaveSetting("Magte", "Oin", "Hnst", "X0" & Flag & Ret_HostName)
        End If
        '======================UP 10/29

    End Sub
    '================UP 10/27

    '================DOWN 10/15
    Private Sub HostNameGet()
        ' Slot 0 of BScript collects the result, while slots 1 to 50 each hold one character of
        ' the host name.
        Dim LoopCnt As Integer
        ' Uses the local machine's DNS host name.
        Dim x As String = System.Net.Dns.GetHostName
        Dim BScript(50) As String
        LoopCnt = 0
        For LoopCnt = 0 To 50
            BScript(LoopCnt) = ""
        Next LoopCnt
        For LoopCnt = 1 To Len(x)
            ' Stops at 50 characters so a longer name cannot index past BScript(50). Any
            ' characters after the 50th are ignored.
            If LoopCnt = 51 Then Exit For
            BScript(LoopCnt) = Mid(x, LoopCnt, 1)
        Next
        ' Walks backwards, skipping empty slots, so characters are encoded last to first. For the
        ' name "AB": 'B' gives 66+2=68, which is hex "44", and 'A' gives 65+1=66, which is hex
        ' "42", so the result is "S44S42".
        For LoopCnt = 50 To 1 Step -1
            If BScript(LoopCnt) <> "" Then
                ' Adding the position makes the same letter encode differently at different
                ' places. Abs keeps the code non-negative before the conversion.
                ChangeHex(Math.Abs(Asc(BScript(LoopCnt))) + LoopCnt)
                BScript(0) = BScript(0) & "S" + Ret_Base16
            End If
        Next
        Ret_HostName = BScript(0)

    End Sub
    '===============UP 10/15

    Private Sub ChangeHex(ByVal NumData As Double)
        ' Converts a non-negative whole number to uppercase hex with no leading zeros. The result
        ' goes into Ret_Base16.
        Dim LoopCnt1 As Integer
        Dim LoopCnt2 As Integer
        Dim SCCode(15) As Double
        Dim Srcode As Object
        Dim BaseCode As String = "0123456789ABCDEF"

        Ret_Base16 = ""
        ' SCCode holds the powers of 16, starting at 16^0 = 1.
        SCCode(0) = 1
        LoopCnt1 = 0
        ' Builds powers until one exceeds NumData, and LoopCnt2 ends as the digit count. For 99:
        ' the powers are 1, 16, 256, and 256 > 99 stops the loop with LoopCnt2 = 2. An input of 0
        ' still yields one digit, "0". NumData must stay below 16^15 or the index passes
        ' SCCode(15).
        Do
            LoopCnt1 = LoopCnt1 + 1
            LoopCnt2 = LoopCnt1
            SCCode(LoopCnt1) = SCCode(LoopCnt1 - 1) * 16
        Loop Until SCCode(LoopCnt1) > NumData
        ' Emits digits from the highest power down. For 99: Int(99/16) = 6 gives "6", the
        ' remainder is 3 which gives "3", so the result is "63".
        For LoopCnt1 = 1 To LoopCnt2
            Srcode = SCCode(LoopCnt2 - LoopCnt1)
            Ret_Base16 = Ret_Base16 & Mid(BaseCode, Int(NumData / Srcode) + 1, 1)
            NumData = NumData - Int(NumData / Srcode) * Srcode
        Next

    End Sub
    '=============DOWN 10/13
    Private Sub AlphaShift(ByVal RawString As String, ByVal ShiftNo As Integer, ByVal ChType As String)
        ' BScript has slots 0 to 30, so RawString may be at most 30 characters. Slot 0 accumulates
        ' the reordered output.
        Dim BScript(30) As String
        Dim LoopCnt As Integer
        LoopCnt = 0
        Rec_Locate = ""
        For LoopCnt = 0 To 30
            BScript(LoopCnt) = ""
        Next LoopCnt
        For LoopCnt = 1 To Len(RawString)
            BScript(LoopCnt) = Mid(RawString, LoopCnt, 1)
            ' Only the letters A to X (codes 65 to 88) are shifted. Digits pass through unchanged.
            ' With shift 2, "1A2B" becomes "1C2D".
            If Asc(BScript(LoopCnt)) >= 65 And Asc(BScript(LoopCnt)) <= 88 Then
                BScript(LoopCnt) = Chr(Asc(BScript(LoopCnt)) + ShiftNo)
            End If
        Next
        ' Order "O" gives odd positions then even positions, left to right: "1C2D" becomes "12CD".
        If ChType = "O" Then
            For LoopCnt = 1 To Len(RawString)
                If LoopCnt / 2 - Int(LoopCnt / 2) <> 0 Then BScript(0) = BScript(0) & BScript(LoopCnt)
            Next
            For LoopCnt = 1 To Len(RawString)
                If LoopCnt / 2 - Int(LoopCnt / 2) = 0 Then BScript(0) = BScript(0) & BScript(LoopCnt)
            Next
        Else
            ' Any other type reads right to left, odd positions first and then even positions:
            ' "1C2D" becomes "21DC".
            For LoopCnt = Len(RawString) To 1 Step -1
                If LoopCnt / 2 - Int(LoopCnt / 2) <> 0 Then BScript(0) = BScript(0) & BScript(LoopCnt)
            Next
            For LoopCnt = Len(RawString) To 1 Step -1
                If LoopCnt / 2 - Int(LoopCnt / 2) = 0 Then BScript(0) = BScript(0) & BScript(LoopCnt)
            Next

        End If
        Rec_Locate = BScript(0)

    End Sub
    '=============UP 10/13
    '=============DOWN 10/22
    Private Sub CreateID(ByVal DataToday As DateTime, ByVal TNo As Integer)
        ' Builds a product ID string from seven two-character hex pairs, with letter padding,
        ' letter shifts and pair order all chosen by TNo. TNo must be 1, 2 or 3. Otherwise the
        ' padding branches leave a one-digit field empty, and Asc fails on it below.
        Dim BaseData(7) As String
        Dim WrkData(7) As String
        Dim SaveBP(7, 2) As String

        ' The year is split into its first two digits and its last two digits so that each part
        ' fits in two hex digits.
        BaseData(1) = Strings.Left(Year(DataToday).ToString, 2)
        BaseData(2) = Strings.Right("0" & Strings.Right(Year(DataToday).ToString, 2), 2)
        BaseData(3) = Strings.Right("0" & Month(DataToday).ToString, 2)
        BaseData(4) = Strings.Right("0" & DateAndTime.Day(DataToday).ToString, 2)
        ' A constant field. 99 always converts to "63".
        BaseData(5) = "99"
        ' Both of the last two fields read the same label text on StartPage, which must be numeric
        ' for CDbl. A value of 256 or more gives three or more hex digits, of which only the first
        ' and last are used.
        BaseData(6) = StartPage.lblErrNo.Text
        BaseData(7) = StartPage.lblErrNo.Text
        ChangeHex(CDbl(BaseData(1)))
        WrkData(1) = Ret_Base16
        ChangeHex(CDbl(BaseData(2)))
        ' A one-digit hex result is padded on the left with a letter that depends on TNo and on
        ' the field. With TNo 2, day 5 becomes "P5".
        If Len(Ret_Base16) = 1 Then
            If TNo = 1 Then
                WrkData(2) = "T" & Ret_Base16
            ElseIf TNo = 2 Then
                WrkData(2) = "R" & Ret_Base16
            ElseIf TNo = 3 Then
                WrkData(2) = "M" & Ret_Base16
            End If
        Else
            WrkData(2) = Ret_Base16
        End If
        ChangeHex(CDbl(BaseData(3)))
        If Len(Ret_Base16) = 1 Then
            If TNo = 1 Then
                WrkData(3) = "K" & Ret_Base16
            ElseIf TNo = 2 Then
                WrkData(3) = "M" & Ret_Base16
            ElseIf TNo = 3 Then
                WrkData(3) = "Q" & Ret_Base16
            End If
        Else
            WrkData(3) = Ret_Base16
        End If
        ChangeHex(CDbl(BaseData(4)))
        If Len(Ret_Base16) = 1 Then
            If TNo = 1 Then
                WrkData(4) = "R" & Ret_Base16
            ElseIf TNo = 2 Then
                WrkData(4) = "P" & Ret_Base16
            ElseIf TNo = 3 Then
                WrkData(4) = "L" & Ret_Base16
            End If
        Else
            WrkData(4) = Ret_Base16
        End If
        ChangeHex(CDbl(BaseData(5)))
        If Len(Ret_Base16) = 1 Then
            If TNo = 1 Then
                WrkData(5) = "R" & Ret_Base16
            ElseIf TNo = 2 Then
                WrkData(5) = "T" & Ret_Base16
            ElseIf TNo = 3 Then
                WrkData(5) = "W" & Ret_Base16
            End If
        Else
            WrkData(5) = Ret_Base16
        End If
        ChangeHex(CDbl(BaseData(6)))
        If Len(Ret_Base16) = 1 Then
            If TNo = 1 Then
                WrkData(6) = "L" & Ret_Base16
            ElseIf TNo = 2 Then
                WrkData(6) = "W" & Ret_Base16
            ElseIf TNo = 3 Then
                WrkData(6) = "M" & Ret_Base16
            End If
        Else
            WrkData(6) = Ret_Base16
        End If
        ChangeHex(CDbl(BaseData(7)))
        If Len(Ret_Base16) = 1 Then
            If TNo = 1 Then
                WrkData(7) = "M" & Ret_Base16
            ElseIf TNo = 2 Then
                WrkData(7) = "Q" & Ret_Base16
            ElseIf TNo = 3 Then
                WrkData(7) = "P" & Ret_Base16
            End If
        Else
            WrkData(7) = Ret_Base16
        End If
        ' Every field is split into its right character (index 1) and its left character (index
        ' 2). Each character in A to X is shifted up by TNo. With TNo 2, "P5" gives "5" and "R".
        If Asc(Strings.Right(WrkData(1), 1)) >= 65 And Asc(Strings.Right(WrkData(1), 1)) <= 88 Then
            If TNo = 1 Then
                SaveBP(1, 1) = Chr(Asc(Strings.Right(WrkData(1), 1)) + 1)
            ElseIf TNo = 2 Then
                SaveBP(1, 1) = Chr(Asc(Strings.Right(WrkData(1), 1)) + 2)
            ElseIf TNo = 3 Then
                SaveBP(1, 1) = Chr(Asc(Strings.Right(WrkData(1), 1)) + 3)
            End If
        Else
            SaveBP(1, 1) = Strings.Right(WrkData(1), 1)
        End If
        ' The same shift applied to the left character of the field.
        If Asc(Strings.Left(WrkData(1), 1)) >= 65 And Asc(Strings.Left(WrkData(1), 1)) <= 88 Then
            If TNo = 1 Then
                SaveBP(1, 2) = Chr(Asc(Strings.Left(WrkData(1), 1)) + 1)
            ElseIf TNo = 2 Then
                SaveBP(1, 2) = Chr(Asc(Strings.Left(WrkData(1), 1)) + 2)
            ElseIf TNo = 3 Then
                SaveBP(1, 2) = Chr(Asc(Strings.Left(WrkData(1), 1)) + 3)
            End If
        Else
            SaveBP(1, 2) = Strings.Left(WrkData(1), 1)
        End If
        If Asc(Strings.Right(WrkData(2), 1)) >= 65 And Asc(Strings.Right(WrkData(2), 1)) <= 88 Then
            If TNo = 1 Then
                SaveBP(2, 1) = Chr(Asc(Strings.Right(WrkData(2), 1)) + 1)
            ElseIf TNo = 2 Then
                SaveBP(2, 1) = Chr(Asc(Strings.Right(WrkData(2), 1)) + 2)
            ElseIf TNo = 3 Then
                SaveBP(2, 1) = Chr(Asc(Strings.Right(WrkData(2), 1)) + 3)
            End If
        Else
            SaveBP(2, 1) = Strings.Right(WrkData(2), 1)
        End If
        If Asc(Strings.Left(WrkData(2), 1)) >= 65 And Asc(Strings.Left(WrkData(2), 1)) <= 88 Then
            If TNo = 1 Then
                SaveBP(2, 2) = Chr(Asc(Strings.Left(WrkData(2), 1)) + 1)
            ElseIf TNo = 2 Then
                SaveBP(2, 2) = Chr(Asc(Strings.Left(WrkData(2), 1)) + 2)
            ElseIf TNo = 3 Then
                SaveBP(2, 2) = Chr(Asc(Strings.Left(WrkData(2), 1)) + 3)
            End If
        Else
            SaveBP(2, 2) = Strings.Left(WrkData(2), 1)
        End If
        If Asc(Strings.Right(WrkData(3), 1)) >= 65 And Asc(Strings.Right(WrkData(3), 1)) <= 88 Then
            If TNo = 1 Then
                SaveBP(3, 1) = Chr(Asc(Strings.Right(WrkData(3), 1)) + 1)
            ElseIf TNo = 2 Then
                SaveBP(3, 1) = Chr(Asc(Strings.Right(WrkData(3), 1)) + 2)
            ElseIf TNo = 3 Then
                SaveBP(3, 1) = Chr(Asc(Strings.Right(WrkData(3), 1)) + 3)
            End If
        Else
            SaveBP(3, 1) = Strings.Right(WrkData(3), 1)
        End If
        If Asc(Strings.Left(WrkData(3), 1)) >= 65 And Asc(Strings.Left(WrkData(3), 1)) <= 88 Then
            If TNo = 1 Then
                SaveBP(3, 2) = Chr(Asc(Strings.Left(WrkData(3), 1)) + 1)
            ElseIf TNo = 2 Then
                SaveBP(3, 2) = Chr(Asc(Strings.Left(WrkData(3), 1)) + 2)
            ElseIf TNo = 3 Then
                SaveBP(3, 2) = Chr(Asc(Strings.Left(WrkData(3), 1)) + 3)
            End If
        Else
            SaveBP(3, 2) = Strings.Left(WrkData(3), 1)
        End If
        If Asc(Strings.Right(WrkData(4), 1)) >= 65 And Asc(Strings.Right(WrkData(4), 1)) <= 88 Then
            If TNo = 1 Then
                SaveBP(4, 1) = Chr(Asc(Strings.Right(WrkData(4), 1)) + 1)
            ElseIf TNo = 2 Then
                SaveBP(4, 1) = Chr(Asc(Strings.Right(WrkData(4), 1)) + 2)
            ElseIf TNo = 3 Then
                SaveBP(4, 1) = Chr(Asc(Strings.Right(WrkData(4), 1)) + 3)
            End If
        Else
            SaveBP(4, 1) = Strings.Right(WrkData(4), 1)
        End If
        If Asc(Strings.Left(WrkData(4), 1)) >= 65 And Asc(Strings.Left(WrkData(4), 1)) <= 88 Then
            If TNo = 1 Then
                SaveBP(4, 2) = Chr(Asc(Strings.Left(WrkData(4), 1)) + 1)
            ElseIf TNo = 2 Then
                SaveBP(4, 2) = Chr(Asc(Strings.Left(WrkData(4), 1)) + 2)
            ElseIf TNo = 3 Then
                SaveBP(4, 2) = Chr(Asc(Strings.Left(WrkData(4), 1)) + 3)
            End If
        Else
            SaveBP(4, 2) = Strings.Left(WrkData(4), 1)
        End If
        If Asc(Strings.Right(WrkData(5), 1)) >= 65 And Asc(Strings.Right(WrkData(5), 1)) <= 88 Then
            If TNo = 1 Then
                SaveBP(5, 1) = Chr(Asc(Strings.Right(WrkData(5), 1)) + 1)
            ElseIf TNo = 2 Then
                SaveBP(5, 1) = Chr(Asc(Strings.Right(WrkData(5), 1)) + 2)
            ElseIf TNo = 3 Then
                SaveBP(5, 1) = Chr(Asc(Strings.Right(WrkData(5), 1)) + 3)
            End If
        Else
            SaveBP(5, 1) = Strings.Right(WrkData(5), 1)
        End If
        If Asc(Strings.Left(WrkData(5), 1)) >= 65 And Asc(Strings.Left(WrkData(5), 1)) <= 88 Then
            If TNo = 1 Then
                SaveBP(5, 2) = Chr(Asc(Strings.Left(WrkData(5), 1)) + 1)
            ElseIf TNo = 2 Then
                SaveBP(5, 2) = Chr(Asc(Strings.Left(WrkData(5), 1)) + 2)
            ElseIf TNo = 3 Then
                SaveBP(5, 2) = Chr(Asc(Strings.Left(WrkData(5), 1)) + 3)
            End If
        Else
            SaveBP(5, 2) = Strings.Left(WrkData(5), 1)
        End If
        If Asc(Strings.Right(WrkData(6), 1)) >= 65 And Asc(Strings.Right(WrkData(6), 1)) <= 88 Then
            If TNo = 1 Then
                SaveBP(6, 1) = Chr(Asc(Strings.Right(WrkData(6), 1)) + 1)
            ElseIf TNo = 2 Then
                SaveBP(6, 1) = Chr(Asc(Strings.Right(WrkData(6), 1)) + 2)
            ElseIf TNo = 3 Then
                SaveBP(6, 1) = Chr(Asc(Strings.Right(WrkData(6), 1)) + 3)
            End If
        Else
            SaveBP(6, 1) = Strings.Right(WrkData(6), 1)
        End If
        If Asc(Strings.Left(WrkData(6), 1)) >= 65 And Asc(Strings.Left(WrkData(6), 1)) <= 88 Then
            If TNo = 1 Then
                SaveBP(6, 2) = Chr(Asc(Strings.Left(WrkData(6), 1)) + 1)
            ElseIf TNo = 2 Then
                SaveBP(6, 2) = Chr(Asc(Strings.Left(WrkData(6), 1)) + 2)
            ElseIf TNo = 3 Then
                SaveBP(6, 2) = Chr(Asc(Strings.Left(WrkData(6), 1)) + 3)
            End If
        Else
            SaveBP(6, 2) = Strings.Left(WrkData(6), 1)
        End If
        If Asc(Strings.Right(WrkData(7), 1)) >= 65 And Asc(Strings.Right(WrkData(7), 1)) <= 88 Then
            If TNo = 1 Then
                SaveBP(7, 1) = Chr(Asc(Strings.Right(WrkData(7), 1)) + 1)
            ElseIf TNo = 2 Then
                SaveBP(7, 1) = Chr(Asc(Strings.Right(WrkData(7), 1)) + 2)
            ElseIf TNo = 3 Then
                SaveBP(7, 1) = Chr(Asc(Strings.Right(WrkData(7), 1)) + 3)
            End If
        Else
            SaveBP(7, 1) = Strings.Right(WrkData(7), 1)
        End If
        If Asc(Strings.Left(WrkData(7), 1)) >= 65 And Asc(Strings.Left(WrkData(7), 1)) <= 88 Then
            If TNo = 1 Then
                SaveBP(7, 2) = Chr(Asc(Strings.Left(WrkData(7), 1)) + 1)
            ElseIf TNo = 2 Then
                SaveBP(7, 2) = Chr(Asc(Strings.Left(WrkData(7), 1)) + 2)
            ElseIf TNo = 3 Then
                SaveBP(7, 2) = Chr(Asc(Strings.Left(WrkData(7), 1)) + 3)
            End If
        Else
            SaveBP(7, 2) = Strings.Left(WrkData(7), 1)
        End If
        ' Each TNo has its own two marker pairs and its own field order, and every field
        ' contributes its right character before its left character.
        If TNo = 1 Then
            SaveBP(0, 0) = "Y3" & SaveBP(3, 1) & SaveBP(3, 2) & SaveBP(7, 1) & SaveBP(7, 2) & SaveBP(6, 1) & SaveBP(6, 2) _
                & "X1" & SaveBP(2, 1) & SaveBP(2, 2) & SaveBP(1, 1) & SaveBP(1, 2) & SaveBP(4, 1) & SaveBP(4, 2) & SaveBP(5, 1) & SaveBP(5, 2)
        ElseIf TNo = 2 Then
            ' For TNo 2, the order is: day, month, constant, "X2", year's last two digits, label,
            ' year's first two digits, label.
            SaveBP(0, 0) = "Z1" & SaveBP(4, 1) & SaveBP(4, 2) & SaveBP(3, 1) & SaveBP(3, 2) & SaveBP(5, 1) & SaveBP(5, 2) _
                         & "X2" & SaveBP(2, 1) & SaveBP(2, 2) & SaveBP(6, 1) & SaveBP(6, 2) & SaveBP(1, 1) & SaveBP(1, 2) & SaveBP(7, 1) & SaveBP(7, 2)
        ElseIf TNo = 3 Then
            SaveBP(0, 0) = "X3" & SaveBP(6, 1) & SaveBP(6, 2) & SaveBP(5, 1) & SaveBP(5, 2) & SaveBP(2, 1) & SaveBP(2, 2) _
                          & "Z3" & SaveBP(1, 1) & SaveBP(1, 2) & SaveBP(7, 1) & SaveBP(7, 2) & SaveBP(3, 1) & SaveBP(3, 2) & SaveBP(4, 1) & SaveBP(4, 2)
        End If
        ' Published through the shared field. RegWrite stores it and copies it into ProductID1.
        RetPrdID = SaveBP(0, 0)

    End Sub
    '=============UP 10/22
    Private Sub btnEND_Click(sender As Object, e As EventArgs) Handles btnEND.Click

        ' Tells the user the program cannot continue. The following End stops execution at once,
        ' without the normal form-closing events.
        MsgBox("プログラムを継続できません。終了します。")    '=======UP 10/14
        End

    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Dim NProc As System.Diagnostics.Process       '=================07/01
        ' The relative path is resolved against the current working directory, and the PDF opens
        ' in whatever application is registered for that file type.
        NProc = System.Diagnostics.Process.Start(".\Help\H07.pdf")

    End Sub

End Class
