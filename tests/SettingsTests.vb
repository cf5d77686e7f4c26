''' <summary>
''' Tests Shift+F5, which asks for a password before the 設定 screen: a wrong one shows a message and
''' leaves no 設定 window visible, the right one opens the screen, whose header title is read before
''' F1 closes it. Each answer arms the next dialog's answer from inside its timer, because the
''' dialogs are modal and the test thread stays blocked in the key call.
''' </summary>
<Collection("LP2546")>
Public Class SettingsTests

    Private ReadOnly mfrm As LP2546.FrmLP2546

    Public Sub New(ByVal fixture As FormFixture)
        mfrm = fixture.Form
    End Sub

    ''' <summary>Types strPass into the password dialog, then runs subNext.</summary>
    Private Shared Sub subPassWord(ByVal strPass As String, ByVal subNext As Action)
        subAnswer(Of CmnLib.FrmPassWord)(Sub(frm)
                                              frm.Controls.OfType(Of TextBox)().First().Text = strPass
                                              frm.DialogResult = DialogResult.OK
                                              ' subNext arms the next answer only once the
                                              ' password form is up, so its timer cannot act on an
                                              ' earlier window.
                                              subNext()
                                          End Sub)
    End Sub

    ''' <summary>Shift+F5 (key 17) on the main window.</summary>
    Private Sub subShiftF5()
        ' 17 is 5 + 12, F5 on the Shift row.
        mfrm.CntFP.cntFkey_Down_Chk(17)
    End Sub

    <Fact>
    Public Sub 設定_WrongPasswordShowsMessageAndCloses()
        Dim fncMsg As Func(Of String) = Nothing
        subPassWord("999", Sub() fncMsg = FncAnswerMsgBox())
        subShiftF5()
        Assert.Equal("パスワードが違います。処理を終了します。", fncMsg())
        Assert.False(Application.OpenForms.OfType(Of LP2546.FrmLP2546_設定)().Any(Function(f) f.Visible))
    End Sub

    <Fact>
    Public Sub 設定_RightPasswordKeepsScreenOpenUntilF1()
        Dim strTitle As String = Nothing
        subPassWord("1234", Sub() subAnswer(Of LP2546.FrmLP2546_設定)(Sub(frm)
                                                                       strTitle = FncLabels(frm.CntHP)(0)
                                                                       frm.CntFP.cntFkey_Down_Chk(1)
                                                                   End Sub))
        subShiftF5()
        Assert.Equal("商品消化率", strTitle)
    End Sub

End Class
