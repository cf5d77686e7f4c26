''' <summary>
''' Checks the main window as FormFixture opens it: the header title and staff name, the key names,
''' and the start conditions (0000/00/00 to today, 品番 blank to the zzzzzzzzzzzzzzz upper bound, no
''' picks, 在庫あり, three stores). It also checks that the product master load keeps a product lacking
''' colour, size, name or supplier, with empty strings in their place.
''' </summary>
<Collection("LP2546")>
Public Class StartTests

    Private ReadOnly mfrm As LP2546.FrmLP2546

    Public Sub New(ByVal fixture As FormFixture)
        mfrm = fixture.Form
    End Sub

    <Fact>
    Public Sub Start_ShowsHeaderKeysAndStartConditions()
        Dim lstHead As List(Of String) = FncLabels(mfrm.CntHP)
        Assert.Equal("商品消化率", lstHead(0))
        Assert.Contains("試験担当", lstHead)
        Dim strKeys As String = String.Join("|", FncLabels(mfrm.CntFP))
        For Each strKey As String In {"終了", "中止", "表示", "即印字", "ＰＤＦ"}
            Assert.Contains(strKey, strKeys)
        Next
        Assert.Equal("0000/00/00", mfrm.txt売上期間F.Text)
        Assert.Equal(Format(Now, "yyyy/MM/dd"), mfrm.txt売上期間T.Text)
        Assert.Equal("", mfrm.txt品番F.Text.Trim)
        Assert.Equal("zzzzzzzzzzzzzzz", mfrm.txt品番T.Text)
        Assert.Equal("0件", mfrm.lbl選択件数_店舗.Text)
        Assert.Equal("0件", mfrm.lbl選択件数_メーカー.Text)
        Assert.True(mfrm.rbn_在庫あり.Checked)
        Assert.Equal(3, LP2546.gdtbTenpo.Rows.Count)
    End Sub

    <Fact>
    Public Sub 商品MF_KeepsProductWithoutColourSizeNameOrSupplier()
        ' Clearing both tables first shows that Fnc商品MF_Get alone fills them; Q1's row under
        ' colour 7, size 0 carries empty names, and P1's colour name comes through.
        LP2546.gdtbMain.Clear()
        LP2546.gdtbHinban.Clear()
        Assert.True(CBool(FncCall(mfrm, "Fnc商品MF_Get")))
        Dim drQ1 As DataRow = LP2546.gdtbMain.Rows.Find(New Object() {20, "Q1", 7, 0})
        Assert.NotNull(drQ1)
        Assert.Equal("", drQ1("CNAME"))
        Assert.Equal("", drQ1("SNAME"))
        Dim drH As DataRow = LP2546.gdtbHinban.Rows.Find(New Object() {20, "Q1"})
        Assert.Equal("", drH("HNAME"))
        Assert.Equal("", drH("SINAME"))
        Assert.Equal("黒", LP2546.gdtbMain.Rows.Find(New Object() {10, "P1", 1, 1})("CNAME"))
        Assert.Equal(3, LP2546.gdtbMain.Rows.Count)
    End Sub

End Class
