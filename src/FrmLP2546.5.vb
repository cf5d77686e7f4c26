' Fills per-item figures in the shared table gdtbHinban and per item/color/size figures in
' gdtbMain, then derives percentage columns from them. Data comes either from a three-branch UNION
' ALL query over HACYU, SITZM and URTZM, or from the shared aggregation dialog gFrm集計明細, which is
' configured through its gPara arrays, shown modally and read back from gudtOutTable_1 unless
' cancelled. Every merge looks rows up by primary key with Rows.Find and skips keys that are not
' already present, so both tables must be loaded and keyed before these routines run. Fnc品番動向_Get
' runs four weekly passes over gobj日付管理, and each pass calls its fetch steps in order.
Option Explicit On

Partial Public Class FrmLP2546
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes three figures for each of periods 1 to 4. Sell-through is DSYOUKAn = DURIAGEn /
    ''' (DSIIREn + DHENPINn) * 100; for example DURIAGE1=30, DSIIRE1=50, DHENPIN1=10 gives 30/60*100
    ''' = 50. Recovery is DKAISYUn = AURIAGEn / ASIIREn * 100. DSORIn is AURIAGEn - (ASIIREn -
    ''' ZDKEIn). Quantities go through CInt, so fractional values are rounded to integers, while
    ''' ZDKEIn goes through CDec and keeps its decimals.
    ''' </summary>
    Private Sub SubgdtbHinban_Compute(ByVal RowH As DataRow)

        Dim decHURI As Decimal
        Dim decSIR As Decimal
        Dim decHEN As Decimal
        Dim decZEN As Decimal
        Dim decZENKURI As Decimal        '前月繰越（売上値）

        '消化1
        decSIR = CInt(RowH.Item("DSIIRE1"))
        decHURI = CInt(RowH.Item("DURIAGE1"))
        decHEN = CInt(RowH.Item("DHENPIN1"))
        ' Zero or negative sales, or a denominator at or below zero, stores 0. This avoids
        ' division by zero and keeps the percentage from going negative.
        If decHURI <= 0 Or (decSIR + decHEN) <= 0 Then
            RowH.Item("DSYOUKA1") = 0
        Else
            RowH.Item("DSYOUKA1") = decHURI / (decSIR + decHEN) * 100
        End If

        '回収1
        decZEN = CInt(RowH.Item("ASIIRE1"))
        decHURI = CInt(RowH.Item("AURIAGE1"))
        decZENKURI = CDec(RowH.Item("ZDKEI1"))
        ' Uses the same guard for recovery. The divisor is the A-side purchase figure only, with
        ' no returns added.
        If decHURI <= 0 Or decZEN <= 0 Then
            RowH.Item("DKAISYU1") = 0
        Else
            RowH.Item("DKAISYU1") = decHURI / decZEN * 100
        End If

        '売上率
        If decHURI = 0 Then
            RowH.Item("DSORI1") = 0
        Else
            ' Reuses decHURI and decZEN from the recovery block just above, so the two blocks must
            ' stay in this order. Only sales of exactly 0 give 0 here, so negative sales still
            ' produce a value. Example: AURIAGE1=40, ASIIRE1=100, ZDKEI1=70 gives 40 - (100 - 70)
            ' = 10.
            RowH.Item("DSORI1") = decHURI - (decZEN - decZENKURI)
        End If

        '消化2
        decSIR = CInt(RowH.Item("DSIIRE2"))
        decHURI = CInt(RowH.Item("DURIAGE2"))
        decHEN = CInt(RowH.Item("DHENPIN2"))
        If decHURI <= 0 Or (decSIR + decHEN) <= 0 Then
            RowH.Item("DSYOUKA2") = 0
        Else
            RowH.Item("DSYOUKA2") = decHURI / (decSIR + decHEN) * 100
        End If

        '回収2
        decZEN = CInt(RowH.Item("ASIIRE2"))
        decHURI = CInt(RowH.Item("AURIAGE2"))
        decZENKURI = CDec(RowH.Item("ZDKEI2"))
        If decHURI <= 0 Or decZEN <= 0 Then
            RowH.Item("DKAISYU2") = 0
        Else
            RowH.Item("DKAISYU2") = decHURI / decZEN * 100
        End If

        '売上率
        If decHURI = 0 Then
            RowH.Item("DSORI2") = 0
        Else
            ' Follows the same derivation for period 2. decZENKURI was reloaded from ZDKEI2 just
            ' above, so no value carries over from period 1.
            RowH.Item("DSORI2") = decHURI - (decZEN - decZENKURI)
        End If

        '消化3
        decSIR = CInt(RowH.Item("DSIIRE3"))
        decHURI = CInt(RowH.Item("DURIAGE3"))
        decHEN = CInt(RowH.Item("DHENPIN3"))
        If decHURI <= 0 Or (decSIR + decHEN) <= 0 Then
            RowH.Item("DSYOUKA3") = 0
        Else
            RowH.Item("DSYOUKA3") = decHURI / (decSIR + decHEN) * 100
        End If

        '回収3
        decZEN = CInt(RowH.Item("ASIIRE3"))
        decHURI = CInt(RowH.Item("AURIAGE3"))
        decZENKURI = CDec(RowH.Item("ZDKEI3"))
        If decHURI <= 0 Or decZEN <= 0 Then
            RowH.Item("DKAISYU3") = 0
        Else
            RowH.Item("DKAISYU3") = decHURI / decZEN * 100
        End If

        '売上率
        If decHURI = 0 Then
            RowH.Item("DSORI3") = 0
        Else
            RowH.Item("DSORI3") = decHURI - (decZEN - decZENKURI)
        End If

        '消化4
        decSIR = CInt(RowH.Item("DSIIRE4"))
        decHURI = CInt(RowH.Item("DURIAGE4"))
        decHEN = CInt(RowH.Item("DHENPIN4"))
        If decHURI <= 0 Or (decSIR + decHEN) <= 0 Then
            RowH.Item("DSYOUKA4") = 0
        Else
            RowH.Item("DSYOUKA4") = decHURI / (decSIR + decHEN) * 100
        End If

        '回収4
        decZEN = CInt(RowH.Item("ASIIRE4"))
        decHURI = CInt(RowH.Item("AURIAGE4"))
        decZENKURI = CDec(RowH.Item("ZDKEI4"))
        If decHURI <= 0 Or decZEN <= 0 Then
            RowH.Item("DKAISYU4") = 0
        Else
            RowH.Item("DKAISYU4") = decHURI / decZEN * 100
        End If

        '売上率
        If decHURI = 0 Then
            RowH.Item("DSORI4") = 0
        Else
            RowH.Item("DSORI4") = decHURI - (decZEN - decZENKURI)
        End If

        '*********************************************************************************
        '   プロパー消化
        '*********************************************************************************
        '消化1（プロパー）
        decSIR = CInt(RowH.Item("DSIIRE1"))
        ' Uses the same denominator as DSYOUKAn (DSIIREn + DHENPINn) with the PURIAGEn sales as
        ' numerator. The DSYOUKAPn columns therefore compare directly with DSYOUKAn.
        decHURI = CInt(RowH.Item("PURIAGE1"))
        decHEN = CInt(RowH.Item("DHENPIN1"))
        If decHURI <= 0 Or (decSIR + decHEN) <= 0 Then
            RowH.Item("DSYOUKAP1") = 0
        Else
            RowH.Item("DSYOUKAP1") = decHURI / (decSIR + decHEN) * 100
        End If

        '消化2（プロパー）
        decSIR = CInt(RowH.Item("DSIIRE2"))
        decHURI = CInt(RowH.Item("PURIAGE2"))
        decHEN = CInt(RowH.Item("DHENPIN2"))
        If decHURI <= 0 Or (decSIR + decHEN) <= 0 Then
            RowH.Item("DSYOUKAP2") = 0
        Else
            RowH.Item("DSYOUKAP2") = decHURI / (decSIR + decHEN) * 100
        End If

        '消化3（プロパー）
        decSIR = CInt(RowH.Item("DSIIRE3"))
        decHURI = CInt(RowH.Item("PURIAGE3"))
        decHEN = CInt(RowH.Item("DHENPIN3"))
        If decHURI <= 0 Or (decSIR + decHEN) <= 0 Then
            RowH.Item("DSYOUKAP3") = 0
        Else
            RowH.Item("DSYOUKAP3") = decHURI / (decSIR + decHEN) * 100
        End If

        '消化4（プロパー）
        decSIR = CInt(RowH.Item("DSIIRE4"))
        decHURI = CInt(RowH.Item("PURIAGE4"))
        decHEN = CInt(RowH.Item("DHENPIN4"))
        If decHURI <= 0 Or (decSIR + decHEN) <= 0 Then
            RowH.Item("DSYOUKAP4") = 0
        Else
            RowH.Item("DSYOUKAP4") = decHURI / (decSIR + decHEN) * 100
        End If
    End Sub
    ''' <summary>
    ''' Returns DZAIKO1 for the (maker, item code) key. It returns 0 when the key is absent, so a
    ''' missing item looks the same as zero stock. The key values must follow gdtbHinban's
    ''' primary-key column order.
    ''' </summary>
    Private Function FncZAIKO_Check(ByVal intMaker As Integer, ByVal strHinban As String) As Integer
        Dim Rec As System.Data.DataRow
        Dim Key(1) As Object
        Dim intWork As Integer

        FncZAIKO_Check = 0  '0:NOT FOUND
        Key(0) = intMaker
        Key(1) = strHinban
        Rec = gdtbHinban.Rows.Find(Key)
        If Rec Is Nothing Then
            Exit Function
        End If
        intWork = CInt(Rec.Item("DZAIKO1"))
        FncZAIKO_Check = intWork
    End Function
    ''' <summary>
    ''' Every row of the union is tagged with TYPE: 1 means one HACYU row per order line with its
    ''' store, 2 means the earliest SITZM date per item, and 3 means the latest URTZM date per item.
    ''' The same gstrWhere fragments are appended to every branch, so all three sources share one
    ''' filter. The function returns False only when FncSQL_DataTable_EXEC returns a negative value.
    ''' </summary>
    Private Function Fnc品番_発注仕入完売_Get() As Boolean
        Dim Rtn As Boolean = True
        Dim strSQL As String = ""
        Dim dtbTable As DataTable

        dtbTable = New DataTable     '日付台帳
        '   発注台帳
        strSQL &= " SELECT "
        strSQL &= "   1                        AS TYPE"
        strSQL &= "  ,NVL(A.MAKER       ,0   ) AS MAKER "
        strSQL &= "  ,NVL(A.HINBAN      ,' ' ) AS HINBAN "
        ' This branch has no GROUP BY, so several order rows can arrive for one item.
        ' SubdtbTableHSK_To_gdtbHinban then keeps the earliest of them.
        strSQL &= "  ,NVL(A.S_DATE      ,0   ) AS SDATE "
        strSQL &= "  ,NVL(A.TENPO       ,0   ) AS TENPO "
        strSQL &= "  FROM HACYU A "
        strSQL &= " WHERE A.KAISYA = " & gintIni会社
        strSQL &= "   AND A.KUBN = 1"
        strSQL &= "   AND A.DELDATE = 0 "
        strSQL &= gstrWhereHinban
        strSQL &= gstrWhereKisetu
        strSQL &= gstrWhereMaker
        strSQL &= gstrWhereSiire
        strSQL &= " UNION ALL " & vbCrLf
        '   仕入台帳
        strSQL &= " SELECT "
        strSQL &= "   2                        AS TYPE"
        strSQL &= "  ,NVL(A.MAKER       ,0   ) AS MAKER "
        strSQL &= "  ,NVL(A.HINBAN      ,' ' ) AS HINBAN "
        ' MIN gives the first purchase date per maker and item. NVL turns a missing date into 0,
        ' which is the smallest value.
        strSQL &= "  ,MIN(NVL(A.S_DATE  ,0  )) AS SDATE "
        strSQL &= "  ,0                        AS TENPO "
        strSQL &= "  FROM SITZM A "
        strSQL &= " WHERE A.KAISYA = " & gintIni会社
        strSQL &= "   AND  A.KUBN IN ( 1 , 11 )"
        strSQL &= "   AND A.DELDATE = 0 "
        strSQL &= gstrWhereHinban
        strSQL &= gstrWhereKisetu
        strSQL &= gstrWhereMaker
        strSQL &= gstrWhereSiire
        strSQL &= " GROUP BY A.MAKER , A.HINBAN " & vbCrLf
        strSQL &= " UNION ALL " & vbCrLf
        '   売上台帳
        strSQL &= " SELECT "
        strSQL &= "   3                        AS TYPE"
        strSQL &= "  ,NVL(A.MAKER       ,0   ) AS MAKER "
        strSQL &= "  ,NVL(A.HINBAN      ,' ' ) AS HINBAN "
        ' MAX gives the most recent sale date per maker and item, because this branch is grouped
        ' the same way as the purchase branch.
        strSQL &= "  ,MAX(NVL(A.S_DATE  ,0  )) AS SDATE "
        strSQL &= "  ,0                        AS TENPO "
        strSQL &= "  FROM URTZM A "
        strSQL &= " WHERE A.KAISYA = " & gintIni会社
        strSQL &= "   AND A.DELDATE = 0 "
        strSQL &= "   AND  A.KUBN = 1 "
        strSQL &= gstrWhereHinban
        strSQL &= gstrWhereKisetu
        strSQL &= gstrWhereMaker
        strSQL &= gstrWhereSiire
        strSQL &= " GROUP BY A.MAKER , A.HINBAN " & vbCrLf
        If FncSQL_DataTable_EXEC(strSQL, dtbTable) >= 0 Then
            Call SubdtbTableHSK_To_gdtbHinban(dtbTable)
        Else
            Rtn = False
        End If
        Return Rtn
    End Function
    ''' <summary>
    ''' Merges the query result into gdtbHinban. For TYPE 1, an HDATE of 0 counts as unset and takes
    ''' the first order's date; after that, a row with a smaller SDATE replaces both HDATE and
    ''' HTENPO. The store name therefore always belongs to the earliest order. TYPE 2 and 3
    ''' overwrite SDATE and UDATE directly, because their branches give one row per key.
    ''' </summary>
    Private Sub SubdtbTableHSK_To_gdtbHinban(ByVal dtbTableHSK As DataTable)
        Dim RowTable As DataRow
        Dim Rec As DataRow
        Dim Key(1) As Object
        Dim intMaker As Integer
        Dim strHinban As String
        Dim intType As Integer              '1:発注台帳 ,2:仕入台帳 ,3:売上台帳
        Dim i As Integer

        For i = 0 To dtbTableHSK.Rows.Count - 1
            RowTable = dtbTableHSK.Rows.Item(i)
            intMaker = CInt(RowTable.Item("MAKER"))
            ' Trims the item code so padded values match the keys in gdtbHinban. The NVL default '
            ' ' becomes an empty string.
            strHinban = Trim(CStr(RowTable.Item("HINBAN")))
            intType = CInt(RowTable.Item("TYPE"))

            Key(0) = intMaker
            Key(1) = strHinban
            Rec = gdtbHinban.Rows.Find(Key)
            If Rec Is Nothing Then
            Else
                Select Case intType
                    Case 1
                        If CInt(Rec.Item("HDATE")) = 0 Then
                            Rec.Item("HDATE") = CInt(RowTable.Item("SDATE"))
                            Rec.Item("HTENPO") = gFnc店舗名称取得(CInt(RowTable.Item("TENPO")))
                        Else
                            If CInt(Rec.Item("HDATE")) > CInt(RowTable.Item("SDATE")) Then
                                Rec.Item("HDATE") = CInt(RowTable.Item("SDATE"))
                                Rec.Item("HTENPO") = gFnc店舗名称取得(CInt(RowTable.Item("TENPO")))
                            End If
                        End If
                    Case 2
                        Rec.Item("SDATE") = CInt(RowTable.Item("SDATE"))
                    Case 3
                        Rec.Item("UDATE") = CInt(RowTable.Item("SDATE"))
                End Select
            End If
        Next
    End Sub
    ''' <summary>
    ''' Asks the shared dialog for all-time data, with no date filter, limited to the item-code
    ''' range typed in txt品番F and txt品番T plus the season and maker ranges. Results are grouped by
    ''' maker, code, name, price and supplier, with size, color and store details. If the user
    ''' cancels, it returns False and no totals change. Setting objFrm to Nothing clears only the
    ''' local reference, not gFrm集計明細.
    ''' </summary>
    Private Function Fnc品番_ALL_Get1() As Boolean
        Dim Rtn As Boolean = True
        Dim strHINBAN_F As String           '新商品コード範囲  自
        Dim strHINBAN_T As String           '新商品コード範囲  至

        Dim objFrm As Frm集計明細.mFrm集計明細
        '   変数セット
        strHINBAN_F = Trim(txt品番F.Text)
        strHINBAN_T = Trim(txt品番T.Text)

        objFrm = gFrm集計明細
        objFrm.subPara_new()

        objFrm.gintDataTableNo = 1      '取得データテーブル　通常１
        objFrm.gintBaraType = 0         '0:バラ品含まない、　1:バラ品含む
        objFrm.gblnFrmDisp = True

        Call sub季節_範囲_To_集計()
        Call subメーカー_範囲_To_集計()
        '--- 抽出範囲部品 ---
        objFrm.gPara基本(26).blnWhereFlag = True     '商品Ｃｏｄｅ
        objFrm.gstrHINBANFrom = strHINBAN_F
        objFrm.gstrHINBANTo = strHINBAN_T
        '--- ソート順 ---
        objFrm.gPara基本(8).intGroup = 0    'メーカー          gintFSORT_1
        objFrm.gPara基本(26).intGroup = 1   '商品Ｃｏｄｅ      gintFSORT_2
        objFrm.gPara基本(27).intGroup = 2   '商品名称          gintFSORT_3
        objFrm.gPara基本(28).intGroup = 3   '定価              gintFSORT_4
        objFrm.gPara基本(3).intGroup = 4    '仕入先            gintFSORT_5
        '--- 取得項目 ---
        '   商品情報
        objFrm.gPara取得(66).blnGetFlag = True       '台帳商品備考のデータ
        objFrm.gPara取得(14).blnGetFlag = True       '台帳定価
        objFrm.gPara取得(15).blnGetFlag = True       '台帳上代
        objFrm.gPara取得(51).blnGetFlag = True       '棚卸月
        objFrm.gPara取得(19).blnGetFlag = True       '発注日
        objFrm.gPara取得(20).blnGetFlag = True       '残情報の納期
        '   明細項目    
        '       サイズ
        objFrm.gPara明細(1).blnGetFlag = True
        '       色
        objFrm.gPara明細(2).blnGetFlag = True
        '       入荷店舗
        objFrm.gPara明細(4).blnGetFlag = True

        ' ShowDialog blocks until the dialog closes. gblnCancel and gudtOutTable_1 are read only
        ' after that point.
        objFrm.ShowDialog()
        If objFrm.gblnCancel = False Then
            Call subdtbData_To_Total(objFrm.gudtOutTable_1)
        Else
            Rtn = False
        End If
        objFrm = Nothing

        Return Rtn
    End Function
    ''' <summary>
    ''' Adds each dialog output row into two levels of total. Item-level totals in gdtbHinban are
    ''' keyed by maker and code, and color/size totals in gdtbMain by maker, code, color and size.
    ''' Several rows, for example one per store, can feed one target row. Because values are added
    ''' to what is already there, the target counters must start at 0, and running this twice
    ''' doubles them.
    ''' </summary>
    Private Sub subdtbData_To_Total(ByVal dtbTable As DataTable)
        Dim Rec As DataRow
        Dim RowTable As DataRow
        Dim Key(1) As Object
        Dim Key2(3) As Object

        Dim intMaker As Integer
        Dim strHinban As String
        Dim intColor As Integer
        Dim intSize As Integer
        Dim intTenpo As Integer

        Dim i As Integer

        For i = 0 To dtbTable.Rows.Count - 1
            RowTable = dtbTable.Rows.Item(i)
            intMaker = CInt(RowTable.Item("GMAKER"))
            strHinban = Trim(CStr(RowTable.Item("GHINBAN")))
            intColor = CInt(RowTable.Item("GCOLOR"))
            intSize = CInt(RowTable.Item("GSIZE"))
            intTenpo = CInt(RowTable.Item("GTENPO"))

            Key(0) = intMaker
            Key(1) = strHinban

            Rec = gdtbHinban.Rows.Find(Key)
            If Rec Is Nothing Then
            Else
                Rec.Item("SIIRE") = CDec(Rec.Item("SIIRE")) + CDec(RowTable.Item("SIR_KOSU"))
                Rec.Item("URIAGE") = CDec(Rec.Item("URIAGE")) + CDec(RowTable.Item("URIALL_KOSU"))
                Rec.Item("HENPIN") = CDec(Rec.Item("HENPIN")) + CDec(RowTable.Item("SIR_H_KOSU"))
                ' SDKEI sums the purchase amount and the return amount of the same output row.
                Rec.Item("SDKEI") = CDec(Rec.Item("SDKEI")) + CDec(RowTable.Item("SIR_DKEI")) + CDec(RowTable.Item("SIR_H_DKEI"))
                Rec.Item("URKEI") = CDec(Rec.Item("URKEI")) + CDec(RowTable.Item("URIALL_URKEI"))
            End If

            Key2(0) = intMaker
            Key2(1) = strHinban
            Key2(2) = intColor
            Key2(3) = intSize

            ' The gdtbMain lookup does not depend on the gdtbHinban lookup, so a row can update
            ' one table even when its key is missing from the other.
            Rec = gdtbMain.Rows.Find(Key2)
            If Rec Is Nothing Then
            Else
                Rec.Item("HATYU") = CDec(Rec.Item("HATYU")) + CDec(RowTable.Item("HACYU_S_KOSU"))
                Rec.Item("SIIRE") = CDec(Rec.Item("SIIRE")) + CDec(RowTable.Item("SIR_KOSU"))
                Rec.Item("HENPIN") = CDec(Rec.Item("HENPIN")) + CDec(RowTable.Item("SIR_H_KOSU"))
                Rec.Item("ALLUKOSU") = CDec(Rec.Item("ALLUKOSU")) + CDec(RowTable.Item("URIALL_KOSU"))

                'フランチャイズ以外の途中仕入数を集計
                If intTenpo <> 800 Then
                    ' FURI adds both FUR_O_KOSU and FUR_I_KOSU for every store except 800.
                    Rec.Item("FURI") = CDec(Rec.Item("FURI")) + CDec(RowTable.Item("FUR_O_KOSU"))
                    Rec.Item("FURI") = CDec(Rec.Item("FURI")) + CDec(RowTable.Item("FUR_I_KOSU"))   '速報 入荷数
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' For each week, gobj日付管理 receives the week-start weekday, fiscal start and closing day, with
    ''' the same start and end date; Fnc日付範囲取得 and Fnc年月範囲取得 then derive the week bounds.
    ''' mintStart週日付 is stored in gint1Week to gint4Week, and mintEnd週日付 is passed to the fetch
    ''' steps. Example: intWeek=2 starts from the date 14 days before today.
    ''' </summary>
    Private Function Fnc品番動向_Get() As Boolean   '動向 集計
        Dim Rtn As Boolean = True
        Dim dtDate As Date
        Dim strDate As String
        Dim intWeek As Integer

        dtDate = Now.Date           'システム日付取得
        intWeek = 0
        ' intWeek 0 to 3 steps back 0, 7, 14 and 21 days from today. Each step fills the
        ' week-start date for one column and that week's figures; a cancelled or failed step ends
        ' the loop.
        Do
            '1週目開始日付設定
            strDate = Format(dtDate.AddDays(-intWeek * 7), "yyyyMMdd")

            '日付取得
            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日
            gobj日付管理.mintStartDate = CInt(strDate)
            ' Start and end are both set to the one target day, so the week bounds read afterwards
            ' come from that single date.
            gobj日付管理.mintEndDate = CInt(strDate)
            gobj日付管理.Fnc日付範囲取得()
            gobj日付管理.Fnc年月範囲取得()

            '   一週目開始年月日設定
            Select Case intWeek
                Case 0
                    '1週目
                    gint1Week = gobj日付管理.mintStart週日付
                Case 1
                    '2週目
                    gint2Week = gobj日付管理.mintStart週日付
                Case 2
                    '3週目
                    gint3Week = gobj日付管理.mintStart週日付
                Case 3
                    '4週目
                    gint4Week = gobj日付管理.mintStart週日付
            End Select

            '対象商品チェック
            If Fnc対象商品_Get() Then
                ' The steps run in order: target items, then purchases/sales/returns, then stock,
                ' then regular-price sales. Each step runs only if the previous one returned True,
                ' and the first False sets Rtn and stops the loop after this week.
                If Fnc動向仕入売上返品_Get(intWeek, gobj日付管理.mintEnd週日付) Then
                    If Fnc動向在庫_Get(intWeek, gobj日付管理.mintEnd週日付) Then
                        If Fncプロパー売上_Get(intWeek, gobj日付管理.mintEnd週日付) Then
                            'ok
                        Else
                            Rtn = False
                        End If
                    Else
                        Rtn = False
                    End If
                Else
                    Rtn = False
                End If
            Else
                Rtn = False
            End If

            intWeek = intWeek + 1

        Loop Until intWeek > 3 OrElse Rtn = False      '前半は4週間表示のため

        Return Rtn
    End Function
    ''' <summary>
    ''' Works like Fnc品番_ALL_Get1, but adds the supplier range and a date filter, and groups by
    ''' maker, code and supplier only. The result goes to sub動向仕入売上返品_To_gdtbHinban together with
    ''' intWeek, which tells it which week the figures belong to. If the user cancels, it returns
    ''' False and Fnc品番動向_Get stops.
    ''' </summary>
    Private Function Fnc動向仕入売上返品_Get(ByVal intWeek As Integer, ByVal intDateE As Integer) As Boolean
        Dim Rtn As Boolean = True
        Dim strHINBAN_F As String           '新商品コード範囲  自
        Dim strHINBAN_T As String           '新商品コード範囲  至

        Dim objFrm As Frm集計明細.mFrm集計明細
        '   変数セット
        strHINBAN_F = Trim(txt品番F.Text)
        strHINBAN_T = Trim(txt品番T.Text)

        objFrm = gFrm集計明細
        objFrm.subPara_new()

        objFrm.gintDataTableNo = 1      '取得データテーブル　通常１
        objFrm.gintBaraType = 0         '0:バラ品含まない、　1:バラ品含む
        objFrm.gblnFrmDisp = True

        Call sub季節_範囲_To_集計()
        Call subメーカー_範囲_To_集計()
        Call sub仕入先_範囲_To_集計()
        '--- 抽出範囲部品 ---
        objFrm.gPara基本(1).blnWhereFlag = True      '日付
        ' A lower bound of 0 with the week's end as upper bound takes all records up to that week.
        ' Each week's figures are therefore running totals, not that week's activity alone.
        objFrm.gPara基本(1).lngFrom = 0
        objFrm.gPara基本(1).lngTo = intDateE
        objFrm.gPara基本(26).blnWhereFlag = True     '商品Ｃｏｄｅ
        objFrm.gstrHINBANFrom = strHINBAN_F
        objFrm.gstrHINBANTo = strHINBAN_T
        '--- ソート順 ---
        objFrm.gPara基本(8).intGroup = 0    'メーカー          gintFSORT_1
        objFrm.gPara基本(26).intGroup = 1   '商品Ｃｏｄｅ      gintFSORT_2
        objFrm.gPara基本(3).intGroup = 2   '仕入先            gintFSORT_3
        '--- 取得項目 ---
        objFrm.gPara取得(14).blnGetFlag = True       '台帳定価
        objFrm.gPara取得(15).blnGetFlag = True       '台帳上代
        objFrm.gPara取得(19).blnGetFlag = True       '発注日
        objFrm.gPara取得(20).blnGetFlag = True       '残情報の納期
        objFrm.gPara取得(51).blnGetFlag = True       '棚卸月
        '--- 明細項目 ---
        objFrm.gPara明細(1).blnGetFlag = True
        objFrm.gPara明細(2).blnGetFlag = True
        objFrm.gPara明細(4).blnGetFlag = True

        objFrm.ShowDialog()
        If objFrm.gblnCancel = False Then
            Call sub動向仕入売上返品_To_gdtbHinban(intWeek, objFrm.gudtOutTable_1)
        Else
            Rtn = False
        End If
        objFrm = Nothing

        Return Rtn
    End Function
End Class
