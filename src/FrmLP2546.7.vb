' Builds the data behind a store-by-store sales and stock report, grouped by maker, item code,
' colour and size. Stock rows are merged into two keyed tables: gdtbHinban, one row per maker and
' item, and gdtbMain, one row per maker, item, colour and size. Sales and stock results from the
' shared aggregation dialog gFrm集計明細 are then added to those rows, and current store prices are
' written into gdtbHinban. Rows are only found, never added, when sales, stock and prices are
' merged, so both tables must be filled first. The function-key handler checks for input errors,
' fetches the data, then opens the print form with a print type.
Imports System.Data.OracleClient

Partial Public Class FrmLP2546

    Inherits System.Windows.Forms.Form

#Region " JAN単位　初期化 "

    ''' <summary>
    ''' Merges stock rows into gdtbHinban, one row per maker and trimmed item code. The first row
    ''' for a key sets the name, cost, price and date. Each later row keeps the higher UKIN and the
    ''' later UDATE separately, so the two can come from different rows. For example, (1000,
    ''' 20120101) followed by (900, 20120301) leaves UKIN 1000 and UDATE 20120301.
    ''' </summary>
    Private Sub SubdtbTable_To_gdtbHinban(ByVal dtbTable As DataTable)
        Dim dtr在庫 As DataRow
        Dim intMaker As Integer
        Dim strHinban As String

        Dim dtr As DataRow

        ' The key array is reused on every pass, and its order must match gdtbHinban's primary key
        ' (MAKER, HINBAN). Rows.Find throws if the table has no primary key.
        Dim col(1) As Object

        For i As Integer = 0 To dtbTable.Rows.Count - 1

            dtr在庫 = dtbTable.Rows(i)

            '在庫DataRow取得
            intMaker = dtr在庫("MAKER")
            strHinban = Trim(dtr在庫("HINBAN"))

            '出力DataRow取得
            col(0) = intMaker
            col(1) = strHinban
            dtr = gdtbHinban.Rows.Find(col)

            '行が無かったらAdd
            If dtr Is Nothing Then
                dtr = gdtbHinban.NewRow()
                dtr("MAKER") = intMaker
                dtr("HINBAN") = strHinban
                dtr("HNAME") = Trim(dtr在庫("HNAME"))

                ' Runs one cost query for each new item, not for each stock row.
                dtr("DKIN") = Fnc品番下代_Get(intMaker, strHinban)
                dtr("UKIN") = CDec(dtr在庫("UKIN"))
                dtr("UDATE") = CInt(dtr在庫("UDATE"))
                ' Store 800 stock is left out of ZKOSU. A new row made from a store 800 row keeps
                ' the column default, which the later sum then reads through CDec, so that default
                ' must be numeric.
                If CInt(dtr在庫("TENPO")) <> 800 Then
                    dtr("ZKOSU") = CDec(dtr在庫("ZKOSU"))
                End If
                dtr("SINAME") = Trim(dtr在庫("SINAME"))
                gdtbHinban.Rows.Add(dtr)

            Else
                '単価(高い単価、日付を採用)
                If Decimal.Compare(CDec(dtr("UKIN")), CDec(dtr在庫("UKIN"))) < 0 Then
                    dtr("UKIN") = CDec(dtr在庫("UKIN"))
                End If
                If CInt(dtr("UDATE")) < CInt(dtr在庫("UDATE")) Then
                    dtr("UDATE") = CInt(dtr在庫("UDATE"))
                End If


                '# 20120120 品別集計は 在庫数はSumする
                If CInt(dtr在庫("TENPO")) <> 800 Then
                    dtr("ZKOSU") = CDec(dtr("ZKOSU")) + CDec(dtr在庫("ZKOSU"))
                End If

            End If
        Next

    End Sub

    Private Sub SubdtbTable_To_gdtbMain(ByVal dtbTable As DataTable)
        Dim I_dtrTbl As DataRow
        Dim intColoNo As Integer
        Dim I_intMaker As Integer
        Dim I_strHinban As String
        Dim I_intSizeNo As Integer
        Dim I_dtrOutTbl As DataRow
        Dim I_col() As Object
        ' Four slots, 0 to 3, holding maker, item, colour and size in the order of gdtbMain's
        ' primary key.
        ReDim I_col(3)


        For I_cntTbl As Integer = 0 To dtbTable.Rows.Count - 1


            I_dtrTbl = dtbTable.Rows(I_cntTbl)

            I_intMaker = I_dtrTbl("MAKER")
            I_strHinban = Trim(I_dtrTbl("HINBAN"))
            intColoNo = I_dtrTbl("COLONO")
            I_intSizeNo = I_dtrTbl("SIZENO")
            I_col(0) = I_intMaker
            I_col(1) = I_strHinban
            I_col(2) = intColoNo
            I_col(3) = I_intSizeNo
            I_dtrOutTbl = gdtbMain.Rows.Find(I_col)
            ' Only the first source row for each maker, item, colour and size creates the output
            ' row. Later rows with the same key add only their store 800 stock.
            If I_dtrOutTbl Is Nothing Then
                I_dtrOutTbl = gdtbMain.NewRow()
                I_dtrOutTbl("MAKER") = I_intMaker
                I_dtrOutTbl("HINBAN") = I_strHinban
                I_dtrOutTbl("COLONO") = intColoNo
                I_dtrOutTbl("SIZENO") = I_intSizeNo
                I_dtrOutTbl("CNAME") = Trim(I_dtrTbl("CNAME"))
                I_dtrOutTbl("SNAME") = Trim(I_dtrTbl("SNAME"))
                I_dtrOutTbl("SORTNO") = CInt(I_dtrTbl("SORTNO"))
                gdtbMain.Rows.Add(I_dtrOutTbl)
            End If
            If CInt(I_dtrTbl("TENPO")) = 800 Then
                ' On a new row BZAIKO is read before anything is written to it, so the column
                ' needs a numeric default. Every source row for a key reaches this point, so
                ' store 800 stock is added whichever store's row made the output row.
                I_dtrOutTbl("BZAIKO") = CDec(I_dtrOutTbl("BZAIKO")) + CDec(I_dtrTbl("ZKOSU"))
            End If

        Next

    End Sub
#End Region
#Region "下代取得"
    ''' <summary>
    ''' Returns the cost of an item for the configured company. The inner query finds the latest
    ''' S_DATE among undeleted rows. The outer query takes the smallest DKIN among rows with that
    ''' date. If no rows match, MIN gives NULL, which NVL turns into 0, and 0 is also returned when
    ''' the query fails. The result is an Integer, so a fractional DKIN is rounded.
    ''' </summary>
    Public Function Fnc品番下代_Get(ByVal intMaker As Integer, ByVal strHinban As String) As Integer
        Dim intRtn As Integer = 0
        Dim strW_SQL As String = ""
        ' Doubling single quotes keeps an item code that contains an apostrophe inside the SQL
        ' string literal.
        Dim strW_Hinban As String = Replace(strHinban, "'", "''")

        strW_SQL = " SELECT "
        strW_SQL &= "  NVL(MIN(NVL(A.DKIN , 0 )), 0) AS DKIN "
        strW_SQL &= " FROM SITZM A , "
        strW_SQL &= " ( SELECT "
        strW_SQL &= "  NVL(MAX(NVL(Z.S_DATE , 0 )),0) AS SDATE "
        strW_SQL &= "   FROM SITZM Z "
        strW_SQL &= "  WHERE Z.KAISYA = " & gintIni会社
        strW_SQL &= "    AND Z.DELDATE = 0 "
        strW_SQL &= "    AND Z.MAKER  = " & intMaker
        strW_SQL &= "    AND Z.HINBAN = '" & strW_Hinban & "'"
        strW_SQL &= " ) B "
        strW_SQL &= "  WHERE A.KAISYA = " & gintIni会社
        strW_SQL &= "    AND A.DELDATE = 0 "
        strW_SQL &= "    AND A.MAKER  = " & intMaker
        strW_SQL &= "    AND A.HINBAN = '" & strW_Hinban & "'"
        strW_SQL &= "    AND B.SDATE = A.S_DATE "


        If FncSQL_Read_EXEC(strW_SQL) Then
            With mdrdMate
                If .Read = True Then
                    If Not IsDBNull(.Item("DKIN")) Then
                        intRtn = .Item("DKIN")
                    End If
                End If
            End With
        End If
        mdrdMate.Close()
        Return intRtn

    End Function
#End Region

#Region " 店舗別売上取得処理(店舗売上データの取得) "
    ''' <summary>
    ''' Sets up the shared aggregation dialog for sales: it clears earlier parameters, applies the
    ''' store, season and maker ranges, filters by the item range and the sales period, and groups
    ''' by store, item, colour, size and supplier. Returns False when the user cancels; otherwise
    ''' the result is added into gdtbMain.
    ''' </summary>
    Private Function Fnc店舗_売上_Get() As Boolean
        Dim blnRET As Boolean = True
        Dim lngStartYMD As Long
        Dim lngEndYMD As Long
        Dim strSHINBANF As String      '取得データパラメータ
        Dim strSHINBANT As String      '取得データパラメータ

        strSHINBANF = Trim(Me.txt品番F.Text)
        strSHINBANT = Trim(Me.txt品番T.Text)
        ' With its slashes removed, Val reads the entry as a number, and text that is not a
        ' number, such as a lone slash, as 0.
        lngStartYMD = Val(Replace(Me.txt売上期間F.Text, "/", ""))
        lngEndYMD = Val(Replace(Me.txt売上期間T.Text, "/", ""))

        With gFrm集計明細
            .subPara_new()
            .gintDataTableNo = 1                 'データテーブル
            .gintBaraType = 0                  'すべて・店舗別（0:すべて 1:店舗 2:三国/仙道共通 3:三国/仙道 4単品)
            .gblnFrmDisp = True

            '店舗範囲指定
            Call sub店舗_範囲_To_集計()
            '季節範囲指定
            Call sub季節_範囲_To_集計()
            'メーカー範囲指定
            Call subメーカー_範囲_To_集計()

            '//データテーブル１　基本項目-----------------------------------------------------------
            .gPara基本(26).blnWhereFlag = True      '品番範囲の指定
            ' Each item bound is trimmed but kept as typed, so an empty box sends an empty bound.
            .gstrHINBANFrom = strSHINBANF
            .gstrHINBANTo = strSHINBANT

            ' Here both date bounds come from the entered period and the filter is on. The stock
            ' query turns the filter off.
            .gPara基本(1).blnWhereFlag = True      '処理日付の日付指定
            .gPara基本(1).lngFrom = lngStartYMD
            .gPara基本(1).lngTo = lngEndYMD
            '集計キー明細指定（グループコードをセットする)
            .gPara基本(8).intGroup = 0                  '"店舗グループ
            .gPara基本(26).intGroup = 1                  '"品番グループ
            .gPara基本(27).intGroup = 2                  '"色
            .gPara基本(28).intGroup = 3                  '"サイズ
            .gPara基本(3).intGroup = 4                  '"取引先コードグループ

            '//データテーブル１　明細取得項目--------------------------------------------------------
            .gPara取得(51).blnGetFlag = True
            .gPara明細(1).blnGetFlag = True
            .gPara明細(4).blnGetFlag = True

            .ShowDialog()

            ' Results are read only after a dialog that was not cancelled. A cancel leaves
            ' gdtbMain unchanged.
            If .gblnCancel = False Then
                subdtbData_To_TenpoU(.gudtOutTable_1)
            Else
                blnRET = False
            End If
        End With

        Return blnRET

    End Function

    ''' <summary>
    ''' Adds each sales result row to the matching gdtbMain row. URIALL_KOSU quantity goes into the
    ''' store's column and the URI99 total. URIALL_URKEI amount goes into URIAGE. The URI and URIAGE
    ''' columns need numeric defaults, because they are read before they are first written.
    ''' </summary>
    Private Sub subdtbData_To_TenpoU(ByVal dtbTable As DataTable)

        Dim curURI As Decimal
        Dim I_dtrTbl As DataRow
        Dim intPosition As Integer
        Dim I_dtrOutTbl As DataRow
        Dim I_cntTbl As Integer
        Dim I_intMaker As Integer
        Dim I_strHinban As String = ""
        Dim I_Colono As Integer
        Dim I_SizeNo As Integer
        Dim intTenpo As Integer

        Dim I_col(3) As Object


        For I_cntTbl = 0 To dtbTable.Rows.Count - 1
            I_dtrTbl = dtbTable.Rows(I_cntTbl)

            I_intMaker = I_dtrTbl("GMAKER")
            I_strHinban = Trim(I_dtrTbl("GHINBAN"))
            I_Colono = I_dtrTbl("GCOLOR")
            I_SizeNo = I_dtrTbl("GSIZE")
            intTenpo = I_dtrTbl("GTENPO")
            curURI = I_dtrTbl("URIALL_KOSU")


            I_col(0) = I_intMaker
            I_col(1) = I_strHinban
            I_col(2) = I_Colono
            I_col(3) = I_SizeNo
            I_dtrOutTbl = gdtbMain.Rows.Find(I_col)
            ' A result key that has no gdtbMain row is dropped, so sales for colours or sizes not
            ' in stock never appear.
            If I_dtrOutTbl Is Nothing Then
            Else
                intPosition = FncTenpo_Position(intTenpo)
                ' Positions 1 to 13 each have their own column. Position 0 (store not in
                ' gdtbTenpo) and 14 (NO of 14 or more) have none, yet still count toward URI99 and
                ' URIAGE. The store column is added to, so two rows for one store and key sum
                ' there as they do in URI99.
                Select Case intPosition
                    Case 1
                        I_dtrOutTbl("URI01") = CDec(I_dtrOutTbl("URI01")) + curURI
                    Case 2
                        I_dtrOutTbl("URI02") = CDec(I_dtrOutTbl("URI02")) + curURI
                    Case 3
                        I_dtrOutTbl("URI03") = CDec(I_dtrOutTbl("URI03")) + curURI
                    Case 4
                        I_dtrOutTbl("URI04") = CDec(I_dtrOutTbl("URI04")) + curURI
                    Case 5
                        I_dtrOutTbl("URI05") = CDec(I_dtrOutTbl("URI05")) + curURI
                    Case 6
                        I_dtrOutTbl("URI06") = CDec(I_dtrOutTbl("URI06")) + curURI
                    Case 7
                        I_dtrOutTbl("URI07") = CDec(I_dtrOutTbl("URI07")) + curURI
                    Case 8
                        I_dtrOutTbl("URI08") = CDec(I_dtrOutTbl("URI08")) + curURI
                    Case 9
                        I_dtrOutTbl("URI09") = CDec(I_dtrOutTbl("URI09")) + curURI
                    Case 10
                        I_dtrOutTbl("URI10") = CDec(I_dtrOutTbl("URI10")) + curURI
                    Case 11
                        I_dtrOutTbl("URI11") = CDec(I_dtrOutTbl("URI11")) + curURI
                    Case 12
                        I_dtrOutTbl("URI12") = CDec(I_dtrOutTbl("URI12")) + curURI
                    Case 13
                        I_dtrOutTbl("URI13") = CDec(I_dtrOutTbl("URI13")) + curURI
                End Select

                I_dtrOutTbl("URI99") = CDec(I_dtrOutTbl("URI99")) + curURI
                ' The amount is summed separately from the quantity, and only as a total across
                ' all stores.
                I_dtrOutTbl("URIAGE") = CDec(I_dtrOutTbl("URIAGE")) + CDec(I_dtrTbl("URIALL_URKEI"))
            End If

        Next

    End Sub
#End Region

#Region " 店舗別在庫取得処理 "

    ''' <summary>
    ''' Same dialog set-up as the sales query, but for stock. The date filter is off, with the end
    ''' date placed in both bounds, and several movement items are turned on to make up the stock
    ''' total.
    ''' </summary>
    Private Function Fnc店舗_在庫_Get() As Boolean
        Dim blnRET As Boolean = True
        Dim lngStartYMD As Long
        Dim lngEndYMD As Long
        Dim strSHINBANF As String      '取得データパラメータ
        Dim strSHINBANT As String      '取得データパラメータ

        strSHINBANF = Trim(Me.txt品番F.Text)
        strSHINBANT = Trim(Me.txt品番T.Text)
        lngStartYMD = Val(Replace(Me.txt売上期間F.Text, "/", ""))
        lngEndYMD = Val(Replace(Me.txt売上期間T.Text, "/", ""))

        With gFrm集計明細
            .subPara_new()
            .gintDataTableNo = 1                 'データテーブル
            .gintBaraType = 0                  'すべて・店舗別（0:すべて 1:店舗 2:三国/仙道共通 3:三国/仙道 4単品)
            .gblnFrmDisp = True

            '店舗範囲指定
            Call sub店舗_範囲_To_集計()
            '季節範囲指定
            Call sub季節_範囲_To_集計()
            'メーカー範囲指定
            Call subメーカー_範囲_To_集計()

            '//データテーブル１　基本項目-----------------------------------------------------------
            .gPara基本(26).blnWhereFlag = True      '品番範囲の指定
            .gstrHINBANFrom = strSHINBANF
            .gstrHINBANTo = strSHINBANT

            .gPara基本(1).blnWhereFlag = False      '処理日付の日付指定
            .gPara基本(1).lngFrom = lngEndYMD
            .gPara基本(1).lngTo = lngEndYMD
            '集計キー明細指定（グループコードをセットする)
            .gPara基本(8).intGroup = 0                  '"店舗グループ
            .gPara基本(26).intGroup = 1                  '"品番グループ
            .gPara基本(27).intGroup = 2                  '"色
            .gPara基本(28).intGroup = 3                  '"サイズ
            .gPara基本(3).intGroup = 4                  '"取引先コードグループ

            '//データテーブル１　全体取得項目--------------------------------------------------------
            .gPara取得(41).blnGetFlag = True        '在庫数
            .gPara取得(1).blnGetFlag = True        '入庫数
            .gPara取得(1).intTotal41 = 1
            .gPara取得(7).blnGetFlag = True        '移動入庫数（店舗別)
            .gPara取得(7).intTotal41 = 1
            .gPara取得(8).blnGetFlag = True        '振替取得数
            .gPara取得(8).intTotal41 = 1
            .gPara取得(9).blnGetFlag = True        '調整在庫数（店舗）
            .gPara取得(9).intTotal41 = 1
            .gPara取得(10).blnGetFlag = True        '修正在庫数（店舗）
            .gPara取得(10).intTotal41 = 1

            .gPara取得(11).blnGetFlag = True        '売上数
            .gPara取得(11).intTotal41 = -1
            .gPara取得(12).blnGetFlag = True        '返品数（店舗）
            .gPara取得(12).intTotal41 = -1

            '//データテーブル１　明細取得項目--------------------------------------------------------
            .gPara明細(1).blnGetFlag = True

            .ShowDialog()

            If .gblnCancel = False Then
                subdtbData_To_TenpoZ(.gudtOutTable_1)
            Else
                blnRET = False
            End If
        End With

        Return blnRET

    End Function

    ''' <summary>
    ''' Adds each stock result row to gdtbMain's store column, ZAI99 and ZAIKO, all with the same
    ''' TOT1_KOSU value. Store positions work as in the sales merge: position 0 or 14 adds to the
    ''' totals only.
    ''' </summary>
    Private Sub subdtbData_To_TenpoZ(ByVal dtbTable As DataTable)

        Dim curZAI As Decimal
        Dim I_dtrTbl As DataRow
        Dim intPosition As Integer
        Dim I_dtrOutTbl As DataRow
        Dim I_dtrOutTbl1 As DataRow

        Dim I_cntTbl As Integer
        Dim I_intMaker As Integer
        Dim I_strHinban As String = ""
        Dim I_Colono As Integer
        Dim I_SizeNo As Integer
        Dim intTenpo As Integer

        Dim I_col(3) As Object
        Dim I_col1(1) As Object

        For I_cntTbl = 0 To dtbTable.Rows.Count - 1

            I_dtrTbl = dtbTable.Rows(I_cntTbl)

            I_intMaker = I_dtrTbl("GMAKER")
            I_strHinban = Trim(I_dtrTbl("GHINBAN"))
            I_Colono = I_dtrTbl("GCOLOR")
            I_SizeNo = I_dtrTbl("GSIZE")
            intTenpo = I_dtrTbl("GTENPO")
            curZAI = I_dtrTbl("TOT1_KOSU")

            I_col(0) = I_intMaker
            I_col(1) = I_strHinban
            I_col(2) = I_Colono
            I_col(3) = I_SizeNo

            I_dtrOutTbl = gdtbMain.Rows.Find(I_col)
            If I_dtrOutTbl Is Nothing Then
            Else
                intPosition = FncTenpo_Position(intTenpo)
                Select Case intPosition
                    Case 1
                        I_dtrOutTbl("ZAI01") = CDec(I_dtrOutTbl("ZAI01")) + curZAI
                    Case 2
                        I_dtrOutTbl("ZAI02") = CDec(I_dtrOutTbl("ZAI02")) + curZAI
                    Case 3
                        I_dtrOutTbl("ZAI03") = CDec(I_dtrOutTbl("ZAI03")) + curZAI
                    Case 4
                        I_dtrOutTbl("ZAI04") = CDec(I_dtrOutTbl("ZAI04")) + curZAI
                    Case 5
                        I_dtrOutTbl("ZAI05") = CDec(I_dtrOutTbl("ZAI05")) + curZAI
                    Case 6
                        I_dtrOutTbl("ZAI06") = CDec(I_dtrOutTbl("ZAI06")) + curZAI
                    Case 7
                        I_dtrOutTbl("ZAI07") = CDec(I_dtrOutTbl("ZAI07")) + curZAI
                    Case 8
                        I_dtrOutTbl("ZAI08") = CDec(I_dtrOutTbl("ZAI08")) + curZAI
                    Case 9
                        I_dtrOutTbl("ZAI09") = CDec(I_dtrOutTbl("ZAI09")) + curZAI
                    Case 10
                        I_dtrOutTbl("ZAI10") = CDec(I_dtrOutTbl("ZAI10")) + curZAI
                    Case 11
                        I_dtrOutTbl("ZAI11") = CDec(I_dtrOutTbl("ZAI11")) + curZAI
                    Case 12
                        I_dtrOutTbl("ZAI12") = CDec(I_dtrOutTbl("ZAI12")) + curZAI
                    Case 13
                        I_dtrOutTbl("ZAI13") = CDec(I_dtrOutTbl("ZAI13")) + curZAI
                End Select

                ' ZAI99 and ZAIKO receive the same amount, so they stay equal unless something
                ' else writes to them.
                I_dtrOutTbl("ZAI99") = CDec(I_dtrOutTbl("ZAI99")) + curZAI
                I_dtrOutTbl("ZAIKO") = CDec(I_dtrOutTbl("ZAIKO")) + curZAI

            End If

            '品番別在庫加算
            I_col1(0) = I_intMaker
            I_col1(1) = I_strHinban
            ' This lookup does not depend on the gdtbMain match, so an item's ZAIKO also includes
            ' colours and sizes that have no gdtbMain row. It is a separate column from the ZKOSU
            ' set during the stock merge.
            I_dtrOutTbl1 = gdtbHinban.Rows.Find(I_col1)
            If I_dtrOutTbl1 Is Nothing Then
            Else
                I_dtrOutTbl1("ZAIKO") = CDec(I_dtrOutTbl1("ZAIKO")) + curZAI
            End If

        Next

    End Sub

#End Region

#Region " 店舗別位置取得 "
    ''' <summary>
    ''' Maps a store code to its report column by looking it up in gdtbTenpo by primary key. Returns
    ''' 0 when the store is not found and caps NO at 14, so NO 3 gives 3 and NO 20 gives 14. A NO of
    ''' 0 or below is returned unchanged and matches no column.
    ''' </summary>
    Private Function FncTenpo_Position( _
                        ByVal intTENPO As Integer _
                        ) As Integer
        Dim intRET As Integer = 0
        Dim col(0) As Object
        Dim dtr As DataRow

        col(0) = intTENPO
        dtr = gdtbTenpo.Rows.Find(col)
        If dtr Is Nothing Then
        Else
            intRET = dtr("NO")
            If intRET > 14 Then
                intRET = 14
            End If
        End If
        Return intRET
    End Function

#End Region

    '金額取得処理
    Private Function Fnc品番_現在価格() As Boolean
        ' Loads current prices in two passes. The special-price pass runs only if the standard
        ' pass succeeded. Both passes write the same gdtbHinban columns, so a special price
        ' replaces the standard price for the same store.
        Dim blnRet As Boolean = True

        If Fnc品番_現在価格_S() = False Then
            blnRet = False
        Else
            If Fnc品番_現在価格_T() = False Then
                blnRet = False
            End If
        End If

        Return blnRet

    End Function

    ''' <summary>
    ''' Reads the standard price for each maker, item and store from SYOHN, with the store name from
    ''' TENPO by outer join. Grouping keeps the highest UKIN for each store.
    ''' </summary>
    Private Function Fnc品番_現在価格_S() As Boolean
        Dim blnRET As Boolean = True
        Dim dtbTable As DataTable
        Dim strW_SQL As String

        strW_SQL = ""
        dtbTable = New DataTable

        strW_SQL &= " SELECT "
        strW_SQL &= "  NVL(A.MAKER   ,0  ) AS MAKER "
        strW_SQL &= " ,NVL(A.HINBAN  ,' ') AS HINBAN "
        strW_SQL &= " ,NVL(A.TENPO   ,0  ) AS TENPO "
        strW_SQL &= " ,MAX(NVL(B.NM      ,' ')) AS TENPONM "
        strW_SQL &= " ,MAX(NVL(A.UKIN    ,0  )) AS UKIN "

        strW_SQL &= " FROM SYOHN A , TENPO B "
        strW_SQL &= " WHERE A.KAISYA = " & gintIni会社
        strW_SQL &= "   AND A.DELDATE = 0 "
        ' Each shared filter fragment is added directly after the DELDATE condition, so each must
        ' be empty or begin with AND.
        strW_SQL &= gstrWhereHinban
        strW_SQL &= gstrWhereKisetu
        strW_SQL &= gstrWhereMaker
        strW_SQL &= gstrWhereSiire

        strW_SQL &= " AND A.KAISYA = B.KAISYA(+) "
        strW_SQL &= " AND A.TENPO  = B.CD(+) "

        strW_SQL &= " GROUP BY A.MAKER , A.HINBAN , A.TENPO "

        If FncSQL_DataTable_EXEC(strW_SQL, dtbTable) < 0 Then
            blnRET = False
        Else

            SubdtbTable_To_gdtbGUkin(dtbTable)
        End If

        Return blnRET

    End Function

    ''' <summary>
    ''' Copies store prices into gdtbHinban. Only stores 100, 101 and 102 have slots (FLAG, TENPONM
    ''' and UKIN numbered 1 to 3); other stores, and items with no gdtbHinban row, are skipped. UKIN
    ''' is held as an Integer, so fractional prices are rounded. A later row for the same item and
    ''' store replaces the earlier one.
    ''' </summary>
    Private Sub SubdtbTable_To_gdtbGUkin(ByVal dtbTable As DataTable)

        Dim dtr As DataRow

        Dim intMaker As Integer
        Dim strHinban As String
        Dim intTenpo As Integer
        Dim strTenpoNm As String
        Dim intUkin As Integer
        Dim col(1) As Object


        For i As Integer = 0 To dtbTable.Rows.Count - 1

            dtr = dtbTable.Rows(i)

            '在庫DataRow取得
            intMaker = dtr("MAKER")
            strHinban = Trim(dtr("HINBAN"))
            intTenpo = dtr("TENPO")
            strTenpoNm = Trim(dtr("TENPONM"))
            intUkin = dtr("UKIN")

            '出力DataRow取得
            col(0) = intMaker
            col(1) = strHinban
            Dim drOut As DataRow = gdtbHinban.Rows.Find(col)

            '行がなかったら処理しない
            If drOut Is Nothing Then
                Continue For
            End If

            Select Case intTenpo
                Case 100
                    drOut("FLAG1") = True
                    drOut("TENPONM1") = strTenpoNm
                    drOut("UKIN1") = intUkin
                Case 101
                    drOut("FLAG2") = True
                    drOut("TENPONM2") = strTenpoNm
                    drOut("UKIN2") = intUkin
                Case 102
                    drOut("FLAG3") = True
                    drOut("TENPONM3") = strTenpoNm
                    drOut("UKIN3") = intUkin
                Case Else

            End Select

        Next

    End Sub

    ''' <summary>
    ''' Reads special prices from TOKBI that have TAISYO 0 and are in force today. They are matched
    ''' to SYOHN by company, store and JAN against A.CD, and the store name comes from TENPO. Keeps
    ''' the highest price for each maker, item and store.
    ''' </summary>
    Private Function Fnc品番_現在価格_T() As Boolean
        Dim blnRET As Boolean = True
        Dim dtbTable As DataTable
        Dim strW_SQL As String
        Dim intNOW As Integer

        strW_SQL = ""
        dtbTable = New DataTable

        ' Format returns text in yyyyMMdd form. Converting it to Integer lets it be compared as a
        ' number with STRDATE and ENDDATE.
        intNOW = Format(Now, "yyyyMMdd")

        strW_SQL &= " SELECT "
        strW_SQL &= "  NVL(A.MAKER   ,0  ) AS MAKER "
        strW_SQL &= " ,NVL(A.HINBAN  ,' ') AS HINBAN "
        strW_SQL &= " ,NVL(A.TENPO   ,0  ) AS TENPO "
        strW_SQL &= " ,MAX(NVL(B.NM      ,' ')) AS TENPONM "
        strW_SQL &= " ,MAX(NVL(C.UKIN    ,0  )) AS UKIN "

        '20140409 MAKER,与SYOHN.TENPOBETUFLAG=1, SIMISE_BETU, JANをキーとするため
        strW_SQL &= " FROM TOKBI C ,SYOHN A , TENPO B "

        strW_SQL &= " WHERE C.KAISYA  = " & gintIni会社
        strW_SQL &= "   AND C.TAISYO  = 0 "
        strW_SQL &= "   AND C.STRDATE <= " & intNOW
        strW_SQL &= "   AND C.ENDDATE >= " & intNOW

        strW_SQL &= gstrWhereHinban
        strW_SQL &= gstrWhereKisetu
        strW_SQL &= gstrWhereMaker
        strW_SQL &= gstrWhereSiire

        ' TOKBI drives the query; the (+) marks make SYOHN and TENPO optional sides of outer
        ' joins. In a row with no SYOHN match, MAKER and HINBAN come back as NVL defaults.
        strW_SQL &= " AND C.KAISYA = A.KAISYA(+) "
        strW_SQL &= " AND C.TENPO  = A.TENPO(+) "
        strW_SQL &= " AND C.JAN    = A.CD(+) "

        strW_SQL &= " AND A.KAISYA = B.KAISYA(+) "
        strW_SQL &= " AND A.TENPO  = B.CD(+) "

        strW_SQL &= " GROUP BY A.MAKER , A.HINBAN , A.TENPO "

        If FncSQL_DataTable_EXEC(strW_SQL, dtbTable) < 0 Then
            blnRET = False
        Else

            SubdtbTable_To_gdtbGUkin(dtbTable)
        End If

        Return blnRET

    End Function

#Region " aKey_Down() FuncKeyが押された時の処理 "
    ''' <summary>
    ''' Handles the footer function keys. F1 closes the form, and F3 resets the screen and its
    ''' message. F5, F6 and F7 run the check and the data fetch, then open the print form with print
    ''' type 1, 2 or 3. Key 17 opens the settings form.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        Dim objPrint As mFrmRptPrint

        Const conBtn_F1 As Integer = 1
        Const conBtn_F3 As Integer = 3
        Const conBtn_F5 As Integer = 5
        Const conBtn_F6 As Integer = 6
        Const conBtn_F7 As Integer = 7

        ' The print form is created for every key, including those that never show it.
        objPrint = New mFrmRptPrint
        '基本情報作成
        Select Case e

            '終了
            Case conBtn_F1
                Me.Close()

                '初期画面
            Case conBtn_F3
                Call sub画面初期化()
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
                Call subSetFocus_KeyControl()

            Case conBtn_F5
                If Fnc実行条件チェック() = True Then
                    If Fncデーター取得処理() = True Then
                        gintPrintType = 1
                        objPrint.ShowDialog()
                        objPrint.Dispose()
                        ' Clearing the variable after Dispose stops the final check from disposing
                        ' the form a second time.
                        objPrint = Nothing
                    End If
                End If

            Case conBtn_F6
                If Fnc実行条件チェック() = True Then
                    If Fncデーター取得処理() = True Then
                        gintPrintType = 2
                        objPrint.ShowDialog()
                        objPrint.Dispose()
                        objPrint = Nothing
                    End If
                End If

            Case conBtn_F7
                If Fnc実行条件チェック() = True Then
                    If Fncデーター取得処理() = True Then
                        ' Print type 3 is shown only when FncPDFFile_Out returns 0.
                        If FncPDFFile_Out() = 0 Then
                            gintPrintType = 3
                            objPrint.ShowDialog()
                            objPrint.Dispose()
                            objPrint = Nothing
                        End If
                    End If
                End If
            Case 17
                ' The settings form is shown modally and is not disposed in this handler.
                Call New FrmLP2546_設定().ShowDialog()
        End Select
        ' A key that showed no report leaves the unshown form to dispose here.
        If objPrint IsNot Nothing Then objPrint.Dispose()

    End Sub
#End Region

    ''' <summary>
    ''' Returns False while mblnERR_On is set, and shows message (17, 17) in the footer.
    ''' </summary>
    Private Function Fnc実行条件チェック() As Boolean

        Dim blnRET As Boolean = True

        If mblnERR_On = True Then
            With gobjCommDB
                ' The message text is replaced only when the lookup succeeds. Otherwise the footer
                ' shows whatever text it last held.
                If .FncGET_MSG(17, 17) = True Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            CntFP.cntsubFP_Disp(5)
            blnRET = False
        End If

        Return blnRET

    End Function

#Region " Home_Key_Down() マスター検索処理 "
    ''' <summary>
    ''' Opens the master search dialog for master 30 and the configured company. A chosen code goes
    ''' into the item From box (intHome 30) or To box (31), and focus then moves on. A cancel shows
    ''' footer message 1.
    ''' </summary>
    Private Sub subHome_Key_Down(ByVal intHome As Integer)
        Dim intMaster As Integer

        intMaster = 30

        With gFrmMs_Get
            .mblnInCond1_Flag = False
            .mstrInCond1_Name = ""
            .mlngInCond1_From = 0
            .mlngInCond1_To = 0
            .mblnInCond2_Flag = False
            .mstrInCond2_Name = ""
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0
            ' The condition-1 fields are set a second time. The later values, flag off and a range
            ' of 0 to 999999999, are the ones the dialog gets.
            .mblnInCond1_Flag = False
            .mlngInCond1_From = 0
            .mlngInCond1_To = 999999999
            .mintInMaster = intMaster
            .mintInKaisya = gintIni会社
            .ShowDialog()
            If .mblnOutFlag = True Then
                Select Case intHome
                    Case 30  '品番
                        Me.txt品番F.Text = .mstrOutCD
                    Case 31   '品番
                        Me.txt品番T.Text = .mstrOutCD
                End Select

                ' The arguments ask for the next control in forward order, counting tab stops
                ' only, including nested controls, and wrapping from the last control to the
                ' first.
                SelectNextControl(ActiveControl, True, True, True, True)
            Else
                'キャンセルの時
                Me.CntFP.cntsubFP_Disp(1)
            End If
        End With
    End Sub

#End Region

End Class
