''' <summary>F5's data (Fncデーター取得処理) on the test data, against figures counted by hand.</summary>
<Collection("LP2546")>
Public Class DataTests

    Private ReadOnly mfrm As LP2546.FrmLP2546

    ''' <summary>
    ''' F3 puts back conditions an earlier test left on the shared form.
    ''' </summary>
    Public Sub New(ByVal fixture As FormFixture)
        mfrm = fixture.Form
        mfrm.CntFP.cntFkey_Down_Chk(3)
    End Sub

    ''' <summary>
    ''' Dates are yyyyMMdd integers counted back from today; on 2026/03/10, 40 days ago gives
    ''' 20260129, the form HDATE, SDATE and UDATE are compared in.
    ''' </summary>
    Private Shared Function FncDate(ByVal intDaysAgo As Integer) As Integer
        Return CInt(Format(Now.AddDays(-intDaysAgo), "yyyyMMdd"))
    End Function

    ''' <summary>
    ''' Checking the radio button chooses the stock filter; Fncデーター取得処理 is reached by reflection and
    ''' gives False when nothing matches.
    ''' </summary>
    Private Function FncGet(ByVal rbn As RadioButton) As Boolean
        rbn.Checked = True
        Return CBool(FncCall(mfrm, "Fncデーター取得処理"))
    End Function

    <Fact>
    Public Sub データー取得_StoreColumnsWeeksRatesDatesAndPrices()
        ' a lone slash in the start box reads as no start, as 0000/00/00 does
        mfrm.txt売上期間F.Text = "/"
        Assert.True(FncGet(mfrm.rbn_すべて))
        ' per product, colour and size: stores 本店, 支店, ＦＣ店 in columns 1 to 3
        Dim drM As DataRow = LP2546.gdtbMain.Rows.Find(New Object() {10, "P1", 1, 1})
        ' gdtbMain is keyed by maker, 品番, colour and size; column 99 sums the three stores: stock
        ' 4 + 3 + 2 = 9, sales 4 + 2 + 1 = 7.
        Assert.Equal({4D, 4D, 3D, 2D, 2D, 1D, 9D, 7D}, {drM("ZAI01"), drM("URI01"), drM("ZAI02"), drM("URI02"), drM("ZAI03"), drM("URI03"), drM("ZAI99"), drM("URI99")})
        ' ALLUKOSU equals the 7 sold in URI99; returns come back negative.
        Assert.Equal({12D, 18D, -2, 7D}, {drM("HATYU"), drM("SIIRE"), drM("HENPIN"), drM("ALLUKOSU")})
        Assert.Equal(1, LP2546.gdtbMain.Rows.Find(New Object() {10, "P1", 1, 2})("FURI"))
        ' store 800's stock, though its row comes after the other stores'
        Assert.Equal(2, drM("BZAIKO"))

        ' per product: this week (all rows) and the week before (the D30 rows only); store 800's
        ' receipts count less its stock
        Dim drH As DataRow = LP2546.gdtbHinban.Rows.Find(New Object() {10, "P1"})
        ' Week-one rates: DSYOUKA1 is 7 sold over 21 - 2 = 19 received net, 36.84%; DKAISYU1 is
        ' 20000 over 19000, 105.26%.
        Assert.Equal({21D, -2D, 7D, 12D, 19000D, 20000D, 12000D}, {drH("DSIIRE1"), drH("DHENPIN1"), drH("DURIAGE1"), drH("DZAIKO1"), drH("ASIIRE1"), drH("AURIAGE1"), drH("ZDKEI1")})
        Assert.Equal(36.84D, Math.Round(CDec(drH("DSYOUKA1")), 2))
        Assert.Equal(105.26D, Math.Round(CDec(drH("DKAISYU1")), 2))
        Assert.Equal(13000D, drH("DSORI1"))
        Assert.Equal({20D, 4D, 14D}, {drH("DSIIRE2"), drH("DURIAGE2"), drH("DZAIKO2")})
        Assert.Equal(22.22D, Math.Round(CDec(drH("DSYOUKA2")), 2))
        ' Weeks start on Sunday, since DayOfWeek counts Sunday as 0: on Wednesday 2026/03/11
        ' gint1Week is 20260308 and gint4Week, 21 days earlier, 20260215.
        Dim dtmWeek As Date = Now.Date.AddDays(-CInt(Now.DayOfWeek))
        Assert.Equal(CInt(Format(dtmWeek, "yyyyMMdd")), LP2546.gint1Week)
        Assert.Equal(CInt(Format(dtmWeek.AddDays(-21), "yyyyMMdd")), LP2546.gint4Week)

        ' first order (and its store), first receipt, last sale; stores 100 to 102 prices, 101's special
        Assert.Equal({FncDate(40), FncDate(30), FncDate(0)}, {drH("HDATE"), drH("SDATE"), drH("UDATE")})
        Assert.Equal("本店", drH("HTENPO"))
        Assert.Equal({3000, 2500}, {drH("UKIN1"), drH("UKIN2")})
        Assert.False(CBool(drH("FLAG3")))
    End Sub

    <Fact>
    Public Sub データー取得_TwoJansOfOneKeyAddUpInTheStoreColumns()
        ' JAN 103 is P1 black S too: 6 in and 1 sold at 本店 30 days ago, 5 in stock
        subNewDB("INSERT INTO SYOHN (KAISYA, TENPO, CD, MAKER, HINBAN, COLONO, SIZENO, KISETU, SIIRE, DKIN, UKIN, TEIKA, ZKOSU) VALUES (1, 100, 103, 10, 'P1', 1, 1, 1, 501, 1000, 3000, 3000, 5);" &
                 "INSERT INTO SITZM SELECT KAISYA, TENPO, 103, MAKER, HINBAN, KISETU, SIIRE, S_DATE, KUBN, 6, DKIN, 6 * DKIN, 0 FROM SITZM WHERE TENPO = 100 AND JAN = 101 AND KUBN = 1;" &
                 "INSERT INTO URTZM SELECT KAISYA, TENPO, 103, MAKER, HINBAN, KISETU, SIIRE, S_DATE, KUBN, MKUBN, 1, URKIN, URKIN, 0 FROM URTZM WHERE TENPO = 100 AND JAN = 101 AND MKUBN = 0;")
        ' Finally rebuilds the database without JAN 103 and restores 在庫あり, so later tests of the
        ' collection see the base data.
        Try
            Assert.True(FncGet(mfrm.rbn_すべて))
            Dim drM As DataRow = LP2546.gdtbMain.Rows.Find(New Object() {10, "P1", 1, 1})
            Assert.Equal({9D, 5D, 14D, 8D}, {drM("ZAI01"), drM("URI01"), drM("ZAI99"), drM("URI99")})
        Finally
            subNewDB("")
            mfrm.rbn_在庫あり.Checked = True
        End Try
    End Sub

    <Fact>
    Public Sub データー取得_StockFilterKeepsWithWithoutOrAll()
        ' With stock gives 2 rows, without stock only Q1, and all 2 + 1 = 3.
        Assert.True(FncGet(mfrm.rbn_在庫あり))
        Assert.Equal(2, LP2546.gdtbMain.Rows.Count)
        Assert.True(FncGet(mfrm.rbn_在庫なし))
        Assert.Equal("Q1", LP2546.gdtbMain.Rows(0)("HINBAN"))
        Assert.Equal(1, LP2546.gdtbMain.Rows.Count)
        Assert.True(FncGet(mfrm.rbn_すべて))
        Assert.Equal(3, LP2546.gdtbMain.Rows.Count)
        ' 在庫あり is left checked, the start state StartTests expects.
        mfrm.rbn_在庫あり.Checked = True
    End Sub

    <Fact>
    Public Sub データー取得_StorePickNarrowsColumnsAndFigures()
        subAnswer(Of CmnLib.FrmSelect店舗)(Sub(frm)
                                              Dim lst As CheckedListBox = frm.Controls.OfType(Of CheckedListBox)().First()
                                              ' Ticking only 支店 makes it store column 1, so ZAI01
                                              ' and URI01 equal its 3 in stock and 2 sold, and the
                                              ' totals match them.
                                              lst.SetItemChecked(1, True)
                                              frm.DialogResult = DialogResult.OK
                                          End Sub)
        mfrm.btn選択_店舗.PerformClick()
        Assert.True(FncGet(mfrm.rbn_すべて))
        Assert.Equal("支店", LP2546.gdtbTenpo.Rows(0)("TENPONM"))
        Dim drM As DataRow = LP2546.gdtbMain.Rows.Find(New Object() {10, "P1", 1, 1})
        Assert.Equal({3D, 2D, 3D, 2D}, {drM("ZAI01"), drM("URI01"), drM("ZAI99"), drM("URI99")})
        Assert.Equal(4D, LP2546.gdtbHinban.Rows.Find(New Object() {10, "P1"})("ZKOSU"))
        mfrm.rbn_在庫あり.Checked = True
    End Sub

    <Fact>
    Public Sub データー取得_NoDataShowsMessage15()
        ' X9 to X9 matches no 品番; the message box is armed before the call because the message is
        ' modal, and the call returns False.
        mfrm.txt品番F.Text = "X9"
        mfrm.txt品番T.Text = "X9"
        Dim fncMsg As Func(Of String) = FncAnswerMsgBox()
        Assert.False(FncGet(mfrm.rbn_すべて))
        Assert.Equal("対象データがありません。", fncMsg())
        mfrm.rbn_在庫あり.Checked = True
    End Sub

End Class
