Imports System.IO
Imports DataDynamics.ActiveReports

''' <summary>The report RptLP2546_Out and F5 preview, F6 print, F7 PDF.</summary>
<Collection("LP2546")>
Public Class ReportTests
    Implements IDisposable

    Private ReadOnly mfrm As LP2546.FrmLP2546

    ''' <summary>The test data plus a store Ｂ品店 (103) holding 2 of JAN 101 that came in transit.</summary>
    Private Const mstrＢ品 As String =
        "INSERT INTO TENPO VALUES (1, 103, 'Ｂ品店');" &
        "INSERT INTO SYOHN (KAISYA, TENPO, CD, MAKER, HINBAN, COLONO, SIZENO, KISETU, SIIRE, DKIN, UKIN, TEIKA, ZKOSU) SELECT KAISYA, 103, CD, MAKER, HINBAN, COLONO, SIZENO, KISETU, SIIRE, DKIN, UKIN, TEIKA, 0 FROM SYOHN WHERE TENPO = 100;" &
        "UPDATE SYOHN SET ZKOSU = 2 WHERE TENPO = 103 AND CD = 101;" &
        "INSERT INTO SITZM SELECT KAISYA, 103, JAN, MAKER, HINBAN, KISETU, SIIRE, S_DATE, 12, 2, DKIN, 2 * DKIN, 0 FROM SITZM WHERE TENPO = 100 AND JAN = 101 AND KUBN = 1;"

    ''' <summary>
    ''' xUnit builds a new instance per test, so every test starts on the Ｂ品 data, reset conditions
    ''' and a start date 30 days back.
    ''' </summary>
    Public Sub New(ByVal fixture As FormFixture)
        mfrm = fixture.Form
        subNewDB(mstrＢ品)
        mfrm.CntFP.cntFkey_Down_Chk(3)
        mfrm.txt売上期間F.Text = Format(Now.AddDays(-30), "yyyy/MM/dd")
    End Sub

    ''' <summary>
    ''' Dispose runs after each test and restores the base data, start conditions and 在庫あり for the
    ''' other classes of the collection.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        subNewDB("")
        mfrm.CntFP.cntFkey_Down_Chk(3)
        mfrm.rbn_在庫あり.Checked = True
    End Sub

    Private Shared Function FncText(ByVal sec As Section, ByVal strName As String) As String
        Return CType(sec.Controls.Find(Function(c) c.Name = strName), Label).Text
    End Function

    ''' <summary>Records, each time the section formats, the texts of the named controls.</summary>
    Private Shared Function FncWatch(ByVal rpt As ActiveReport, ByVal strSection As String, ParamArray strNames() As String) As List(Of String)
        ' The list fills only while rpt.Run formats: each Format of the section adds one entry of
        ' the texts joined by a bar, so a section printed three times gives three entries.
        Dim lst As New List(Of String)
        Dim sec As Section = rpt.Sections(strSection)
        AddHandler sec.Format, Sub() lst.Add(String.Join("|", strNames.Select(Function(n) FncText(sec, n))))
        Return lst
    End Function

    <Fact>
    Public Sub Report_DetailFootersWeeksPagesAndBookmarks()
        mfrm.rbn_すべて.Checked = True
        Assert.True(CBool(FncCall(mfrm, "Fncデーター取得処理")))
        ' The report gets the main window's key panel through gcntFP before it is built.
        LP2546.gcntFP = mfrm.CntFP
        Dim rpt As New LP2546.RptLP2546_Out
        Dim lstDetail As List(Of String) = FncWatch(rpt, "Detail", "lblIZ03", "lblSyoka", "lblSyokaDay")
        Dim lstGroup As List(Of String) = FncWatch(rpt, "GrpF1", "GtxtSIR", "TxtZAI03", "gtxtZAI99", "GlblSyoka", "glblSyokaDay")
        Dim lstTotal As List(Of String) = FncWatch(rpt, "ReportFooter", "RtxtSIR", "RtxtURI", "RlblSyoka", "rlblsyokaDay")
        Dim lstHead As List(Of String) = FncWatch(rpt, "GrpH1", "lblHT03", "Label25", "lblDSiire01")
        ' Run lays out the report, firing the Format handlers that fill the four lists.
        rpt.Run()

        ' Ｂ品 stock (column 3) leaves purchases and stock: P1 S 7 / (18 - 2 + 2 - 2) = 44%,
        ' 9 / (7 / 31) = 40 days
        Assert.Equal({"2|44%|40", "0||", "0|100%|"}, lstDetail)
        ' One group footer per 品番, P1 then Q1; the report footer's purchases add them, 22 + 2 =
        ' 24.
        Assert.Equal({"22|2|16|33%|62", "2|0|0|100%|"}, lstGroup)
        Assert.Equal({"24|9|39%|48"}, lstTotal)
        ' The header shows the Ｂ品 store name and the week as month and day: 20260308 Mod 10000 =
        ' 308, formatted 00/00 as 03/08.
        Assert.Equal("Ｂ品|" & Format(LP2546.gint1Week Mod 10000, "00/00") & "週|23", lstHead(0))
        Assert.Equal(1, rpt.Document.Pages.Count)
        ' One bookmark per 品番 with its name in brackets, empty for Q1.
        Assert.Equal({"品番：P1(シャツ)", "品番：Q1()"}, rpt.Document.Bookmarks.Select(Function(b) b.Text))
    End Sub

    <Fact>
    Public Sub F5_ShowsThePagesUntilClosed()
        Dim intPages As Integer = -1
        ' The preview is modal; the timer reads the viewer's page count and closes it so the F5
        ' call returns.
        subAnswer(Of LP2546.mFrmRptPrint)(Sub(frm)
                                              Dim viw As Viewer = frm.Controls.OfType(Of Viewer)().First()
                                              intPages = viw.Document.Pages.Count
                                              frm.Close()
                                          End Sub)
        mfrm.CntFP.cntFkey_Down_Chk(5)
        Assert.Equal(1, intPages)
    End Sub

    <Fact>
    Public Sub F6_PrintsAtOnce()
        ' Deleting PRINT first lets Single prove F6 left exactly one file, holding the product
        ' name and the page mark 1 / 1.
        Dim strDir As String = Path.Combine(gstrDir, "PRINT")
        If Directory.Exists(strDir) Then Directory.Delete(strDir, True)
        mfrm.CntFP.cntFkey_Down_Chk(6)
        Dim strText As String = File.ReadAllText(Directory.GetFiles(strDir).Single())
        Assert.Contains("シャツ", strText)
        Assert.Contains("1 / 1", strText)
    End Sub

    <Fact>
    Public Sub F7_WritesPdfOrSaysWhyNot()
        Dim strPdf As String = Path.Combine(gstrDir, "F7.PDF")
        File.Delete(strPdf)
        ' The save dialog is answered before F7 because it is modal; pdftotext reads the written
        ' PDF's text back.
        subAnswerSave(strPdf)
        mfrm.CntFP.cntFkey_Down_Chk(7)
        Assert.Equal("ＰＤＦを書出しました。", FncPanelMsg(mfrm))
        Dim psi As New ProcessStartInfo("pdftotext", """" & strPdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Dim strText As String = Process.Start(psi).StandardOutput.ReadToEnd()
        Assert.Contains("シャツ", strText)
        Assert.Contains("44%", strText)

        ' A path under /proc cannot be written, so the panel shows the cannot-create message;
        ' passing Nothing then presses Cancel.
        subAnswerSave("/proc/F7.PDF")
        mfrm.CntFP.cntFkey_Down_Chk(7)
        Assert.Equal("ファイルを作成できませんでした。", FncPanelMsg(mfrm))

        subAnswerSave(Nothing)
        mfrm.CntFP.cntFkey_Down_Chk(7)
        Assert.Equal("ＰＤＦ書出しを中止しました。", FncPanelMsg(mfrm))
    End Sub

End Class
