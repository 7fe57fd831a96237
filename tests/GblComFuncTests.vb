''' <summary>
''' Checks the shared text-box filters and helpers by running them on a throwaway TextBox and
''' comparing the text that remains. The cases pin these rules: signed decimals allow one leading
''' minus and one non-leading point. Phone numbers allow no leading or doubled hyphen and at most
''' five hyphens. Date-time checks run only when the flag is set. Each pass removes one character,
''' with more passes for longer text ("a1b" gives "1b"). A removal returns True and steps the caret
''' back. Truncation counts Shift_JIS bytes (5 bytes keep "あい"). Grid widths return to the all-cells
''' fit with auto-sizing off.
''' </summary>
Public Class GblComFuncTests

    Private Function Checked(ByVal strText As String, ByVal intCond As Integer, Optional ByVal bolDateTime As Boolean = False) As String
        Dim txtBox As New TextBox
        txtBox.Text = strText
        TextBoxInputCheck(txtBox, intCond, bolDateTime)
        Return txtBox.Text
    End Function

    <Theory>
    <InlineData(COND_NUM, "12a3", "123")>
    <InlineData(COND_NUMDIGITMARK, "-1.2.3", "-1.23")>
    <InlineData(COND_NUMDIGITMARK, ".5", "5")>
    <InlineData(COND_NUMDIGITMARK, "1-2", "12")>
    <InlineData(COND_TELNO, "-03", "03")>
    <InlineData(COND_TELNO, "03--1234", "03-1234")>
    <InlineData(COND_TELNO, "0-1-2-3-4-5-6", "0-1-2-3-4-56")>
    <InlineData(COND_ZIPCODE, "ab-12!", "ab-12")>
    <InlineData(COND_DATE, "12/3/4/", "12/3/4")>
    <InlineData(COND_TIME, "12:30:00:", "12:30:00")>
    <InlineData(COND_ASCII, "aｱ", "a")>
    <InlineData(COND_KANA, "aｱ", "aｱ")>
    <InlineData(COND_ASCII, "aあ", "a")>
    <InlineData(COND_KANA, "aあ", "a")>
    <InlineData(COND_LIST, "a!あ", "a!あ")>
    Public Sub InputCheckRemovesWhatTheConditionForbids(ByVal intCond As Integer, ByVal strText As String, ByVal strExpected As String)
        Assert.Equal(strExpected, Checked(strText, intCond))
    End Sub

    <Fact>
    Public Sub DateTimeIsCheckedOnlyWithBolDateTime()
        Assert.Equal("12/3/4/", Checked("12/3/4/", COND_DATETIME))
        Assert.Equal("12/3/4", Checked("12/3/4/", COND_DATETIME, True))
    End Sub

    <Fact>
    Public Sub EachPassRemovesOneCharacterAndLongerTextGetsMorePasses()
        Assert.Equal("1b", Checked("a1b", COND_NUM))
        Assert.Equal("1234567890123", Checked("x1234567890123y", COND_NUM))
    End Sub

    <Fact>
    Public Sub CheckFunctionsReturnTheRemovalAndMoveTheCaretBack()
        Dim txtBox As New TextBox
        txtBox.Text = "12a3"
        txtBox.SelectionStart = 3
        Assert.True(fncTextBoxNumberCheck(txtBox))
        Assert.Equal("123", txtBox.Text)
        Assert.Equal(2, txtBox.SelectionStart)
        Assert.False(fncTextBoxNumberCheck(txtBox))

        txtBox.Text = "12/3/4/"
        Assert.True(fncTextBoxCodeCheck(txtBox, 2, "/"))
        Assert.False(fncTextBoxCodeCheck(txtBox, 2, "/"))
    End Sub

    <Fact>
    Public Sub StrCutKeepsShiftJisBytesWithinTheLength()
        Dim txtBox As New TextBox
        txtBox.Text = "あいう"
        fncTextBoxStrCut(txtBox, 5)
        Assert.Equal("あい", txtBox.Text)
        fncTextBoxStrCut(txtBox, 0)
        Assert.Equal("", txtBox.Text)
    End Sub

    <Fact>
    Public Sub StringHelpers()
        Assert.Equal("AB", NullTrim("AB" & vbNullChar & "CD", False))
        Assert.Equal(" AB ", NullTrim(" AB ", False))
        Assert.Equal("AB", NullTrim(" AB " & vbNullChar, True))

        Dim txtPath As New TextBox
        txtPath.Text = "C:\work\ \"
        Delete_Backslash(txtPath)
        Assert.Equal("C:\work", txtPath.Text)

        Assert.Equal("a_b_c d", ReplaceDBString("a-b.c d"))
        Assert.Equal("a_b_c-d", ReplaceFileString("a:b?c-d"))
    End Sub

    <Fact>
    Public Sub ComboBoxSelectsTheMatchOrKeepsTheSelection()
        Dim cmbBox As New ComboBox
        cmbBox.Items.AddRange(New Object() {"100ms", "200ms", "400ms"})
        cmbBox.SelectedIndex = 0
        SetComboBoxSelectedIndex(cmbBox, "400ms")
        Assert.Equal(2, cmbBox.SelectedIndex)
        SetComboBoxSelectedIndex(cmbBox, "300ms")
        Assert.Equal(2, cmbBox.SelectedIndex)
    End Sub

    <Fact>
    Public Sub DataGridViewKeepsTheFittedWidthsWithoutAutoSizing()
        RunOnUiThread(Sub()
                          Using frmHost As New Form
                              Dim dgvGrid As New DataGridView
                              frmHost.Controls.Add(dgvGrid)
                              dgvGrid.ColumnCount = 2
                              dgvGrid.Rows.Add("a", "a much longer cell text")
                              frmHost.Show()
                              dgvGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                              Dim intFitted() As Integer = {dgvGrid.Columns(0).Width, dgvGrid.Columns(1).Width}
                              dgvGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                              dgvGrid.Columns(0).Width = 200
                              dgvGrid.Columns(1).Width = 20

                              ResizeDataGridViewColumns(dgvGrid)

                              Assert.Equal(DataGridViewAutoSizeColumnsMode.None, dgvGrid.AutoSizeColumnsMode)
                              Assert.Equal(intFitted, New Integer() {dgvGrid.Columns(0).Width, dgvGrid.Columns(1).Width})
                              Assert.True(intFitted(1) > intFitted(0))
                          End Using
                      End Sub)
    End Sub

End Class
