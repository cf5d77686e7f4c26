''' <summary>The conditions on the main window: pickers, calendar, 品番 search, date checks, F3.</summary>
<Collection("LP2546")>
Public Class ConditionTests

    Private ReadOnly mfrm As LP2546.FrmLP2546

    ''' <summary>
    ''' The form is shared by every test of the collection, so F3 first puts the conditions back to
    ''' their start values; without it a test would see the texts and picks an earlier test left
    ''' behind.
    ''' </summary>
    Public Sub New(ByVal fixture As FormFixture)
        mfrm = fixture.Form
        mfrm.CntFP.cntFkey_Down_Chk(3)
    End Sub

    <Fact>
    Public Sub MakerPick_SetsCountAndNarrowsData()
        ' subAnswer arms a timer before the click because the picker is modal and PerformClick
        ' blocks until it closes; the answer ticks the second of the two makers and confirms with
        ' OK.
        subAnswer(Of CmnLib.FrmSelectメーカー)(Sub(frm)
                                                  Dim lst As CheckedListBox = frm.Controls.OfType(Of CheckedListBox)().First()
                                                  Assert.Equal(2, lst.Items.Count)
                                                  lst.SetItemChecked(1, True)
                                                  frm.DialogResult = DialogResult.OK
                                              End Sub)
        mfrm.btn選択_メーカー.PerformClick()
        Assert.Equal("1件", mfrm.lbl選択件数_メーカー.Text)
        mfrm.rbn_すべて.Checked = True
        ' The data call must succeed with すべて; after switching to 在庫あり the test expects gdtbMain
        ' to hold the single row Q1.
        Assert.True(CBool(FncCall(mfrm, "Fncデーター取得処理")))
        mfrm.rbn_在庫あり.Checked = True
        Assert.Equal(1, LP2546.gdtbMain.Rows.Count)
        Assert.Equal("Q1", LP2546.gdtbMain.Rows(0)("HINBAN"))
    End Sub

    <Fact>
    Public Sub PickCancelled_LeavesNoPick()
        ' A tick made before Cancel must not count: the label stays 0件 and the season picker's
        ' mblnOutFlag stays False.
        subAnswer(Of CmnLib.FrmSelect季節)(Sub(frm)
                                              frm.Controls.OfType(Of CheckedListBox)().First().SetItemChecked(0, True)
                                              frm.DialogResult = DialogResult.Cancel
                                          End Sub)
        mfrm.btn選択_季節.PerformClick()
        Assert.Equal("0件", mfrm.lbl選択件数_季節.Text)
        Assert.False(LP2546.gFrm季節選択.mblnOutFlag)
    End Sub

    <Fact>
    Public Sub HomeInDateBox_CalendarFillsTheBox()
        ' a box holding a lone slash still opens the calendar
        Dim subPick = Sub(dtm As Date) subAnswer(Of LP2546.mFrmMCalender)(Sub(frm)
                                                                             ' Each pick sets the calendar date and sends Enter
                                                                             ' to its KeyDown handler; a timer is armed per pick
                                                                             ' because each Home opens a new modal calendar.
                                                                             frm.mclMCalender1.SetDate(dtm)
                                                                             FncCall(frm, "mFrmMCalender_KeyDown", frm, New KeyEventArgs(Keys.Enter))
                                                                         End Sub)
        subPick(New Date(2026, 11, 3))
        mfrm.txt売上期間F.Text = "/"
        ' Home in the start box opens the calendar; the date comes back as yyyy/MM/dd, and the end
        ' box still holds today's date.
        FncCall(mfrm, "txt売上期間F_KeyDown", mfrm.txt売上期間F, New KeyEventArgs(Keys.Home))
        Assert.Equal("2026/11/03", mfrm.txt売上期間F.Text)
        Assert.Equal(Format(Now, "yyyy/MM/dd"), mfrm.txt売上期間T.Text)

        subPick(New Date(2026, 11, 20))
        mfrm.txt売上期間T.Text = "/"
        FncCall(mfrm, "txt売上期間T_KeyDown", mfrm.txt売上期間T, New KeyEventArgs(Keys.Home))
        Assert.Equal("2026/11/20", mfrm.txt売上期間T.Text)
    End Sub

    <Fact>
    Public Sub HomeIn品番Box_SearchFillsTheBox()
        subAnswer(Of CmnLib.FrmMs_Get)(Sub(frm)
                                           Dim lst As ListBox = frm.Controls.OfType(Of ListBox)().First()
                                           Assert.Equal(1, lst.Items.Count)
                                           lst.SelectedIndex = 0
                                           FncCall(frm, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                                       End Sub)
        ' Home in the end 品番 box opens the search list; its single entry is selected and Enter
        ' sent, so the box takes P1.
        FncCall(mfrm, "txt品番T_KeyDown", mfrm.txt品番T, New KeyEventArgs(Keys.Home))
        Assert.Equal("P1", mfrm.txt品番T.Text)
    End Sub

    <Fact>
    Public Sub Period_WrongDateKeepsFocusAndStartAfterEndShowsMessage16()
        mfrm.txt売上期間T.Focus()
        mfrm.txt売上期間T.Text = "2026/13/45"
        ' The message box is armed before focus moves away, since the date check shows it modally
        ' on leaving; 2026/13/45 is no date, so focus returns to the end box.
        Dim fncMsg As Func(Of String) = FncAnswerMsgBox()
        mfrm.txt品番F.Focus()
        ' subPump lets the queued focus events and the message box run before the asserts.
        subPump()
        Assert.Equal("入力の日付が正しくありません", fncMsg())
        Assert.Same(mfrm.txt売上期間T, mfrm.ActiveControl)

        mfrm.txt売上期間F.Text = "2026/12/20"
        mfrm.txt売上期間T.Text = "2026/12/01"
        mfrm.txt品番F.Focus()
        subPump()
        ' A start of 2026/12/20 after an end of 2026/12/01 puts the text on the panel's message
        ' line, not in a box.
        Assert.Equal("売上期間の開始日が終了日を超えています。", FncPanelMsg(mfrm))

        ' with the pointer on F3 the boxes are not checked; a lone slash reads as no date
        mfrm.txt売上期間F.Text = "/"
        mfrm.txt売上期間T.Text = "/"
        ' The mouse-enter event for key 3 marks the pointer as over F3, so leaving the boxes skips
        ' the checks; Finally raises mouse-leave even if focusing fails, so the shared form is not
        ' left in that state.
        FncCall(mfrm, "CntFP_cntFkey_Mouse", True, 3)
        Try
            mfrm.txt品番F.Focus()
            subPump()
        Finally
            FncCall(mfrm, "CntFP_cntFkey_Mouse", False, 3)
        End Try
        Assert.Same(mfrm.txt品番F, mfrm.ActiveControl)
        Assert.Equal("品番を設定してください。", FncPanelMsg(mfrm).Trim)
    End Sub

    <Fact>
    Public Sub F3_PutsConditionsBack()
        mfrm.txt売上期間F.Text = "2026/01/01"
        mfrm.txt品番F.Text = "P1"
        mfrm.lbl選択件数_仕入先.Text = "3件"
        LP2546.gudt検索条件.intSiire_Sel = 3
        ' F3 is expected to reset the dates to 0000/00/00, clear the 品番 box, zero the supplier
        ' count in both the label and gudt検索条件, and reload the three stores.
        mfrm.CntFP.cntFkey_Down_Chk(3)
        Assert.Equal("0000/00/00", mfrm.txt売上期間F.Text)
        Assert.Equal("", mfrm.txt品番F.Text.Trim)
        Assert.Equal("0件", mfrm.lbl選択件数_仕入先.Text)
        Assert.Equal(0, LP2546.gudt検索条件.intSiire_Sel)
        Assert.Equal(3, LP2546.gdtbTenpo.Rows.Count)
    End Sub

    <Fact>
    Public Sub Focus_ShowsTheFieldsGuideMessage()
        ' Moving from 品番F to the end date box shows the 売上期間 guide; the line's text is trimmed
        ' before comparing.
        mfrm.txt品番F.Focus()
        mfrm.txt売上期間T.Focus()
        subPump()
        Assert.Equal("売上期間を設定してください。", FncPanelMsg(mfrm).Trim)
        mfrm.txt品番T.Focus()
        subPump()
        Assert.Equal("品番を設定してください。", FncPanelMsg(mfrm).Trim)
    End Sub

End Class
