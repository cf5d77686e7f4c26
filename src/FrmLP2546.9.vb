' Collects store, maker, supplier and season selections through modal selection forms and turns
' them, together with the sales period and product number text boxes, into SQL condition fragments
' and aggregation arrays; it also writes a PDF. Each Sub…自由選択 method fills gudt検索条件 with a
' comma-joined code list, a name list and a selected count. The subWhere methods read those lists
' into the shared gstrWhere strings, and the …_範囲_To_集計 methods copy the same choices directly
' from the selection forms into gFrm集計明細. A selected count of zero makes both kinds of consumer do
' nothing, so a selection method must finish with confirmation before they yield a condition.
' FncPDFFile_Out leaves file naming and writing to gobjCommDB and reports the resulting status on
' the function panel.
Option Strict Off
Option Explicit On

Imports System.Math

Imports System.Data.OracleClient
Partial Public Class FrmLP2546
    Inherits System.Windows.Forms.Form

    'XMLデータ定義
    Structure XmlData
        Dim Xml名称 As String
        Dim Xmlタイトル As String
        Dim Xml店舗 As String
        Dim Xml年月 As String
        Dim Xml日付 As String
        Dim Xml大分類 As String
        Dim Xml分類 As String
        Dim Xml部門 As String
        Dim Xmlメーカー As String
        Dim Xml仕入先 As String
        Dim Xml商品 As String
        Dim Xml得意先 As String
        Dim Xml担当者 As String
        Dim Xmlクラス As String
        Dim Xml委託 As String
        Dim Xmlレポート As String
        Dim Xmlレジ As String
        Dim Xml品番 As String
        Dim Xmlカラー As String
        Dim Xmlサイズ As String
        Dim Xml季節 As String
        Dim Xml年月日 As String
        Dim Xml年月日２ As String
        Dim Xml年月日３ As String
        Dim Xml年月日４ As String
        Dim Xml年月日５ As String
        Dim Xml店舗１ As String
        Dim Xmlテンダー As String
        Dim Xmlチェック1 As String
        Dim Xmlチェック2 As String
        Dim Xmlラジオ1 As String
        Dim Xmlラジオ2 As String
        Dim Xmlラジオ3 As String
        Dim Xml帳票ヘッダーA As String
        Dim Xml帳票ヘッダーB As String
        Dim Xml帳票ヘッダーC As String
        Dim Xml帳票ヘッダーD As String
        Dim Xmlプリンター As String

    End Structure

    ''' <summary>
    ''' Copies the codes of the seasons ticked in gFrm季節選択 into gFrm集計明細, packed in list order, and
    ''' sets the free-selection count and flag there. It returns at once when no season was chosen,
    ''' leaving gFrm集計明細 unchanged. Example: three entries flagged on, off, on with codes 10, 20, 30
    ''' give mudtKISETU_SET = {10, 30} and mintKISETU_Free_MAX = 2.
    ''' </summary>
    Private Sub sub季節_範囲_To_集計()
        Dim intIndex As Integer
        Dim intCnt As Integer
        Dim intSET As Integer

        ' The loop bound is the selection form's own entry count, not a value from gudt検索条件.
        intSET = gFrm季節選択.mintKisetu_Max

        If gudt検索条件.intKisetu_Sel = 0 Then
            Exit Sub
        End If

        With gFrm集計明細
            ' Starting at -1 puts the first hit at index 0, so mintKISETU_Free_MAX = intCnt + 1
            ' always equals the number of codes copied so far.
            intCnt = -1

            .gPara基本.Item(29).blnWhereFlag = True
            ' Emptying the array first drops codes left over from an earlier run; each hit then
            ' grows it by one slot with ReDim Preserve, which keeps the earlier entries.
            .mudtKISETU_SET = New Integer() {}
            .mintKISETU_Free_MAX = 0
            .mblnKisetuFree = True

            For intIndex = 0 To intSET - 1

                If gFrm季節選択.mudtKISETU_SET(intIndex).blnSEL = True Then

                    intCnt += 1
                    .mintKISETU_Free_MAX = intCnt + 1
                    ReDim Preserve .mudtKISETU_SET(intCnt)
                    .mudtKISETU_SET(intCnt) = gFrm季節選択.mudtKISETU_SET(intIndex).intCd

                End If

            Next
        End With

    End Sub

    ''' <summary>
    ''' Same packing as the season version, for makers: ticked maker codes from gFrmメーカー選択 go into
    ''' mudtMAKER_SET in list order, entry 8 of gPara基本 is flagged, and the count goes to
    ''' mintMAKER_Free_MAX. It returns early when gudt検索条件.intMaker_Sel is 0.
    ''' </summary>
    Private Sub subメーカー_範囲_To_集計()
        Dim intIndex As Integer
        Dim intCnt As Integer
        Dim intSET As Integer

        intSET = gFrmメーカー選択.mintmaker_Max

        If gudt検索条件.intMaker_Sel = 0 Then
            Exit Sub
        End If

        With gFrm集計明細
            intCnt = -1

            .gPara基本.Item(8).blnWhereFlag = True
            .mudtMAKER_SET = New Integer() {}
            .mintMAKER_Free_MAX = 0
            .mblnMakerFree = True

            For intIndex = 0 To intSET - 1

                If gFrmメーカー選択.mudtmaker_SET(intIndex).blnSEL = True Then

                    intCnt += 1
                    .mintMAKER_Free_MAX = intCnt + 1
                    ReDim Preserve .mudtMAKER_SET(intCnt)
                    .mudtMAKER_SET(intCnt) = gFrmメーカー選択.mudtmaker_SET(intIndex).intCd

                End If

            Next
        End With

    End Sub

    ''' <summary>
    ''' Supplier counterpart of the maker version, filling mudtSIIRE_SET and mintSIIRE_Free_MAX and
    ''' flagging entry 7 of gPara基本. It returns early when intSiire_Sel is 0.
    ''' </summary>
    Private Sub sub仕入先_範囲_To_集計()
        Dim intIndex As Integer
        Dim intCnt As Integer
        Dim intSET As Integer

        intSET = gFrm仕入先選択.mintSiire_Max

        If gudt検索条件.intSiire_Sel = 0 Then
            Exit Sub
        End If

        With gFrm集計明細
            intCnt = -1

            .gPara基本.Item(7).blnWhereFlag = True
            .mudtSIIRE_SET = New Integer() {}
            .mintSIIRE_Free_MAX = 0
            .mblnSiireFree = True

            For intIndex = 0 To intSET - 1

                If gFrm仕入先選択.mudtSiire_SET(intIndex).blnSEL = True Then

                    intCnt += 1
                    .mintSIIRE_Free_MAX = intCnt + 1
                    ReDim Preserve .mudtSIIRE_SET(intCnt)
                    .mudtSIIRE_SET(intCnt) = gFrm仕入先選択.mudtSiire_SET(intIndex).intCd

                End If

            Next
        End With

    End Sub

    ''' <summary>
    ''' Builds the store IN condition from the comma-joined code list stored by Sub店舗自由選択, or an
    ''' empty string when no store is selected. Example: strTENPO_CD "3,12" gives " AND  A.TENPO IN(
    ''' 3,12) ".
    ''' </summary>
    Private Sub subWhere店舗()
        gstrWhereTenpo = ""

        If gudt検索条件.intTenpo_Sel = 0 Then Exit Sub

        ' The list is inserted as text, so it must already be a comma-separated SQL list; the
        ' selection method builds it from formatted integers.
        gstrWhereTenpo = gstrWhereTenpo & " AND " & " A.TENPO IN( "
        gstrWhereTenpo = gstrWhereTenpo & gudt検索条件.strTENPO_CD & ") "

    End Sub

    ''' <summary>
    ''' Same shape as subWhere店舗, but on A.KISETU with strKisetu_CD. gstrWhereKisetu is reset first,
    ''' so a cleared selection also clears the condition.
    ''' </summary>
    Private Sub subWhere季節()
        gstrWhereKisetu = ""

        If gudt検索条件.intKisetu_Sel = 0 Then
            Exit Sub
        End If

        gstrWhereKisetu = gstrWhereKisetu & " AND " & " A.KISETU IN( "
        gstrWhereKisetu = gstrWhereKisetu & gudt検索条件.strKisetu_CD & ") "

    End Sub

    ''' <summary>
    ''' Maker counterpart on A.MAKER; the result is empty when intMaker_Sel is 0.
    ''' </summary>
    Private Sub subWhereメーカー()
        gstrWhereMaker = ""

        If gudt検索条件.intMaker_Sel = 0 Then Exit Sub

        gstrWhereMaker = gstrWhereMaker & " AND " & " A.MAKER IN( "
        gstrWhereMaker = gstrWhereMaker & gudt検索条件.strMaker_CD & ") "

    End Sub

    ''' <summary>
    ''' Supplier counterpart on A.SIIRE; the result is empty when intSiire_Sel is 0.
    ''' </summary>
    Private Sub subWhere仕入先()
        gstrWhereSiire = ""

        If gudt検索条件.intSiire_Sel = 0 Then Exit Sub

        gstrWhereSiire = gstrWhereSiire & " AND " & " A.SIIRE IN( "
        gstrWhereSiire = gstrWhereSiire & gudt検索条件.strSiire_CD & ") "

    End Sub

    ''' <summary>
    ''' Builds the sales period condition on A.S_DATE as yyyyMMdd numbers. Removing the slashes from
    ''' yyyy/MM/dd text leaves the 8-digit form. Val reads text that is not a number, such as a
    ''' lone slash, as 0.
    ''' </summary>
    Private Sub subWhere日付()
        Dim lngTaishouBi_From As Long
        Dim lngTaishouBi_TO As Long

        lngTaishouBi_From = Val(Replace(txt売上期間F.Text, "/", ""))
        lngTaishouBi_TO = Val(Replace(txt売上期間T.Text, "/", ""))

        gstrWhereDate = ""
        ' There are three outcomes. If the ends are 0 and 99999999, no condition is added. Equal
        ' ends give an equality test. Anything else gives an inclusive BETWEEN, which matches no
        ' rows when From is greater than To.
        If lngTaishouBi_From = 0 And lngTaishouBi_TO = 99999999 Then
            '日付設定なし
        ElseIf lngTaishouBi_From = lngTaishouBi_TO Then
            gstrWhereDate = "  AND  A.S_DATE = " & lngTaishouBi_From
        Else
            gstrWhereDate = "  AND  A.S_DATE BETWEEN " & lngTaishouBi_From & " AND " & lngTaishouBi_TO
        End If

    End Sub

    ''' <summary>
    ''' Builds the product number condition from the two trimmed text boxes, doubling single quotes
    ''' so that each value stays a single SQL string literal.
    ''' </summary>
    Private Sub subWhere品番()
        Dim strHINBANA前 As String
        Dim strHINBANA後 As String

        strHINBANA前 = Trim(txt品番F.Text)
        strHINBANA後 = Trim(txt品番T.Text)

        gstrWhereHinban = ""
        ' With From blank and To at fifteen z characters, no condition is added. Equal ends give
        ' an equality test. Otherwise BETWEEN compares the texts by the database's string
        ' ordering.
        If strHINBANA前 = "" And strHINBANA後 = "zzzzzzzzzzzzzzz" Then
        ElseIf strHINBANA前 = strHINBANA後 Then
            gstrWhereHinban = "  AND  A.HINBAN = '" & Replace(strHINBANA前, "'", "''") & "'"
        Else
            gstrWhereHinban = " AND " & " A.HINBAN " & " BETWEEN " & "'" & Replace(strHINBANA前, "'", "''") & "'" & " AND " & "'" & Replace(strHINBANA後, "'", "''") & "'"
        End If

    End Sub

    ''' <summary>
    ''' Opens the maker selection form, set up from item 8 of gudt項目Data. If the user confirms, it
    ''' rewrites the maker code list, name list, selected count and entry count in gudt検索条件.
    ''' intMaker_Sel is zeroed before the dialog opens, so closing without confirmation leaves it at
    ''' 0. That disables the maker condition in subWhereメーカー and subメーカー_範囲_To_集計, even though
    ''' strMaker_CD keeps its old text.
    ''' </summary>
    Public Sub Subメーカー自由選択()
        ' ********************************************************************************
        '   処理概要   : メーカー自由選択
        '   備考       : 
        ' ********************************************************************************

        Dim i As Integer
        Dim strCD As String
        Dim strNM As String

        With gFrmメーカー選択
            .gobjcommDB = gobjCommDB
            .mintメーカー選択 = gudt項目Data(8).mintFlag
            ' The caption passed to the selection form is the item name with every * and :
            ' removed.
            .mstr名称 = Replace(Replace(gudt項目Data(8).mstrName, "*", ""), ":", "")
            .mintmaker_S = CInt(gudt項目Data(8).mlngInitFrom)
            .mintmaker_E = CInt(gudt項目Data(8).mlngInitTo)
            .mintmaker_Max = gudt検索条件.intMaker_Max

            gudt検索条件.intMaker_Sel = 0

            '起動と終了のログを作成しない
            .gobjcommDB.mbln起動終了No_Log = True
            ' ShowDialog blocks until the form closes; mblnOutFlag and the ticked entries read
            ' next are whatever that form left set.
            .ShowDialog()

            '次の処理がある場合----- Start
            If .mblnOutFlag = True Then
                strCD = "" : strNM = ""

                gudt検索条件.intMaker_Sel = 0

                For i = 0 To .mintmaker_Max - 1
                    If .mudtmaker_SET(i).blnSEL = True Then
                        If strCD <> "" Then
                            strCD = strCD & ","
                            strNM = strNM & ","
                        End If
                        ' Format "#####0" writes the code with no leading zeros or group
                        ' separators, so codes 7 and 42 give "7,42". Names are joined the same way
                        ' and in the same order.
                        strCD = strCD & Format(.mudtmaker_SET(i).intCd, "#####0")
                        strNM = strNM & .mudtmaker_SET(i).strNM.Trim

                        gudt検索条件.intMaker_Sel = gudt検索条件.intMaker_Sel + 1
                    End If
                Next

                gudt検索条件.strMaker_CD = strCD
                gudt検索条件.strMaker_NM = strNM
                gudt検索条件.intMaker_Max = .mintmaker_Max

            End If


        End With
    End Sub

    ''' <summary>
    ''' Supplier counterpart of Subメーカー自由選択, driven by item 7 of gudt項目Data and storing its results
    ''' in the Siire fields of gudt検索条件.
    ''' </summary>
    Public Sub Sub仕入先自由選択()
        ' ********************************************************************************
        '   処理概要   : 仕入先自由選択
        '   備考       : 
        ' ********************************************************************************

        Dim i As Integer
        Dim strCD As String
        Dim strNM As String

        With gFrm仕入先選択
            .gobjcommDB = gobjCommDB
            .mint仕入先選択 = gudt項目Data(7).mintFlag
            .mstr名称 = Replace(Replace(gudt項目Data(7).mstrName, "*", ""), ":", "")
            .mintSiire_S = CInt(gudt項目Data(7).mlngInitFrom)
            .mintSiire_E = CInt(gudt項目Data(7).mlngInitTo)
            .mintSiire_Max = gudt検索条件.intSiire_Max

            gudt検索条件.intSiire_Sel = 0

            '起動と終了のログを作成しない
            .gobjcommDB.mbln起動終了No_Log = True
            .ShowDialog()

            '次の処理がある場合----- Start
            If .mblnOutFlag = True Then
                strCD = "" : strNM = ""

                gudt検索条件.intSiire_Sel = 0

                For i = 0 To .mintSiire_Max - 1
                    If .mudtSiire_SET(i).blnSEL = True Then
                        If strCD <> "" Then
                            strCD = strCD & ","
                            strNM = strNM & ","
                        End If
                        strCD = strCD & Format(.mudtSiire_SET(i).intCd, "#####0")
                        strNM = strNM & .mudtSiire_SET(i).strNM.Trim

                        gudt検索条件.intSiire_Sel = gudt検索条件.intSiire_Sel + 1
                    End If
                Next

                gudt検索条件.strSiire_CD = strCD
                gudt検索条件.strSiire_NM = strNM
                gudt検索条件.intSiire_Max = .mintSiire_Max

            End If


        End With
    End Sub

    ''' <summary>
    ''' Season counterpart, driven by item 19. Codes are formatted with "###0", and the selected
    ''' count is zeroed before the form opens, as in the other selection methods.
    ''' </summary>
    Public Sub Sub季節自由選択()
        ' ********************************************************************************
        '   処理概要   : 季節自由選択
        '   備考       : 
        ' ********************************************************************************

        Dim i As Integer
        Dim strCD As String
        Dim strNM As String

        With gFrm季節選択
            .gobjcommDB = gobjCommDB
            .mint季節選択 = gudt項目Data(19).mintFlag
            .mstr名称 = Replace(Replace(gudt項目Data(19).mstrName, "*", ""), ":", "")
            .mintKisetu_S = CInt(gudt項目Data(19).mlngInitFrom)
            .mintKisetu_E = CInt(gudt項目Data(19).mlngInitTo)

            gudt検索条件.intKisetu_Sel = 0
            .mintKisetu_Max = gudt検索条件.intKisetu_Max

            '起動と終了のログを作成しない
            .gobjcommDB.mbln起動終了No_Log = True
            .ShowDialog()

            '次の処理がある場合----- Start
            If .mblnOutFlag = True Then
                strCD = "" : strNM = ""

                gudt検索条件.intKisetu_Sel = 0

                For i = 0 To .mintKisetu_Max - 1
                    If .mudtKISETU_SET(i).blnSEL = True Then
                        If strCD <> "" Then
                            strCD = strCD & ","
                            strNM = strNM & ","
                        End If
                        strCD = strCD & Format(.mudtKISETU_SET(i).intCd, "###0")
                        strNM = strNM & .mudtKISETU_SET(i).strNM.Trim

                        gudt検索条件.intKisetu_Sel = gudt検索条件.intKisetu_Sel + 1
                    End If
                Next

                gudt検索条件.strKisetu_CD = strCD
                gudt検索条件.strKisetu_NM = strNM
                gudt検索条件.intKisetu_Max = .mintKisetu_Max

            End If


        End With
    End Sub

    ''' <summary>
    ''' Store counterpart, driven by item 1. It also rebuilds gdtbTenpo from the confirmed
    ''' selection, with one row per distinct selected store code holding its code, trimmed name and
    ''' a running number.
    ''' </summary>
    Public Sub Sub店舗自由選択()
        ' ********************************************************************************
        '   処理概要   : 店舗自由選択
        '   備考       : 
        ' ********************************************************************************

        Dim i As Integer
        Dim lngRec As Integer
        Dim strCD As String
        Dim strNM As String
        Dim vntSearch(0) As Object
        Dim drwDATA As DataRow

        With gFrm店舗選択
            .gobjcommDB = gobjCommDB
            .mint店舗選択 = gudt項目Data(1).mintFlag
            .mstr名称 = Replace(Replace(gudt項目Data(1).mstrName, "*", ""), ":", "")
            .mintTenpo_S = CInt(gudt項目Data(1).mlngInitFrom)
            .mintTenpo_E = CInt(gudt項目Data(1).mlngInitTo)

            gudt検索条件.intTenpo_Sel = 0
            .mintTenpo_Max = gudt検索条件.intTenpo_Max

            '起動と終了のログを作成しない
            .gobjcommDB.mbln起動終了No_Log = True
            .ShowDialog()

            '次の処理がある場合----- Start
            If .mblnOutFlag = True Then
                strCD = "" : strNM = ""

                gudt検索条件.intTenpo_Sel = 0

                For i = 0 To .mintTenpo_Max - 1
                    If .mudtTENPO_SET(i).blnTSEL = True Then
                        If strCD <> "" Then
                            strCD = strCD & ","
                            strNM = strNM & ","
                        End If
                        strCD = strCD & Format(.mudtTENPO_SET(i).intCd, "####0")
                        strNM = strNM & .mudtTENPO_SET(i).strTNM.Trim

                        gudt検索条件.intTenpo_Sel = gudt検索条件.intTenpo_Sel + 1
                    End If
                Next

                ' Clearing first makes the table reflect only this confirmation; a cancelled
                ' dialog skips the whole block and leaves the previous rows in place.
                gdtbTenpo.Clear()
                For i = 0 To .mintTenpo_Max - 1

                    If .mudtTENPO_SET(i).blnTSEL = True Then

                        ' lngRec starts at 0 and counts every ticked store, so NO follows list
                        ' position starting from 1. A code skipped as already present still uses
                        ' up a number.
                        lngRec += 1
                        vntSearch(0) = .mudtTENPO_SET(i).intCd

                        ' Rows.Find searches by the table's primary key and throws if none is
                        ' defined; when a code is already present, its first row is kept.
                        drwDATA = gdtbTenpo.Rows.Find(vntSearch)
                        If drwDATA Is Nothing Then

                            drwDATA = gdtbTenpo.NewRow()
                            drwDATA("TENPOCD") = .mudtTENPO_SET(i).intCd
                            drwDATA("TENPONM") = Trim(.mudtTENPO_SET(i).strTNM)
                            drwDATA("NO") = lngRec

                            gdtbTenpo.Rows.Add(drwDATA)

                        End If

                    End If

                Next i

                ' With more than 14 rows, the 14th row (index 13) is renamed その他 and the rows
                ' after it are unchanged. For example, 20 stores leave rows 1–13 named, row 14 as
                ' その他 and rows 15–20 named.
                If gdtbTenpo.Rows.Count > 14 Then
                    drwDATA = gdtbTenpo.Rows(13)
                    drwDATA("TENPONM") = "その他"
                End If

                gudt検索条件.strTENPO_CD = strCD
                gudt検索条件.strTENPO_NM = strNM
                gudt検索条件.intTenpo_Max = .mintTenpo_Max
            End If

        End With
    End Sub
    ''' <summary>
    ''' Sets the dialog title, default folder, file name and filters on gobjCommDB and runs its
    ''' writer. It then picks a message by status (0→29, 1→22, 2→23, anything else→20), shows it on
    ''' the function panel and returns the status unchanged.
    ''' </summary>
    Private Function FncPDFFile_Out() As Integer
        ' ********************************************************************************
        '   機能       : PDFファイル書き込み処理
        '   返り値     : 0.正常,1.ファイル作成失敗,2.PDF失敗
        '   機能説明   : PDFファイルを書き込みます
        '   備考       : 
        ' ********************************************************************************
        Dim i As Integer
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        ' Both full-width and half-width spaces are removed from the header title, which is then
        ' followed by "_", the program id and ".PDF".
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"

        'ＰＤＦ書き込み処理
        gobjCommDB.pfcCSV_Write_Main()

        i = gobjCommDB.mintCSV_Write_Status

        Select Case i
            Case 0 '--- 正常終了
                With gobjCommDB
                    ' mcntFPstrMsg is set only when the message lookup succeeds; otherwise the
                    ' panel redisplays whatever message it already held.
                    If .FncGET_MSG(29, 29) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                '印刷日付--------------------------------------------------------------------------------
                CntFP.cntsubFP_Disp(5)
                '----------------------------------------------------------------------------------------
            Case 1 '--- ﾌｧｲﾙ作成失敗
                With gobjCommDB
                    If .FncGET_MSG(22, 22) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    '印刷日付--------------------------------------------------------------------------------
                    CntFP.cntsubFP_Disp(5)
                    '----------------------------------------------------------------------------------------
                End With
            Case 2 '--- PDF失敗
                With gobjCommDB
                    If .FncGET_MSG(23, 23) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    '印刷日付--------------------------------------------------------------------------------
                    CntFP.cntsubFP_Disp(5)
                    '----------------------------------------------------------------------------------------
                End With
            Case Else
                With gobjCommDB
                    If .FncGET_MSG(20, 20) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    '印刷日付--------------------------------------------------------------------------------
                    CntFP.cntsubFP_Disp(5)
                    '----------------------------------------------------------------------------------------
                End With
        End Select
        Return i
    End Function

End Class
