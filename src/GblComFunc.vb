''' <summary>
''' Shared Windows Forms input helpers: per-change filtering of TextBox text, truncation by
''' Shift_JIS byte length, replacing characters for names and file names, selecting a ComboBox item
''' by text, and fixing DataGridView column widths. TextBoxInputCheck maps a COND_ code to one of
''' the check functions and calls it repeatedly. Each check function scans the text from position 1,
''' removes only the first character that breaks its rule, and then leaves its loop. So one call
''' fixes at most one character, and the caller repeats it. Each check edits the box's Text in
''' place, moves the caret back one after a removal, and returns True only when it removed
''' something.
''' </summary>
Module GblComFunc
    ''' <summary>
    ''' Condition codes read by TextBoxInputCheck. COND_LIST and COND_LISTCHR have no Case there, so
    ''' they fall to Case Else and leave the text as is. COND_DATETIME's value 14 is also used there
    ''' as the divisor that sets the number of passes.
    ''' </summary>
    Public Const COND_NON = 0
    Public Const COND_NUM = 1
    Public Const COND_NUMDIGIT = 2
    Public Const COND_NUMMARK = 3
    Public Const COND_NUMDIGITMARK = 4
    Public Const COND_ABCNUM = 5
    Public Const COND_ASCII = 6
    Public Const COND_KANA = 7
    Public Const COND_LIST = 8
    Public Const COND_LISTCHR = 9
    Public Const COND_TELNO = 10
    Public Const COND_ZIPCODE = 11
    Public Const COND_DATE = 12
    Public Const COND_TIME = 13
    Public Const COND_DATETIME = 14

    '-------------------------------------------------------------------------------
    '   数値チェック関数
    '-----------------------------------------------------------------------------
    Public Function fncTextBoxNumberCheck( _
                        ByVal MyTextBox As TextBox, _
            Optional ByRef bolComma As Boolean = False, _
            Optional ByRef bolMark As Boolean = False, _
            Optional ByRef bolDigit As Boolean = False) As Boolean

        ' Digits are always kept. A "-" is kept only at position 1, when bolMark is set. A "." is
        ' kept only when bolDigit is set, is not at position 1, and is the first point. A "," is
        ' kept when bolComma is set, unless it is at position 1 or at position 2 after a leading
        ' "-". For example, "1.2.3" with bolDigit loses its second point and becomes "1.23", and
        ' the function returns True.
        Dim bolGet As Boolean
        Dim li_cnt1 As Integer
        Dim bolPoint As Boolean
        Dim shtSelStatus As Short

        Const FLG_LEN = 1

        bolPoint = False
        ' Stays False unless a character is removed, so a True result means the Text was changed.
        fncTextBoxNumberCheck = False

        For li_cnt1 = FLG_LEN To Len(MyTextBox.Text)
            '#-------------------------------------------------------------マイナス記号チェック
            If bolMark And Mid(MyTextBox.Text, li_cnt1, 1) = "-" And Not li_cnt1 = FLG_LEN Then

                ' With bolMark set, a "-" anywhere past position 1 is dropped, so only a leading
                ' minus sign can remain.
                fncTextBoxNumberCheck = True
                shtSelStatus = MyTextBox.SelectionStart
                ' Rebuilds the text without position li_cnt1. For "12-3" at position 3,
                ' Mid(...,1,2) gives "12" and Mid(...,4,1) gives "3", so the result is "123".
                MyTextBox.Text = Mid(MyTextBox.Text, 1, li_cnt1 - 1) & Mid(MyTextBox.Text, li_cnt1 + 1, Len(MyTextBox.Text) - li_cnt1)
                ' Moves the caret back one so it stays behind the same characters it followed
                ' before the removal, and leaves it alone when it was at the start. The loop then
                ' ends because the indices no longer match the shortened text.
                If shtSelStatus <= 0 Then Exit For Else MyTextBox.SelectionStart = shtSelStatus - 1
                Exit For
            End If

            '#-------------------------------------------------------------ピリオドチェック
            If bolDigit And Mid(MyTextBox.Text, li_cnt1, 1) = "." Then
                ' A point cannot lead the number, so ".5" becomes "5".
                If li_cnt1 = FLG_LEN Then
                    fncTextBoxNumberCheck = True
                    shtSelStatus = MyTextBox.SelectionStart
                    MyTextBox.Text = Mid(MyTextBox.Text, 1, li_cnt1 - 1) & Mid(MyTextBox.Text, li_cnt1 + 1, Len(MyTextBox.Text) - li_cnt1)
                    If shtSelStatus <= 0 Then Exit For Else MyTextBox.SelectionStart = shtSelStatus - 1
                    Exit For
                Else

                    ' bolPoint records that one point has already been accepted in this scan; any
                    ' later point is removed.
                    If bolPoint = False Then
                        bolPoint = True
                    Else
                        fncTextBoxNumberCheck = True
                        shtSelStatus = MyTextBox.SelectionStart
                        MyTextBox.Text = Mid(MyTextBox.Text, 1, li_cnt1 - 1) & Mid(MyTextBox.Text, li_cnt1 + 1, Len(MyTextBox.Text) - li_cnt1)
                        If shtSelStatus <= 0 Then Exit For Else MyTextBox.SelectionStart = shtSelStatus - 1
                        Exit For
                    End If
                End If
            End If

            '#-----------------------------------------------------------------カンマチェック
            If bolComma And Mid(MyTextBox.Text, li_cnt1, 1) = "," Then

                'カンマは、１文字目または２文字目は入力できない
                'また、０以下も採用しない

                If li_cnt1 = FLG_LEN Then
                    ' A comma at position 1 is removed.
                    fncTextBoxNumberCheck = True
                    shtSelStatus = MyTextBox.SelectionStart
                    MyTextBox.Text = Mid(MyTextBox.Text, 1, li_cnt1 - 1) & Mid(MyTextBox.Text, li_cnt1 + 1, Len(MyTextBox.Text) - li_cnt1)
                    If shtSelStatus <= 0 Then Exit For Else MyTextBox.SelectionStart = shtSelStatus - 1
                    Exit For
                End If

                ' A comma at position 2 is removed only when position 1 is "-", so "-," is
                ' rejected while "1," is kept.
                If li_cnt1 = FLG_LEN + 1 Then
                    If Mid(MyTextBox.Text, 1, 1) = "-" Then
                        fncTextBoxNumberCheck = True
                        shtSelStatus = MyTextBox.SelectionStart
                        MyTextBox.Text = Mid(MyTextBox.Text, 1, li_cnt1 - 1) & Mid(MyTextBox.Text, li_cnt1 + 1, Len(MyTextBox.Text) - li_cnt1)
                        If shtSelStatus <= 0 Then Exit For Else MyTextBox.SelectionStart = shtSelStatus - 1
                        Exit For
                    End If
                End If

            End If

            ' After the position rules above, a character must still belong to the allowed set.
            ' For "12a3" with no flags, "a" fails this test and is removed, giving "123".
            bolGet = False
            '#-----------------------------------------------------------------数値チェック
            If Mid(MyTextBox.Text, li_cnt1, 1) >= "0" And Mid(MyTextBox.Text, li_cnt1, 1) <= "9" Then
                bolGet = True
            ElseIf Mid(MyTextBox.Text, li_cnt1, 1) = "-" And bolMark Then
                bolGet = True
            ElseIf Mid(MyTextBox.Text, li_cnt1, 1) = "." And bolDigit Then
                bolGet = True
            ElseIf Mid(MyTextBox.Text, li_cnt1, 1) = "," And bolComma Then
                bolGet = True
            End If

            If bolGet = False Then
                fncTextBoxNumberCheck = True
                shtSelStatus = MyTextBox.SelectionStart
                MyTextBox.Text = Mid(MyTextBox.Text, 1, li_cnt1 - 1) & Mid(MyTextBox.Text, li_cnt1 + 1, Len(MyTextBox.Text) - li_cnt1)
                If shtSelStatus <= 0 Then Exit For Else MyTextBox.SelectionStart = shtSelStatus - 1
                Exit For
            End If

        Next li_cnt1

    End Function

    '-------------------------------------------------------------------------------
    '   コードチェック関数
    '-----------------------------------------------------------------------------
    Public Function fncTextBoxCodeCheck(ByVal MyTextBox As TextBox, ByRef intFlgMax As Short, Optional ByRef strInpChar As String = "-") As Boolean

        ' Keeps digits and a single separator character strInpChar. A separator may not be at
        ' position 1, may not follow another separator, and may appear at most intFlgMax times.
        ' With intFlgMax 2 and "/", "12/3/4/" loses the third slash, because intFlg is already 2
        ' there, and becomes "12/3/4".
        Dim bolGet As Boolean
        Dim li_cnt1 As Integer
        Dim intFlg As Short
        Dim shtSelStatus As Short

        Const FLG_LEN = 1

        fncTextBoxCodeCheck = False

        ' Counts the separators accepted so far in this scan, from left to right.
        intFlg = 0

        For li_cnt1 = FLG_LEN To Len(MyTextBox.Text)
            '#-------------------------------------------------------------記号チェック
            If Mid(MyTextBox.Text, li_cnt1, 1) = strInpChar Then
                '１文字目は入力できない
                If li_cnt1 = FLG_LEN Then
                    fncTextBoxCodeCheck = True
                    shtSelStatus = MyTextBox.SelectionStart
                    MyTextBox.Text = Mid(MyTextBox.Text, 1, li_cnt1 - 1) & Mid(MyTextBox.Text, li_cnt1 + 1, Len(MyTextBox.Text) - li_cnt1)
                    If shtSelStatus <= 0 Then Exit For Else MyTextBox.SelectionStart = shtSelStatus - 1
                    Exit For
                Else
                    'カウントアップ
                    If intFlg >= intFlgMax Then
                        ' Reaching the limit removes the separator, whatever comes after it.
                        fncTextBoxCodeCheck = True
                        shtSelStatus = MyTextBox.SelectionStart
                        MyTextBox.Text = Mid(MyTextBox.Text, 1, li_cnt1 - 1) & Mid(MyTextBox.Text, li_cnt1 + 1, Len(MyTextBox.Text) - li_cnt1)
                        If shtSelStatus <= 0 Then Exit For Else MyTextBox.SelectionStart = shtSelStatus - 1
                        Exit For
                    ElseIf Mid(MyTextBox.Text, li_cnt1 - 1, 1) = strInpChar Then
                        '２つ入力は受け付けない
                        fncTextBoxCodeCheck = True
                        shtSelStatus = MyTextBox.SelectionStart
                        MyTextBox.Text = Mid(MyTextBox.Text, 1, li_cnt1 - 1) & Mid(MyTextBox.Text, li_cnt1 + 1, Len(MyTextBox.Text) - li_cnt1)
                        If shtSelStatus <= 0 Then Exit For Else MyTextBox.SelectionStart = shtSelStatus - 1
                        Exit For
                    Else
                        ' A separator is counted only after it passes every position rule.
                        intFlg = intFlg + 1
                    End If
                End If
            End If

            ' A separator that reached this point passed the checks above, so it is accepted again
            ' in the set test below; anything other than a digit or strInpChar is removed.
            bolGet = False
            '#-----------------------------------------------------------------数値チェック
            If Mid(MyTextBox.Text, li_cnt1, 1) >= "0" And Mid(MyTextBox.Text, li_cnt1, 1) <= "9" Then
                bolGet = True
            ElseIf Mid(MyTextBox.Text, li_cnt1, 1) = strInpChar Then
                bolGet = True
            End If

            If bolGet = False Then
                fncTextBoxCodeCheck = True
                shtSelStatus = MyTextBox.SelectionStart
                MyTextBox.Text = Mid(MyTextBox.Text, 1, li_cnt1 - 1) & Mid(MyTextBox.Text, li_cnt1 + 1, Len(MyTextBox.Text) - li_cnt1)
                If shtSelStatus <= 0 Then Exit For Else MyTextBox.SelectionStart = shtSelStatus - 1
                Exit For
            End If

        Next li_cnt1

    End Function
    '------------------------------------------------------------------------------------
    '   英数字チェック関数
    '------------------------------------------------------------------------------------
    Public Function fncTextBoxAbcNumCheck( _
                        ByVal MyTextBox As TextBox, _
            Optional ByRef strException As String = "") As Boolean 'strExceptionは例外として扱う文字列(複数可)

        ' Keeps ASCII digits and letters in either case, with one extra allowed character.
        ' strException is compared with a single character as a whole, so only a one-character
        ' value can ever match. For example, "-" lets "A1-2" through unchanged.
        Dim bolGet As Boolean
        Dim li_cnt1 As Integer
        Dim shtSelStatus As Short

        Const FLG_LEN = 1

        fncTextBoxAbcNumCheck = False

        For li_cnt1 = FLG_LEN To Len(MyTextBox.Text)

            bolGet = False
            '#-----------------------------------------------------------------数値チェック
            If Mid(MyTextBox.Text, li_cnt1, 1) >= "0" And Mid(MyTextBox.Text, li_cnt1, 1) <= "9" Then
                bolGet = True
            ElseIf Mid(MyTextBox.Text, li_cnt1, 1) >= "a" And Mid(MyTextBox.Text, li_cnt1, 1) <= "z" Then
                bolGet = True
            ElseIf Mid(MyTextBox.Text, li_cnt1, 1) >= "A" And Mid(MyTextBox.Text, li_cnt1, 1) <= "Z" Then
                bolGet = True
            ElseIf strException <> "" Then '例外文字の処理
                If Mid(MyTextBox.Text, li_cnt1, 1) = strException Then bolGet = True
            End If

            If bolGet = False Then
                fncTextBoxAbcNumCheck = True
                shtSelStatus = MyTextBox.SelectionStart
                MyTextBox.Text = Mid(MyTextBox.Text, 1, li_cnt1 - 1) & Mid(MyTextBox.Text, li_cnt1 + 1, Len(MyTextBox.Text) - li_cnt1)
                If shtSelStatus <= 0 Then Exit For Else MyTextBox.SelectionStart = shtSelStatus - 1
                Exit For
            End If

        Next li_cnt1

    End Function
    '-------------------------------------------------------------------------------
    '   キャラクターチェック関数
    '-----------------------------------------------------------------------------
    Public Function fncTextBoxCharCheck( _
                        ByVal MyTextBox As TextBox, _
            Optional ByRef bolKana As Boolean = False _
                                        ) As Boolean
        ' Keeps characters whose Asc code, which Asc takes from the current ANSI code page, lies
        ' between 0 and a limit set by bolKana. The limit is &H7F, so 7-bit ASCII only, or &HFF,
        ' which also keeps single-byte codes 80 to FF.
        Dim bolGet As Boolean
        Dim li_cnt1 As Integer
        Dim shtKanaFlg As Short
        Dim shtSelStatus As Short

        Const FLG_LEN = 1

'#-------------------------------------------------------------↓↓2008.04.16 INSERT START
        'bolKana = Trueのときは半角カナも採用する
'#-------------------------------------------------------------↑↑2008.04.16 INSERT E N D
        If bolKana Then
            ' With bolKana set, the single-byte range 80 to FF is allowed as well, which the
            ' source comment above names half-width kana.
            shtKanaFlg = &HFF
        Else
            shtKanaFlg = &H7F
        End If

        fncTextBoxCharCheck = False

        For li_cnt1 = FLG_LEN To Len(MyTextBox.Text)

            bolGet = False
            '#-----------------------------------------------------------------数値チェック
            If Asc(Mid(MyTextBox.Text, li_cnt1, 1)) >= &H0 And Asc(Mid(MyTextBox.Text, li_cnt1, 1)) <= shtKanaFlg Then
                bolGet = True
            End If

            If bolGet = False Then
                fncTextBoxCharCheck = True
                shtSelStatus = MyTextBox.SelectionStart
                MyTextBox.Text = Mid(MyTextBox.Text, 1, li_cnt1 - 1) & Mid(MyTextBox.Text, li_cnt1 + 1, Len(MyTextBox.Text) - li_cnt1)
                If shtSelStatus <= 0 Then Exit For Else MyTextBox.SelectionStart = shtSelStatus - 1
                Exit For
            End If

        Next li_cnt1

    End Function
    '-------------------------------------------------------------------------------
    '  文字列をカットする関数
    '   lngLen:有効桁
    '-----------------------------------------------------------------------------
    Public Sub fncTextBoxStrCut(ByRef MyTextBox As TextBox, ByVal lngLen As Integer)

        ' Cuts the text so its length in bytes does not exceed lngLen, counting a character as 1
        ' byte if its Asc code is 0 to FF and as 2 bytes otherwise. Whole characters are always
        ' kept or dropped together.
        Dim li_cnt As Integer '文字列のカウンタ
        Dim intByteCnt As Integer '文字列のバイト数
        Dim strCutText As String '文字列
        Dim intCharCode As Integer '文字コード
        Dim shtSelStatus As Short

        ' A limit below 1 leaves nothing, so the box is emptied.
        If lngLen < 1 Then

            MyTextBox.Text = ""

            Exit Sub
        End If

        ' Compares the Shift_JIS byte count of the whole text with the limit. An exact match
        ' returns without cutting.
        intByteCnt = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(MyTextBox.Text)
        If lngLen = intByteCnt Then
            MyTextBox.Text = MyTextBox.Text
            Exit Sub
        End If

        strCutText = ""
        intByteCnt = 0

        ' Adds characters while the running byte total stays within lngLen. Text already under the
        ' limit comes out whole.
        For li_cnt = 1 To Len(MyTextBox.Text)

            intCharCode = Asc(Mid(MyTextBox.Text, li_cnt, 1))
            If intCharCode >= &H0 And intCharCode <= &HFF Then
                intByteCnt = intByteCnt + 1
                ' Stops before appending, so a character that would pass the limit is left out.
                ' With lngLen 5 and text "ab" plus two double-byte characters, the totals run 1,
                ' 2, 4, then 6. The loop stops there and keeps "ab" and the first double-byte
                ' character.
                If intByteCnt > lngLen Then Exit For
                strCutText = strCutText & Mid(MyTextBox.Text, li_cnt, 1)
            Else
                intByteCnt = intByteCnt + 2
                If intByteCnt > lngLen Then Exit For
                strCutText = strCutText & Mid(MyTextBox.Text, li_cnt, 1)
            End If

        Next li_cnt

        ' Only when characters were actually cut is the caret read and then moved back one
        ' position after the new text is set.
        If MyTextBox.Text = strCutText Then
            MyTextBox.Text = strCutText
        Else
            shtSelStatus = MyTextBox.SelectionStart
            MyTextBox.Text = strCutText
            If shtSelStatus > 0 Then MyTextBox.SelectionStart = shtSelStatus - 1
        End If

    End Sub
    '-------------------------------------------------------------------------------
    '  半角記号「¥」を削除する関数
    '  補足説明:ディレクトリーの最後に「¥」がある時、これを削除するために使用します
    '-----------------------------------------------------------------------------
    Public Sub Delete_Backslash(ByRef txtMyText As Windows.Forms.TextBox)

        ' Trims the text, then removes trailing "\" characters one at a time, trimming again after
        ' each. "C:\dir\ \" becomes "C:\dir". Each pass removes at least one character, so Len + 1
        ' passes are enough. Empty text exits at once because Right returns "".
        txtMyText.Text = Trim(txtMyText.Text)

        For shtCnt As Short = 0 To Len(txtMyText.Text)
            If Right(txtMyText.Text, 1) <> "\" Then
                Exit For
            Else
                txtMyText.Text = Left(txtMyText.Text, Len(txtMyText.Text) - 1)
                txtMyText.Text = Trim(txtMyText.Text)
            End If
        Next

    End Sub
    '-------------------------------------------------------------------------------
    '  ＮＵＬＬ文字を区切る関数
    '     sMyText 対象文字列
    '     bolTlim TRUEの時はTrim処理した文字列を返す
    '-----------------------------------------------------------------------------
    Public Function NullTrim(ByRef strMyText As String, ByRef bolTrim As Boolean) As String

        ' Returns the part before the first vbNullChar, or the whole string when there is none,
        ' and trims it when bolTrim is True. InStr is 1-based and returns 0 when nothing is found,
        ' so "AB" & vbNullChar & "CD" gives position 3 and the result "AB".
        Dim intPos As Short

        intPos = InStr(strMyText, vbNullChar)
        If 0 < intPos Then
            NullTrim = Left(strMyText, intPos - 1)
        Else
            NullTrim = strMyText
        End If

        If bolTrim = True Then
            NullTrim = Trim(NullTrim)
        End If

    End Function

    '-------------------------------------------------------------------------------
    '   DBの文字列設定を置換する関数
    '-----------------------------------------------------------------------------
    Public Function ReplaceDBString(ByVal strOrgText As String) As String

        ' Replaces each listed punctuation character with "_" and copies every other character.
        ' The length is always kept, so "a.b-c" becomes "a_b_c".
        Dim strConvText As String = ""
        Dim i As Integer

        For i = 0 To strOrgText.Length - 1
            Select Case strOrgText.Substring(i, 1)
                Case ".", "/", "*", ";", ":", "!", "#", "&", "-", "?", """", "'", "$", "%", "[", "]"
                    strConvText = strConvText & "_"
                Case Else
                    strConvText = strConvText & strOrgText.Substring(i, 1)
            End Select
        Next

        Return strConvText

    End Function

    '-------------------------------------------------------------------------------
    '   ファイル名で使用できない記号(DB以外)の置換関数
    '-----------------------------------------------------------------------------
    Public Function ReplaceFileString(ByVal strOrgText As String) As String

        ' Replaces the characters Windows does not allow in file names (\ / : * ? " < > |) with
        ' "_" and keeps the length. "a:b?.txt" becomes "a_b_.txt".
        Dim strConvText As String = ""
        Dim i As Integer

        For i = 0 To strOrgText.Length - 1
            Select Case strOrgText.Substring(i, 1)
                Case "\", "/", ":", "*", "?", """", "<", ">", "|"
                    strConvText = strConvText & "_"
                Case Else
                    strConvText = strConvText & strOrgText.Substring(i, 1)
            End Select
        Next

        Return strConvText


    End Function
    '----------------------------------------------------------------------------------------------------------
    '   入力規制関数
    '----------------------------------------------------------------------------------------------------------
    Public Sub TextBoxInputCheck(ByRef txtTextBox As System.Windows.Forms.TextBox, _
                                 ByRef intCond As Short, _
                  Optional ByRef bolDateTime As Boolean = False)

        Dim shtCnt As Short
        Dim shtMax As Short

        ' Sets the number of passes. Each check call removes at most one character, so the number
        ' of passes is also the most characters one call here can remove. Text of 30 characters
        ' gives 30 \ 14 + 1 = 3 passes. If more characters are wrong, some stay until the next
        ' call.
        shtMax = Len(txtTextBox.Text) \ COND_DATETIME + 1

        Select Case intCond

            Case COND_NON

            ' Digits only, with no sign, point or comma.
            Case COND_NUM

                For shtCnt = 1 To shtMax

                    fncTextBoxNumberCheck(txtTextBox)

                Next shtCnt

            ' Digits with at most one point, not at position 1.
            Case COND_NUMDIGIT

                For shtCnt = 1 To shtMax

                    fncTextBoxNumberCheck(txtTextBox, , , True)

                Next shtCnt

            ' Digits with a minus sign only at position 1.
            Case COND_NUMMARK

                For shtCnt = 1 To shtMax

                    fncTextBoxNumberCheck(txtTextBox, , True)

                Next shtCnt

            ' Digits with a leading minus sign and one point.
            Case COND_NUMDIGITMARK

                For shtCnt = 1 To shtMax

                    fncTextBoxNumberCheck(txtTextBox, , True, True)

                Next shtCnt

            ' ASCII letters and digits, with no exception character.
            Case COND_ABCNUM

                For shtCnt = 1 To shtMax

                    fncTextBoxAbcNumCheck(txtTextBox, "")

                Next shtCnt

            ' 7-bit ASCII characters only.
            Case COND_ASCII

                For shtCnt = 1 To shtMax

                    fncTextBoxCharCheck(txtTextBox)

                Next shtCnt

            ' ASCII plus the single-byte range 80 to FF.
            Case COND_KANA

                For shtCnt = 1 To shtMax

                    fncTextBoxCharCheck(txtTextBox, True)

                Next shtCnt

            ' Digits with up to five hyphens, none leading and none doubled.
            Case COND_TELNO

                For shtCnt = 1 To shtMax

                    fncTextBoxCodeCheck(txtTextBox, 5, "-")

                Next

            ' Letters and digits plus "-". Hyphens are not counted or placed, so "AB--" is
            ' accepted.
            Case COND_ZIPCODE

                For shtCnt = 1 To shtMax
                    fncTextBoxAbcNumCheck(txtTextBox, "-")
                Next

            ' Digits with up to two slashes.
            Case COND_DATE

                For shtCnt = 1 To shtMax
                    fncTextBoxCodeCheck(txtTextBox, 2, "/")
                Next

            ' Digits with up to two colons.
            Case COND_TIME

                For shtCnt = 1 To shtMax
                    fncTextBoxCodeCheck(txtTextBox, 2, ":")
                Next

            Case COND_DATETIME

                ' Filtering happens only when bolDateTime is set, and then the date rule applies,
                ' so ":" or a space would be removed. Otherwise the text is left unchanged.
                If bolDateTime Then
                    For shtCnt = 1 To shtMax
                        fncTextBoxCodeCheck(txtTextBox, 2, "/")
                    Next
                End If

            Case Else
        End Select

    End Sub

    '-------------------------------------------------------------------------------
    ' コンボボックスの選択位置を決める関数
    '-----------------------------------------------------------------------------
    Public Sub SetComboBoxSelectedIndex(ByRef cmbWork As ComboBox, _
                                        ByVal strValue As String)
        ' Selects the first item whose ToString text equals strValue and stops there. If nothing
        ' matches, the current selection is left as it was.
        Dim intCnt As Integer

        For intCnt = 0 To cmbWork.Items.Count - 1
            If cmbWork.Items(intCnt).ToString = strValue Then
                cmbWork.SelectedIndex = intCnt
                Exit Sub
            End If
        Next

    End Sub

    '-------------------------------------------------------------------------------
    ' データグリッドビューの各列幅設定関数
    '   データグリッドビューの列幅を見える状態のOriginalの値に設定する
    '-----------------------------------------------------------------------------
    Public Sub ResizeDataGridViewColumns(ByVal dgvDataGridView As Windows.Forms.DataGridView)

        ' Sizes an array to hold one width per column. A grid with no columns gives an empty
        ' array, and both loops are skipped.
        Dim DgvColumnWidth(dgvDataGridView.ColumnCount - 1) As Integer
        Dim intCnt As Integer

        ' In AllCells mode, the grid sizes each column to fit its content, and the loop below
        ' records those widths.
        dgvDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        For intCnt = 0 To dgvDataGridView.ColumnCount - 1
            DgvColumnWidth(intCnt) = dgvDataGridView.Columns(intCnt).Width
        Next

        ' Turning automatic sizing off must come after the widths are read, or the loop would
        ' record widths that were not fitted to content. Setting the recorded widths back keeps
        ' the fitted sizes as fixed widths that are no longer resized automatically.
        dgvDataGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

        For intCnt = 0 To dgvDataGridView.ColumnCount - 1
            dgvDataGridView.Columns(intCnt).Width = DgvColumnWidth(intCnt)
        Next

    End Sub

End Module
