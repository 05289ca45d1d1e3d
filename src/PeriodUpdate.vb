Imports System.Math
Imports System.Convert
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Net


''' <summary>
''' Lets the user extend the usage period by typing a four-part update code, after showing an access
''' ID built from the stored registration values. On load, RegLoad reads three values from the VB
''' settings store and decodes them with ReChangeID and ReChangeLoc. ChangeHex and AlphaShift then
''' re-encode slices of those values for the five access labels. On the update button, CodeCheck
''' validates the typed code into CodeData. Only when CodeCheckFlg is not "Bad" does LimitdateUpdate
''' write a new limit and an encoded host name back to settings and refresh StartPage through
''' LimitDisplay. The helpers return results through the shared fields Ret_Base16, Rec_Locate and
''' RetPrdID, so each result must be read before the next helper call overwrites it.
''' </summary>
Public Class PeriodUpdate
    ''' <summary>
    ''' Output of ChangeHex: uppercase hex digits with no leading zeros, cleared at the start of
    ''' each call.
    ''' </summary>
    Public Ret_Base16 As String = ""    '１６進変換の戻り
    ''' <summary>
    ''' Output of AlphaShift (shifted and reordered text) and of ReChangeLoc (a decimal string);
    ''' each call starts by clearing it.
    ''' </summary>
    Public Rec_Locate As String = ""    '文字列の右シフトの向き
    ''' <summary>
    ''' Set by HostNameGet to the "S"-separated hex encoding of the machine name; LimitdateUpdate
    ''' stores it.
    ''' </summary>
    Public Ret_HostName As String = ""  'ＰＣ名の取得
    ''' <summary>
    ''' After RegLoad this holds the decoded ID; characters 1–8 and 9–14 are the slices used by
    ''' Load, CodeCheck and LimitdateUpdate.
    ''' </summary>
    Public ProductID1 As String = ""    '製品登録時のＩＤ
    Public ProductID2 As String = ""    '製品登録時のＩＤ
    Public ProductID3 As String = ""    '製品登録時のＩＤ
    ''' <summary>
    ''' Set by ReChangeID; it stays empty when the marker check fails, which makes ProductID1 empty
    ''' in RegLoad.
    ''' </summary>
    Public RetPrdID As String = ""      '復元製品ＩＤ格納
    ''' <summary>
    ''' After RegLoad this is a decimal string whose characters 9–16 hold the yyyyMMdd limit, in the
    ''' layout LimitdateUpdate writes.
    ''' </summary>
    Public LimDate1 As String = ""     '製品登録時の利用期限
    Public LimDate2 As String = ""     '製品登録時の利用期限
    Public LimDate3 As String = ""     '製品登録時の利用期限
    Public RctDate1 As String = ""     '製品登録時の受入期限
    Public RctDate2 As String = ""     '製品登録時の受入期限
    Public RctDate3 As String = ""     '製品登録時の受入期限
    ''' <summary>
    ''' ReChangeID sets "BADID" when the stored ID lacks its marker characters; Load then ends the
    ''' program.
    ''' </summary>
    Public NGPass As String = ""        'レジストリチェック失敗転送先
    Dim ctCreate As DateTime = "#2013/10/22 12:00:00#"     'Createプログラムの作成日付
    ''' <summary>
    ''' CodeCheck sets "Bad" when any rule fails; any other value after CodeCheck means the code was
    ''' accepted.
    ''' </summary>
    Dim CodeCheckFlg As String = ""     'コードチェックＯＫかどうか
    ''' <summary>
    ''' Slots 1–14 receive single uppercase characters picked from the four text boxes. Slot 1 is
    ''' later replaced by the period selector number that btnPeriodUpdate_Click passes on.
    ''' </summary>
    Dim CodeData(14) As String           'コードテーブル（AAAA1～AAAY1→１～１５）
    ''' <summary>
    ''' Slots 1 and 2 hold the decimal text of the two decoded hex groups that CodeCheck compares
    ''' with the stored values.
    ''' </summary>
    Dim CodeData_D(2) As String
    ''' <summary>
    ''' Loop index for the hex-digit check in CodeCheck.
    ''' </summary>
    Dim Counter As Integer = 0
    Dim PrdCheckID As String            'プログラムの種類チェック用

    ''' <summary>
    ''' Builds the access ID shown to the user from three re-encoded slices of the decoded settings,
    ''' prefixed with PrdCheckID. The program ends here if the settings are missing or invalid, so
    ''' the form is never shown without them.
    ''' </summary>
    Private Sub PeriodUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '-----製品管理プログラムで、コード失効数が０になっていることが前提-----
        '<アクセスＩＤ   失効更新コード・利用期間の入力>
        PrdCheckID = "T"        '「T」＝製品管理プログラム
        '--------------------------------------------------------------------
        Dim str_HostID1 As String           'ＯＳ用アクセスＩＤ
        Dim str_HostID2 As String           'バージョン用アクセスＩＤ
        Dim str_HostID3 As String           'アクセスＩＤ
        Dim str_HostID4 As String           'アクセスＩＤ

        '-----Security 初期化処理　ここから-----
        ClientSize = New System.Drawing.Size(750, 450)
        lblExplanation.Text = ""
        ' The OS version supplies the leading letters of lblAcc01 and lblAcc02.
        Dim objOS As System.OperatingSystem = System.Environment.OSVersion
        lblAcc01.Text = ""
        lblAcc02.Text = ""
        lblAcc03.Text = ""
        lblAcc04.Text = ""
        lblAcc05.Text = ""
        str_HostID2 = ""
        str_HostID3 = ""
        str_HostID4 = ""
        str_HostID1 = ""
        '-----Security 初期化処理　ここまで-----
        '-----Security チェック-----
        ' レジストリ（Setting)読込み
        RegLoad()
        ' RegLoad blanks all three values if any one is missing, so these empty checks also cover
        ' a reset or first run.
        If NGPass = "BADID" Or ProductID1 = "" Or LimDate1 = "" Or RctDate1 = "" Then
            MsgBox("プログラムIDが不正です。")
            End
        End If
        '===============
        '製品導入ＩＤの復元：1つ目（SettingNo:1）
        ChangeHex(CDbl(Mid(ProductID1, 1, 8)))
        AlphaShift(Ret_Base16, 3, "D")
        str_HostID2 = Rec_Locate
        '利用期限ＩＤの復元：1つ目（SettingNo:1）
        ChangeHex(CDbl(Mid(ProductID1, 9, 6)))
        AlphaShift(Ret_Base16, 2, "O")
        str_HostID3 = Rec_Locate
        '受入期限ＩＤの復元：1つ目（SettingNo:1）
        ChangeHex(CDbl(Mid(LimDate1, 9, 8)))
        AlphaShift(Ret_Base16, 3, "D")
        str_HostID4 = Rec_Locate
        '-----Security-作業用-----
        Dim len_4, len_2, len_3, len_5 As Integer       '各製品チェックＩＤの文字数
        Dim str_Result As String
        '1.ＯＳチェック用ＩＤ「str_HostID1」と各製品チェックキー「str_HostID2」「str_HostID3」「str_HostID4」をまとめる
        str_Result = PrdCheckID + str_HostID2 + str_HostID3 + str_HostID4
        len_4 = Len(str_Result)     'プログラムによって最大の数が異なる
        len_2 = Len(str_HostID2)       '最大１０桁
        len_3 = Len(str_HostID3)       '最大４桁(２~５)
        len_5 = Len(str_HostID4)       '最大４桁(２~５)
        '-----Security-FromHere-----
        lblAcc01.Text = Chr(objOS.Version.Major + 60) + Mid(str_Result, 1, 4)
        lblAcc02.Text = Chr(objOS.Version.Minor + 65) + Mid(str_Result, 5, 4)
        lblAcc03.Text = Mid(str_Result, 9, 4)
        lblAcc04.Text = Mid(str_Result, 13, 4)
        lblAcc05.Text = Mid(str_Result, 17, 4)

    End Sub
    ''' <summary>
    ''' Validates the four text boxes and decodes them into CodeData. Every failure sets
    ''' CodeCheckFlg to "Bad" and returns early. A special reset entry clears the settings and ends
    ''' the program instead.
    ''' </summary>
    Private Sub CodeCheck()
        '-----ここからは関数呼び出しなので、各コントロールは消去してもよい-----
        '-----入力されたコードの妥当性チェック-----
        CodeCheckFlg = ""
        ' This exact entry is the reset path. Answering No to either prompt ends the program
        ' without changes.
        If txtUpdateCode_A.Text = "XXXX1" And txtUpdateCode_B.Text = "YYYY1" And txtUpdateCode_C.Text = "ZZZZ1" And txtUpdateCode_D.Text = "AAAA1" Then
            '失効更新コードをリセットするか？（ヘルプで、「利用期間を残して失効するなら使いません」と書くこと）
            lblKeikoku.Text = "コードをリセットして、利用期限がなくなります。"
            lblKeikoku.Visible = True
            If MsgBox("コードをリセットして、利用期限がなくなります。", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                MsgBox("処理を中止し、プログラムを終了します。")
                End
            End If
            '失効更新で利用期限を「無し」にしますか？（「無し」を選択すると利用期間が再入力できないこともヘルプに記述）
            If MsgBox("最終確認です。リセットしますか？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                End
            End If
            ' Blanks all four stored values; at the next start RegLoad finds them empty and Load
            ' shows the invalid-ID message.
            SaveSetting("Magte", "Oin", "Iste", "")
            SaveSetting("Magte", "Oin", "Wklt", "")
            SaveSetting("Magte", "Oin", "Rcdt", "")
            SaveSetting("Magte", "Oin", "Hnst", "")
            End
        End If
        Dim objOS As System.OperatingSystem = System.Environment.OSVersion      'レジストリチェック用
        '-----失効コードの規定チェック-----
        '桁数チェック
        If Len(txtUpdateCode_A.Text) <> 4 Then CodeCheckFlg = "Bad"
        If Len(txtUpdateCode_B.Text) <> 4 Then CodeCheckFlg = "Bad"
        If Len(txtUpdateCode_C.Text) <> 4 Then CodeCheckFlg = "Bad"
        If Len(txtUpdateCode_D.Text) <> 4 Then CodeCheckFlg = "Bad"
        'OS・ServicePackレベルチェック
        If CodeCheckFlg = "Bad" Then Exit Sub
        ' The first letter of part C must be Chr(major+65) and the first letter of part D must be
        ' Chr(minor+70). For Windows 10.0 these are "K" and "F", compared after upper-casing.
        If Chr(objOS.Version.Major + 65) <> StrConv(Mid(txtUpdateCode_C.Text, 1, 1), vbUpperCase) Then CodeCheckFlg = "Bad" : Exit Sub
        If Chr(objOS.Version.Minor + 70) <> StrConv(Mid(txtUpdateCode_D.Text, 1, 1), vbUpperCase) Then CodeCheckFlg = "Bad" : Exit Sub
        'コード欄の決定
        CodeData(1) = StrConv(Mid(txtUpdateCode_A.Text, 1, 1), vbUpperCase)
        CodeData(2) = StrConv(Mid(txtUpdateCode_A.Text, 2, 1), vbUpperCase)
        CodeData(3) = StrConv(Mid(txtUpdateCode_A.Text, 4, 1), vbUpperCase)
        CodeData(4) = StrConv(Mid(txtUpdateCode_B.Text, 2, 1), vbUpperCase)
        CodeData(5) = StrConv(Mid(txtUpdateCode_B.Text, 4, 1), vbUpperCase)
        CodeData(6) = StrConv(Mid(txtUpdateCode_C.Text, 3, 1), vbUpperCase)
        CodeData(7) = StrConv(Mid(txtUpdateCode_D.Text, 2, 1), vbUpperCase)
        CodeData(8) = StrConv(Mid(txtUpdateCode_D.Text, 4, 1), vbUpperCase)
        CodeData(9) = StrConv(Mid(txtUpdateCode_D.Text, 3, 1), vbUpperCase)
        CodeData(10) = StrConv(Mid(txtUpdateCode_C.Text, 4, 1), vbUpperCase)
        CodeData(11) = StrConv(Mid(txtUpdateCode_C.Text, 2, 1), vbUpperCase)
        CodeData(12) = StrConv(Mid(txtUpdateCode_B.Text, 3, 1), vbUpperCase)
        CodeData(13) = StrConv(Mid(txtUpdateCode_B.Text, 1, 1), vbUpperCase)
        CodeData(14) = StrConv(Mid(txtUpdateCode_A.Text, 3, 1), vbUpperCase)
        ' Slot 1 becomes Asc-76. "E" gives -7, "K" gives -1, "L" gives 0 and "N" gives 2. Letters
        ' below "E" are rejected, and so are "H", "I" and "J" (-4 to -2). LimitdateUpdate reads
        ' the result as the period selector.
        If (Asc(CodeData(1)) - 76) < -7 Then CodeCheckFlg = "Bad" : Exit Sub
        If Asc(CodeData(1)) - 76 = -4 Or Asc(CodeData(1)) - 76 = -3 Or Asc(CodeData(1)) - 76 = -2 Then CodeCheckFlg = "Bad" : Exit Sub
        CodeData(1) = Asc(CodeData(1)) - 76
        ' Slots alternate between offsets 3/27 and 2/28. With 3/27, "D"–"I" map to hex "A"–"F" and
        ' "K"–"T" map to "0"–"9". With 2/28, "C"–"H" map to "A"–"F" and "L"–"U" map to "0"–"9".
        ' Anything else lands outside hex and fails the next check.
        If Asc(CodeData(2)) >= 67 And Asc(CodeData(2)) <= 73 Then
            CodeData(2) = Chr(Asc(CodeData(2)) - 3)
        Else
            CodeData(2) = Chr(Asc(CodeData(2)) - 27)
        End If
        If Asc(CodeData(3)) >= 67 And Asc(CodeData(3)) <= 73 Then
            CodeData(3) = Chr(Asc(CodeData(3)) - 2)
        Else
            CodeData(3) = Chr(Asc(CodeData(3)) - 28)
        End If
        If Asc(CodeData(4)) >= 67 And Asc(CodeData(4)) <= 73 Then
            CodeData(4) = Chr(Asc(CodeData(4)) - 3)
        Else
            CodeData(4) = Chr(Asc(CodeData(4)) - 27)
        End If
        If Asc(CodeData(5)) >= 67 And Asc(CodeData(5)) <= 73 Then
            CodeData(5) = Chr(Asc(CodeData(5)) - 2)
        Else
            CodeData(5) = Chr(Asc(CodeData(5)) - 28)
        End If
        If Asc(CodeData(6)) >= 67 And Asc(CodeData(6)) <= 73 Then
            CodeData(6) = Chr(Asc(CodeData(6)) - 3)
        Else
            CodeData(6) = Chr(Asc(CodeData(6)) - 27)
        End If
        If Asc(CodeData(7)) >= 67 And Asc(CodeData(7)) <= 73 Then
            CodeData(7) = Chr(Asc(CodeData(7)) - 2)
        Else
            CodeData(7) = Chr(Asc(CodeData(7)) - 28)
        End If
        If Asc(CodeData(8)) >= 67 And Asc(CodeData(8)) <= 73 Then
            CodeData(8) = Chr(Asc(CodeData(8)) - 3)
        Else
            CodeData(8) = Chr(Asc(CodeData(8)) - 27)
        End If
        If Asc(CodeData(9)) >= 67 And Asc(CodeData(9)) <= 73 Then
            CodeData(9) = Chr(Asc(CodeData(9)) - 2)
        Else
            CodeData(9) = Chr(Asc(CodeData(9)) - 28)
        End If
        If Asc(CodeData(10)) >= 67 And Asc(CodeData(10)) <= 73 Then
            CodeData(10) = Chr(Asc(CodeData(10)) - 3)
        Else
            CodeData(10) = Chr(Asc(CodeData(10)) - 27)
        End If
        If Asc(CodeData(11)) >= 67 And Asc(CodeData(11)) <= 73 Then
            CodeData(11) = Chr(Asc(CodeData(11)) - 2)
        Else
            CodeData(11) = Chr(Asc(CodeData(11)) - 28)
        End If
        If Asc(CodeData(12)) >= 67 And Asc(CodeData(12)) <= 73 Then
            CodeData(12) = Chr(Asc(CodeData(12)) - 3)
        Else
            CodeData(12) = Chr(Asc(CodeData(12)) - 27)
        End If
        If Asc(CodeData(13)) >= 67 And Asc(CodeData(13)) <= 73 Then
            CodeData(13) = Chr(Asc(CodeData(13)) - 2)
        Else
            CodeData(13) = Chr(Asc(CodeData(13)) - 28)
        End If
        If Asc(CodeData(14)) >= 67 And Asc(CodeData(14)) <= 73 Then
            CodeData(14) = Chr(Asc(CodeData(14)) - 3)
        Else
            CodeData(14) = Chr(Asc(CodeData(14)) - 27)
        End If
        '文字のチェック
        For Counter = 3 To 14
            If (Asc(CodeData(Counter)) >= 48 And Asc(CodeData(Counter)) <= 57) _
            Or (Asc(CodeData(Counter)) >= 65 And Asc(CodeData(Counter)) <= 70) Then
            Else
                CodeCheckFlg = "Bad"
            End If
        Next
        If CodeCheckFlg = "Bad" Then Exit Sub '桁数チェックと文字チェックが終わると完成
        '-----失効コード適合後の処理-----
        CodeData_D(1) = CodeData(3) & CodeData(4) & CodeData(5) & CodeData(6) & CodeData(7)
        CodeData_D(2) = CodeData(8) & CodeData(9) & CodeData(10) & CodeData(11) & CodeData(12) & CodeData(13) & CodeData(14)
        ' CDec gives a Decimal that is stored back into the String array as decimal text without
        ' leading zeros.
        CodeData_D(1) = CDec("&h" & CodeData_D(1))
        CodeData_D(2) = CDec("&h" & CodeData_D(2))
        '-----製品導入ＩＤ・利用期限の内容が正しいかどうか？-----
        If CodeCheckFlg = "Bad" Then Exit Sub   '文字に誤りあり
        ' The code is accepted only if both groups equal the stored slices: ID characters 9–14 and
        ' limit characters 9–16.
        If Mid(ProductID1, 9, 6) = CodeData_D(1) And CodeData_D(2) = Mid(LimDate1, 9, 8) Then Exit Sub  '正しい
        CodeCheckFlg = "Bad"
    End Sub
    '-----製品管理プログラムの設定読込み関数（製品管理プログラムでは必須）-----
    Friend Sub RegLoad()
        'ＩＤ１
        ProductID1 = GetSetting("Magte", "Oin", "Iste", "")
        LimDate1 = GetSetting("Magte", "Oin", "Wklt", "")
        RctDate1 = GetSetting("Magte", "Oin", "Rcdt", "")
        If ProductID1 <> "" And LimDate1 <> "" And RctDate1 <> "" Then
            ReChangeID(ProductID1, 2)    '（メイン）
            ProductID1 = RetPrdID
            ' The shift count and order type here must match the ones AlphaShift used when the
            ' value was written. LimitdateUpdate writes with shift 2 and "O".
            ReChangeLoc(LimDate1, 2, "O")
            LimDate1 = Rec_Locate
            ReChangeLoc(RctDate1, 3, "D")
            RctDate1 = Rec_Locate
        Else
            ProductID1 = ""
            LimDate1 = ""
            RctDate1 = ""
        End If
    End Sub
    '-----１６進数をアルファベットに変換してセットする関数-----
    Private Sub ReChangeID(PrdID As String, TNo As Integer)
        Dim i               As Integer          'ループカウント変数
        Dim arrHostID(18)   As String           'シフト文字バッファー
        '-----ダミー番号を付加している場合、消去処理-----
        i = 0
        RetPrdID = ""
        'str_HostID5の復元（１６進-アルファベット）
        For i = 1 To 18
            arrHostID(i) = ""
            arrHostID(i) = Mid(PrdID, i, 1)
        Next
        ' Positions 1, 2, 9 and 10 are marker characters only; none of the orderings below reads
        ' them.
        If TNo = 1 And arrHostID(1) = "Y" And arrHostID(2) = "3" And arrHostID(9) = "X" And arrHostID(10) = "1" Then
        ElseIf TNo = 2 And arrHostID(1) = "Z" And arrHostID(2) = "1" And arrHostID(9) = "X" And arrHostID(10) = "2" Then
        ElseIf TNo = 3 And arrHostID(1) = "X" And arrHostID(2) = "3" And arrHostID(9) = "Z" And arrHostID(10) = "3" Then
        Else
            NGPass = "BADID"
            Exit Sub
        End If
        '１３文字にあわせたシフト
        For i = 1 To 18
            If Asc(arrHostID(i)) >= 65 And Asc(arrHostID(i)) <= 90 Then
                arrHostID(i) = Chr(Asc(arrHostID(i)) - TNo)
            End If
            arrHostID(i) = Replace(arrHostID(i), "K", "0")
            arrHostID(i) = Replace(arrHostID(i), "L", "0")
            arrHostID(i) = Replace(arrHostID(i), "M", "0")
            arrHostID(i) = Replace(arrHostID(i), "P", "0")
            arrHostID(i) = Replace(arrHostID(i), "Q", "0")
            arrHostID(i) = Replace(arrHostID(i), "R", "0")
            arrHostID(i) = Replace(arrHostID(i), "T", "0")
            arrHostID(i) = Replace(arrHostID(i), "W", "0")
        Next
        ' Each pair is read high digit second. For example, slots 16 and 15 holding "1" and "4"
        ' give &h14 = 20. Every part after the first is padded to two digits with Right, so &hFF =
        ' 255 would keep only "55".
        If TNo = 1 Then
            RetPrdID = "" & CDec("&h" & arrHostID(14) & arrHostID(13)) & Strings.Right("0" & CDec("&h" & arrHostID(12) & arrHostID(11)), 2) _
                & Strings.Right("0" & CDec("&h" & arrHostID(4) & arrHostID(3)), 2) & Strings.Right("0" & CDec("&h" & arrHostID(16) & arrHostID(15)), 2) _
                & Strings.Right("0" & CDec("&h" & arrHostID(18) & arrHostID(17)), 2) & Strings.Right("0" & CDec("&h" & arrHostID(8) & arrHostID(7)), 2) _
                & Strings.Right("0" & CDec("&h" & arrHostID(6) & arrHostID(5)), 2)
        ElseIf TNo = 2 Then
            RetPrdID = "" & CDec("&h" & arrHostID(16) & arrHostID(15)) & Strings.Right("0" & CDec("&h" & arrHostID(12) & arrHostID(11)), 2) _
                & Strings.Right("0" & CDec("&h" & arrHostID(6) & arrHostID(5)), 2) & Strings.Right("0" & CDec("&h" & arrHostID(4) & arrHostID(3)), 2) _
                & Strings.Right("0" & CDec("&h" & arrHostID(8) & arrHostID(7)), 2) & Strings.Right("0" & CDec("&h" & arrHostID(14) & arrHostID(13)), 2) _
                & Strings.Right("0" & CDec("&h" & arrHostID(18) & arrHostID(17)), 2)
        ElseIf TNo = 3 Then
            RetPrdID = "" & CDec("&h" & arrHostID(12) & arrHostID(11)) & Strings.Right("0" & CDec("&h" & arrHostID(8) & arrHostID(7)), 2) _
                & Strings.Right("0" & CDec("&h" & arrHostID(16) & arrHostID(15)), 2) & Strings.Right("0" & CDec("&h" & arrHostID(18) & arrHostID(17)), 2) _
                & Strings.Right("0" & CDec("&h" & arrHostID(6) & arrHostID(5)), 2) & Strings.Right("0" & CDec("&h" & arrHostID(4) & arrHostID(3)), 2) _
                & Strings.Right("0" & CDec("&h" & arrHostID(14) & arrHostID(13)), 2)
        End If
    End Sub
    '-----アルファベットのシフトをする関数（+数字指定のみできる）-----
    Private Sub ReChangeLoc(RawString As String, ShiftNo As Integer, ChType As String)
        Dim i               As Integer          'ループカウント変数
        Dim arrHostID(30)   As String           'シフト文字バッファー
        '-----ダミー番号を付加している場合、消去処理-----
        '変数の初期化
        i = 0
        For i = 0 To 30
            arrHostID(i) = ""
        Next
        Rec_Locate = ""
        '１文字処理
        i = 0
        '２文字目から取得するのは面倒なので、最初に２文字目からの文字列を取得
        RawString = Mid(RawString, 2, Len(RawString) - 1)
        For i = 1 To Len(RawString)
            arrHostID(i) = Mid(RawString, i, 1)
            If Asc(arrHostID(i)) >= 65 And Asc(arrHostID(i)) <= 90 Then
                arrHostID(i) = Chr(Asc(arrHostID(i)) - ShiftNo)
            End If
        Next
        '１文字を二つに分ける
        If Len(RawString) / 2 - Int(Len(RawString) / 2) <> 0 Then      '奇数の時
            For i = 1 To Int(Len(RawString) / 2) + 1
                Rec_Locate = Rec_Locate & arrHostID(i) & arrHostID(Int(Len(RawString) / 2) + 1 + i)
            Next
        Else                                                            '偶数の時
            For i = 1 To Len(RawString) / 2
                Rec_Locate = Rec_Locate & arrHostID(i) & arrHostID(i + Int(Len(RawString) / 2))
            Next
        End If
        '文字を反転（前後逆）にして1文字にする
        If ChType = "D" Then
            RawString = Rec_Locate
            Rec_Locate = ""
            For i = Len(RawString) To 1 Step -1
                Rec_Locate = Rec_Locate & Mid(RawString, i, 1)
            Next
        End If
        '１６進数から１０進数へ
        Rec_Locate = CDec("&h" & Rec_Locate)
    End Sub
    '-----１０進数を１６進数に変換する関数（fsubHexe関数抜粋）-----
    Private Sub ChangeHex(NumData As Double)
        Dim BaseData(20)    As Double           '１６進数変換バッファー
        Dim DevData         As Object           '変換用ATOF値
        Dim Hataban         As Integer          '１６進数桁数カウント変数
        Dim hexCnt          As Integer          '繰り返しELSE条件（暫定）
        Dim rstCnt          As Integer          '繰り返し処理終了変数
        Dim Hitatab_F       As String           '変換用ATOF Flag
        '-----変換用Flag（デフォルト＝OFF）-----
        Hitatab_F = "0123456789ABCDEF"
        Ret_Base16 = ""
        BaseData(0) = 1
        Hataban = 0
        '進数指数を設定
        Do
            Hataban = Hataban + 1
            hexCnt = Hataban
            BaseData(Hataban) = BaseData(Hataban - 1) * 16
        Loop Until BaseData(Hataban) > NumData
        For rstCnt = 1 To hexCnt
            DevData = BaseData(hexCnt - rstCnt)
            ' Int(NumData / DevData) is the digit value 0–15, used as a 1-based index into the
            ' digit table.
            Ret_Base16 = Ret_Base16 & Mid(Hitatab_F, Int(NumData / DevData) + 1, 1)
            NumData = NumData - Int(NumData / DevData) * DevData
        Next
    End Sub
    '-----文字の置き換え-----
    Private Sub AlphaShift(RawString As String, ShiftNo As Integer, ChType As String)
        Dim i               As Integer          'ループカウント変数
        Dim arrHostID(30)   As String           'シフト文字バッファー
        '１文字処理
        i = 0
        Rec_Locate = ""
        For i = 0 To 30
            arrHostID(i) = ""
        Next
        '１文字処理
        For i = 1 To Len(RawString)
            arrHostID(i) = Mid(RawString, i, 1)
            If Asc(arrHostID(i)) >= 65 And Asc(arrHostID(i)) <= 88 Then
                arrHostID(i) = Chr(Asc(arrHostID(i)) + ShiftNo)
            End If
        Next
        If ChType = "O" Then                        '-----反転しない-----
            '２６文字違った時
            For i = 1 To Len(RawString)
                If i / 2 - Int(i / 2) <> 0 Then
                    arrHostID(0) = arrHostID(0) & arrHostID(i)
                End If
            Next
            For i = 1 To Len(RawString)
                If i / 2 - Int(i / 2) = 0 Then
                    arrHostID(0) = arrHostID(0) & arrHostID(i)
                End If
            Next
        Else                                        '-----反転する-----
            '２６文字違った時
            For i = Len(RawString) To 1 Step -1
                If i / 2 - Int(i / 2) <> 0 Then
                    arrHostID(0) = arrHostID(0) & arrHostID(i)
                End If
            Next
            For i = Len(RawString) To 1 Step -1
                If i / 2 - Int(i / 2) = 0 Then
                    arrHostID(0) = arrHostID(0) & arrHostID(i)
                End If
            Next
        End If
        Rec_Locate = arrHostID(0)
    End Sub
    ''' <summary>
    ''' Moves the limit forward by the selector CodeCheck decoded. It re-encodes the limit with the
    ''' product serial, stores it and the host name, and refreshes StartPage.
    ''' </summary>
    Private Sub LimitdateUpdate(DateTern As Integer)
        '-----ここからは失効コード適合後の処理スタート-----
        '製品管理プログラムでは、失効コードが入る前に利用期限ＩＤは生成されている→Settingにも書かれている
        '-----作業用-----
        Dim LimCreate   As DateTime             'カレントの保管用
        Dim ToContinue  As DateTime             '更新する期間
        Dim LimData     As String = ""  'レジストリの利用期限保管用
        Dim DateOri     As String = ""  'レジストリの利用期限保管用
        Dim LimExchange As String = ""  'レジストリの利用期限保管用
        Dim RegHostID   As String               'レジストリの製品導入用ＩＤ取得

        ' The current limit is rebuilt from characters 9–16 of LimDate1 and converted to a date.
        ' Extensions start from that limit or from today, whichever is later.
        LimCreate = "#" & Mid(LimDate1, 9, 4) & "/" & Mid(LimDate1, 13, 2) & "/" & Mid(LimDate1, 15, 2) & "#"
        If LimCreate < Today Then
            LimCreate = Today
        End If
        ' -1 adds 50 years, -7/-6/-5 add 3/6/9 months, and any other value adds that many years.
        ' For example, 2 from an "N" adds two years, and 0 leaves the start date unchanged.
        If DateTern = -1 Then           '無期限
            ToContinue = DateAdd(DateInterval.Year, 50, LimCreate)    '無期限
        ElseIf DateTern = -7 Then       '3ケ月
            ToContinue = DateAdd(DateInterval.Month, 3, LimCreate)    '期限延長（3ケ月単位）
        ElseIf DateTern = -6 Then       '6ケ月
            ToContinue = DateAdd(DateInterval.Month, 6, LimCreate)    '期限延長（6ケ月単位）
        ElseIf DateTern = -5 Then       '9ケ月
            ToContinue = DateAdd(DateInterval.Month, 9, LimCreate)    '期限延長（9ケ月単位）
        Else
            ToContinue = DateAdd(DateInterval.Year, DateTern, LimCreate)    '期限延長（１年単位）
        End If
        '利用期限ＩＤの更新と書込み
        RegHostID = Mid(ProductID1, 1, 8)                                                                                   '１６進数製品連番取得
        LimData = (Year(ToContinue) & Strings.Right("0" & Month(ToContinue), 2) & Strings.Right("0" & DateAndTime.Day(ToContinue), 2)) '新しい期限を１６進連番に
        ChangeHex(CDbl(RegHostID + LimData))
        AlphaShift(Ret_Base16, 2, "O")                              'Base16>暗号化Base16
        ' The "Z" prefix is what ReChangeLoc strips when reading the value back.
        SaveSetting("Magte", "Oin", "Wklt", "Z" & Rec_Locate)
        LimDate1 = "Z" & Rec_Locate
        '-----ここからは関数呼び出しなので、各コントロールは消去してもよい-----
        HostNameGet()       'ＰＣ名を取得（関数内で暗号化している）
        Dim str_HostID5 As String
        str_HostID5 = "E"       '製品毎に異なる番号 → A：Filter, B:Trim, C:File, D:Comp, E:Print, F:Col, K:PrCol, M:Bind
        ' The stored value is the fixed prefix plus the product letter plus the encoded name from
        ' HostNameGet.
        SaveSetting("Magte", "Oin", "Hnst", "X0" & str_HostID5 & Ret_HostName)      'ＰＣ名の取得
        '-----ここに利用期限を記載する表示を戻す処理を入れる-----
        StartPage.lblTryFlag.Text = "No"
        LimitDisplay(LimData)
    End Sub
    '-----利用期限（yyyyMMdd）をStartPageに表示する（起動時のStartPageからも呼ぶ）-----
    Friend Sub LimitDisplay(LimData As String)
        If Mid(LimData, 1, 4) > "2045" Then                                     '４ケタ年限ＯＫの所
            StartPage.lblUsingPeriod.Text = Format(Today, "yyyy/MM/dd")         '４ケタのとき
        Else
            StartPage.lblUsingPeriod.Text = "利用期限：" & Mid(LimData, 1, 4) & "/" & Mid(LimData, 5, 2) & "/" & Mid(LimData, 7, 2)
        End If
        '利用期限が過ぎたらフラグ→中止
        If Today > "#" & Mid(LimData, 1, 4) & "/" & Mid(LimData, 5, 2) & "/" & Mid(LimData, 7, 2) & "#" Then      '取得した利用期限を越えたら
            If StartPage.lblTryFlag.Text = "Yes" Then                                                                   '試用中なら
                StartPage.lblCaution.Text = "試用期間が終了しました。"                                                  '試用を更新（メッセージ）
                StartPage.lblCaution.Visible = True                         '利用不可のメッセージ表示
            Else
                StartPage.lblCaution.Text = "利用期間が終了しました。"                                                  '利用を更新（メッセージ）
                StartPage.lblCaution.Visible = True                         '利用不可のメッセージ表示
            End If
        Else
            StartPage.lblCaution.Visible = False                        '期限に余裕があれば「利用不可」解除
            '期限間近で注意
            If DateAdd(DateInterval.Day, 20, Today) >= "#" & Mid(LimData, 1, 4) & "/" & Mid(LimData, 5, 2) & "/" & Mid(LimData, 7, 2) & "#" Then
                StartPage.lblUsingPeriod.ForeColor = Color.Red
                StartPage.lblUsingPeriod.FlatStyle = FlatStyle.Popup                '期限間近なら赤色
            Else
                StartPage.lblUsingPeriod.ForeColor = Color.Black
                StartPage.lblUsingPeriod.FlatStyle = FlatStyle.Flat                 'それ以外なら黒
            End If
        End If
    End Sub
    ''' <summary>
    ''' Encodes the machine name from the last character to the first. Each character's code plus
    ''' its position becomes hex with an "S" in front. For "AB": B is 66+2=68 giving "44", and A is
    ''' 65+1=66 giving "42", so the result is "S44S42".
    ''' </summary>
    Friend Sub HostNameGet()
        Dim HostName As String = System.Net.Dns.GetHostName()
        Dim i As Integer
        Dim arrHostID(50) As String
        i = 0
        For i = 0 To 50
            arrHostID(i) = ""
        Next
        '１文字処理
        For i = 1 To Len(HostName)
            ' Only the first 50 characters fit the buffer, so longer names are cut.
            If i = 51 Then Exit For
            arrHostID(i) = Mid(HostName, i, 1)
        Next
        '逆の順での取得
        For i = 50 To 1 Step -1
            If arrHostID(i) <> "" Then '空欄なら処理しない
                ChangeHex(Abs(Asc(arrHostID(i))) + i)
                arrHostID(0) = arrHostID(0) & "S" & Ret_Base16
            End If
        Next
        Ret_HostName = arrHostID(0)    '変換後の文字列
    End Sub
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        ' Closes this form without changing any settings.
        Close()
    End Sub

    Private Sub btnBack_MouseHover(sender As Object, e As EventArgs) Handles btnBack.MouseHover
        lblExplanation.Text = "前のページに戻ります。"
    End Sub

    Private Sub btnBack_MouseLeave(sender As Object, e As EventArgs) Handles btnBack.MouseLeave
        lblExplanation.Text = ""
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Dim ret As System.Diagnostics.Process
        ' Process.Start hands the relative path to the shell, so it resolves against the current
        ' working directory.
        ret = Process.Start(".\Help\H06.pdf")

    End Sub

    Private Sub btnHelp_MouseHover(sender As Object, e As EventArgs) Handles btnHelp.MouseHover
        lblExplanation.Text = "ヘルプを表示します。"
    End Sub

    Private Sub btnHelp_MouseLeave(sender As Object, e As EventArgs) Handles btnHelp.MouseLeave
        lblExplanation.Text = ""
    End Sub

    ''' <summary>
    ''' Runs CodeCheck and, on success, applies the extension. The text boxes are cleared in both
    ''' cases so that a rejected code must be retyped.
    ''' </summary>
    Private Sub btnPeriodUpdate_Click(sender As Object, e As EventArgs) Handles btnPeriodUpdate.Click
        ClientSize = New System.Drawing.Size(750, 480)
        CodeCheck()
        If CodeCheckFlg = "Bad" Then
            MsgBox("更新コードが不正です。")
            txtUpdateCode_A.Text = ""
            txtUpdateCode_B.Text = ""
            txtUpdateCode_C.Text = ""
            txtUpdateCode_D.Text = ""
        Else
            ' CodeData(1) holds the selector number set in CodeCheck, so CInt gives values such as
            ' -1 or 2.
            LimitdateUpdate(CInt(CodeData(1)))
            txtUpdateCode_A.Text = ""
            txtUpdateCode_B.Text = ""
            txtUpdateCode_C.Text = ""
            txtUpdateCode_D.Text = ""
            lblAcc01.Text = ""
            lblAcc02.Text = ""
            lblAcc03.Text = ""
            lblAcc04.Text = ""
            lblAcc05.Text = ""
            ' Re-enables controls on the default instances of StartPage and DataOption that the
            ' program turns off while the period has expired.
            StartPage.btnPrdSearch.Enabled = True
            StartPage.btnNotRxPrd.Enabled = True
            StartPage.btnDataLoad.Enabled = True
            DataOption.btnChangeFolder.Enabled = True
            DataOption.btnChangeSave.Enabled = True
            DataOption.btnPhChange.Enabled = True
            DataOption.btnNHIload.Enabled = True
            StartPage.lblCaution.Visible = False
            Close()
        End If
    End Sub

    Private Sub btnPeriodUpdate_MouseHover(sender As Object, e As EventArgs) Handles btnPeriodUpdate.MouseHover
        lblExplanation.Text = "利用期限を更新します。"
    End Sub

    Private Sub btnPeriodUpdate_MouseLeave(sender As Object, e As EventArgs) Handles btnPeriodUpdate.MouseLeave
        lblExplanation.Text = ""
    End Sub
End Class
