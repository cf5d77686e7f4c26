' Fills a product-level work table (gdtbHinban, keyed by maker and product number) with four
' weekly sets of purchase, return, sales, stock and full-price-sales figures, where intWeek 0 to 3
' selects the columns ending in 1 to 4. Data comes in three ways: the shared dialog gFrm集計明細 is
' configured and shown modally, a SQL string is run through FncSQL_DataTable_EXEC, or a DataTable
' is passed in by the caller. Each loader then hands its rows to a matching _To_ routine that adds
' them into rows already present in gdtbHinban. Stock rows carry store and JAN only, so
' Fnc対象商品_Get must fill the store/JAN lookup gdtbSyohn before Fnc動向在庫_Get runs. Fnc商品MF_Get reads
' the product master and passes its result to SubdtbTable_To_gdtbHinban and then
' SubdtbTable_To_gdtbMain.
Partial Public Class FrmLP2546
    Inherits System.Windows.Forms.Form

#Region "仮伝票用 データ格納関数 --------------------------------------"

    ''' <summary>
    ''' Adds each source row into the gdtbHinban row for its maker and product number. Rows with no
    ''' matching product are skipped, and an intWeek outside 0 to 3 matches no Case, so nothing is
    ''' added. Every value column read here must be non-null, because CDec on DBNull throws.
    ''' </summary>
    Private Sub sub動向仕入売上返品_To_gdtbHinban(ByVal intWeek As Integer, ByVal dtbTable As DataTable)

        '値格納用
        Dim part1(-1) As Object
        Dim maker As Integer
        Dim hinban As String
        Dim tenpo As Integer

        ' Two slots, maker then product number, in the order of gdtbHinban's primary key.
        ' Rows.Find compares key values by position and throws if the table has no primary key.
        ReDim part1(1)
        '入力チェック
        For Ctr As Integer = 0 To dtbTable.Rows.Count - 1
            With dtbTable.Rows(Ctr)
                maker = CInt(.Item("GMAKER"))
                ' Trimmed so that space-padded product numbers match the trimmed keys.
                hinban = Trim(CStr(.Item("GHINBAN")))
                tenpo = CInt(.Item("GTENPO"))
            End With
            '
            part1(0) = maker
            part1(1) = hinban
            '
            Dim dr As DataRow = gdtbHinban.Rows.Find(part1)
            If dr Is Nothing Then
                Continue For
            End If
            '
            With dtbTable.Rows(Ctr)
                Select Case intWeek
                    Case 0
                        If tenpo = 800 Then
                            ' Store 800 counts only its own purchases, while other stores also add
                            ' both transfer quantities. Example: SIR_KOSU 5, FUR_O_KOSU 2,
                            ' FUR_I_KOSU 1 gives +5 at store 800 and +8 elsewhere.
                            dr.Item("DSIIRE1") = CDec(dr.Item("DSIIRE1")) + CDec(.Item("SIR_KOSU"))
                        Else
                            dr.Item("DSIIRE1") = CDec(dr.Item("DSIIRE1")) + CDec(.Item("SIR_KOSU")) + CDec(.Item("FUR_O_KOSU")) + CDec(.Item("FUR_I_KOSU"))
                        End If
                        dr.Item("DHENPIN1") = CDec(dr.Item("DHENPIN1")) + CDec(.Item("SIR_H_KOSU"))
                        ' ASIIRE1 first receives the return amount and then, below, the purchase
                        ' amount, so the amount column holds both combined while DHENPIN1 keeps
                        ' the return quantity apart.
                        dr.Item("ASIIRE1") = CDec(dr.Item("ASIIRE1")) + CDec(.Item("SIR_H_DKEI"))
                        dr.Item("DURIAGE1") = CDec(dr.Item("DURIAGE1")) + CDec(.Item("URIALL_KOSU"))
                        If tenpo = 800 Then
                            dr.Item("ASIIRE1") = CDec(dr.Item("ASIIRE1")) + CDec(.Item("SIR_DKEI"))
                        Else
                            dr.Item("ASIIRE1") = CDec(dr.Item("ASIIRE1")) + CDec(.Item("SIR_DKEI")) + CDec(.Item("FUR_O_DKEI")) + CDec(.Item("FUR_I_DKEI"))
                        End If
                        dr.Item("AURIAGE1") = CDec(dr.Item("AURIAGE1")) + CDec(.Item("URIALL_URKEI"))
                    Case 1
                        If tenpo = 800 Then
                            dr.Item("DSIIRE2") = CDec(dr.Item("DSIIRE2")) + CDec(.Item("SIR_KOSU"))
                        Else
                            dr.Item("DSIIRE2") = CDec(dr.Item("DSIIRE2")) + CDec(.Item("SIR_KOSU")) + CDec(.Item("FUR_O_KOSU")) + CDec(.Item("FUR_I_KOSU"))
                        End If
                        dr.Item("DHENPIN2") = CDec(dr.Item("DHENPIN2")) + CDec(.Item("SIR_H_KOSU"))
                        dr.Item("ASIIRE2") = CDec(dr.Item("ASIIRE2")) + CDec(.Item("SIR_H_DKEI"))
                        dr.Item("DURIAGE2") = CDec(dr.Item("DURIAGE2")) + CDec(.Item("URIALL_KOSU"))
                        If tenpo = 800 Then
                            dr.Item("ASIIRE2") = CDec(dr.Item("ASIIRE2")) + CDec(.Item("SIR_DKEI"))
                        Else
                            dr.Item("ASIIRE2") = CDec(dr.Item("ASIIRE2")) + CDec(.Item("SIR_DKEI")) + CDec(.Item("FUR_O_DKEI")) + CDec(.Item("FUR_I_DKEI"))
                        End If
                        dr.Item("AURIAGE2") = CDec(dr.Item("AURIAGE2")) + CDec(.Item("URIALL_URKEI"))
                    Case 2
                        If tenpo = 800 Then
                            dr.Item("DSIIRE3") = CDec(dr.Item("DSIIRE3")) + CDec(.Item("SIR_KOSU"))
                        Else
                            dr.Item("DSIIRE3") = CDec(dr.Item("DSIIRE3")) + CDec(.Item("SIR_KOSU")) + CDec(.Item("FUR_O_KOSU")) + CDec(.Item("FUR_I_KOSU"))
                        End If
                        dr.Item("DHENPIN3") = CDec(dr.Item("DHENPIN3")) + CDec(.Item("SIR_H_KOSU"))
                        dr.Item("ASIIRE3") = CDec(dr.Item("ASIIRE3")) + CDec(.Item("SIR_H_DKEI"))
                        dr.Item("DURIAGE3") = CDec(dr.Item("DURIAGE3")) + CDec(.Item("URIALL_KOSU"))
                        If tenpo = 800 Then
                            dr.Item("ASIIRE3") = CDec(dr.Item("ASIIRE3")) + CDec(.Item("SIR_DKEI"))
                        Else
                            dr.Item("ASIIRE3") = CDec(dr.Item("ASIIRE3")) + CDec(.Item("SIR_DKEI")) + CDec(.Item("FUR_O_DKEI")) + CDec(.Item("FUR_I_DKEI"))
                        End If
                        dr.Item("AURIAGE3") = CDec(dr.Item("AURIAGE3")) + CDec(.Item("URIALL_URKEI"))
                    Case 3
                        If tenpo = 800 Then
                            dr.Item("DSIIRE4") = CDec(dr.Item("DSIIRE4")) + CDec(.Item("SIR_KOSU"))
                        Else
                            dr.Item("DSIIRE4") = CDec(dr.Item("DSIIRE4")) + CDec(.Item("SIR_KOSU")) + CDec(.Item("FUR_O_KOSU")) + CDec(.Item("FUR_I_KOSU"))
                        End If
                        dr.Item("DHENPIN4") = CDec(dr.Item("DHENPIN4")) + CDec(.Item("SIR_H_KOSU"))
                        dr.Item("ASIIRE4") = CDec(dr.Item("ASIIRE4")) + CDec(.Item("SIR_H_DKEI"))
                        dr.Item("DURIAGE4") = CDec(dr.Item("DURIAGE4")) + CDec(.Item("URIALL_KOSU"))
                        If tenpo = 800 Then
                            dr.Item("ASIIRE4") = CDec(dr.Item("ASIIRE4")) + CDec(.Item("SIR_DKEI"))
                        Else
                            dr.Item("ASIIRE4") = CDec(dr.Item("ASIIRE4")) + CDec(.Item("SIR_DKEI")) + CDec(.Item("FUR_O_DKEI")) + CDec(.Item("FUR_I_DKEI"))
                        End If
                        dr.Item("AURIAGE4") = CDec(dr.Item("AURIAGE4")) + CDec(.Item("URIALL_URKEI"))
                End Select
            End With
        Next Ctr
    End Sub


    '在庫情報 取得
    Private Function Fnc動向在庫_Get(ByVal intWeek As Integer, ByVal intDateE As Integer) As Boolean

        ' Loads current stock through the shared dialog and adds it to the week's columns.
        ' Cancelling the dialog returns False before gdtbHinban is touched. The range settings and
        ' product-number bounds are copied into the dialog before it is shown.
        Dim strHINBANFrom As String
        Dim strHINBANTo As String
        '品番チェック
        strHINBANFrom = Trim(Me.txt品番F.Text)
        strHINBANTo = Trim(Me.txt品番T.Text)


        ' Parameters are reset first so that settings from an earlier use of the shared dialog do
        ' not carry over.
        Dim dtbTable As DataTable
        '商品マスタより取得
        gFrm集計明細.subPara_new()

        With gFrm集計明細
            .gintDataTableNo = 1
            .gintBaraType = 0               'ノーマルバラ
            .gblnFrmDisp = True
            '
            sub季節_範囲_To_集計()
            subメーカー_範囲_To_集計()
            sub仕入先_範囲_To_集計()
            '品番
            .gPara基本(26).blnWhereFlag = True
            .gstrHINBANFrom = strHINBANFrom
            .gstrHINBANTo = strHINBANTo
            '売上日付(実績締め)
            .gPara基本(1).blnWhereFlag = False
            .gPara基本(1).lngFrom = intDateE
            .gPara基本(1).lngTo = intDateE
            'メーカー順
            .gPara基本(3).intGroup = 0
            '在庫最新日順（昇）
            .gPara基本(10).intGroup = 1
            '最新在庫情報
            .gPara取得(41).blnGetFlag = True
            '締め日付
            .gPara取得(1).blnGetFlag = True
            ' Each requested output is switched on with blnGetFlag, and its intTotal41 is set
            ' alongside it.
            .gPara取得(1).intTotal41 = 1
            '当日在庫
            .gPara取得(7).blnGetFlag = True
            .gPara取得(7).intTotal41 = 1
            '前日在庫
            .gPara取得(8).blnGetFlag = True
            .gPara取得(8).intTotal41 = 1
            '当日在庫内訳
            .gPara取得(9).blnGetFlag = True
            .gPara取得(9).intTotal41 = 1
            '当日在庫売価額計
            .gPara取得(10).blnGetFlag = True
            .gPara取得(10).intTotal41 = 1
            '当日在庫原価額計
            .gPara取得(11).blnGetFlag = True
            .gPara取得(11).intTotal41 = -1
            '当日在庫掛け額計
            .gPara取得(12).blnGetFlag = True
            .gPara取得(12).intTotal41 = -1
            'マスタ用
            .gPara明細(1).blnGetFlag = True
            .gPara明細(2).blnGetFlag = True
            '
            .ShowDialog()
            'キャンセルの場合
            If .gblnCancel = True Then
                Return False
            End If
            '
            dtbTable = .gudtOutTable_1
        End With

        ' intWeek is passed through unchanged, so the same week column is filled as in the other
        ' loaders.
        sub動向在庫_To_gdtbHinban(intWeek, dtbTable)

        Return True
    End Function

    ''' <summary>
    ''' Stock rows carry only store and JAN, so each one is mapped through gdtbSyohn to maker,
    ''' product number and DKIN. gdtbSyohn must already hold these products (sub商品_To_gdtbSyohn adds
    ''' them), or every row falls back to maker 0.
    ''' </summary>
    Private Sub sub動向在庫_To_gdtbHinban(ByVal intWeek As Integer, ByVal dtbTable As DataTable)

        '値格納用
        Dim part1(-1) As Object
        Dim intMAKER As Integer
        Dim strHINBAN As String
        Dim decDKIN As Decimal
        Dim intTENPO As Integer
        Dim long_JAN As Long

        ' part1 is the gdtbHinban key (maker, product number) and part2 is the gdtbSyohn key
        ' (store, JAN), in the order sub商品_To_gdtbSyohn writes them.
        ReDim part1(1)
        Dim part2(-1) As Object
        ReDim part2(1)

        For Ctr As Integer = 0 To dtbTable.Rows.Count - 1
            With dtbTable.Rows(Ctr)
                intTENPO = CInt(.Item("GTENPO"))
                long_JAN = CLng(.Item("GSYOHN"))
            End With

            part2(0) = intTENPO
            part2(1) = long_JAN

            Dim dr As DataRow = gdtbSyohn.Rows.Find(part2)
            If dr Is Nothing Then
                ' The fallback key only adds anything if gdtbHinban holds a row with maker 0 and
                ' this product number; otherwise Find returns Nothing and the row is skipped.
                intMAKER = 0
                strHINBAN = " "
                decDKIN = 0
            Else
                intMAKER = CInt(dr.Item("MAKER"))
                strHINBAN = Trim(CStr(dr.Item("HINBAN")))
                decDKIN = CDec(dr.Item("DKIN"))
            End If


            part1(0) = intMAKER
            part1(1) = strHINBAN

            dr = gdtbHinban.Rows.Find(part1)
            If dr Is Nothing Then
                Continue For
            End If

            With dtbTable.Rows(Ctr)
                Select Case intWeek
                    Case 0
                        ' Store 800 stock is taken off the week's purchase quantity and amount,
                        ' using the row's own TOT1_DKEI. Stock at other stores is added to DZAIKO
                        ' and valued at the looked-up DKIN; for example, TOT1_KOSU 4 with DKIN
                        ' 1500 adds 6000 to ZDKEI1.
                        If intTENPO = 800 Then
                            dr.Item("DSIIRE1") = CDec(dr.Item("DSIIRE1")) - CDec(.Item("TOT1_KOSU"))
                            dr.Item("ASIIRE1") = CDec(dr.Item("ASIIRE1")) - CDec(.Item("TOT1_DKEI"))
                        Else
                            dr.Item("DZAIKO1") = CDec(dr.Item("DZAIKO1")) + CDec(.Item("TOT1_KOSU"))
                            dr.Item("ZDKEI1") = CDec(dr.Item("ZDKEI1")) + (CDec(.Item("TOT1_KOSU")) * decDKIN)
                        End If
                    Case 1
                        If intTENPO = 800 Then
                            dr.Item("DSIIRE2") = CDec(dr.Item("DSIIRE2")) - CDec(.Item("TOT1_KOSU"))
                            dr.Item("ASIIRE2") = CDec(dr.Item("ASIIRE2")) - CDec(.Item("TOT1_DKEI"))
                        Else
                            dr.Item("DZAIKO2") = CDec(dr.Item("DZAIKO2")) + CDec(.Item("TOT1_KOSU"))
                            dr.Item("ZDKEI2") = CDec(dr.Item("ZDKEI2")) + (CDec(.Item("TOT1_KOSU")) * decDKIN)
                        End If
                    Case 2
                        If intTENPO = 800 Then
                            dr.Item("DSIIRE3") = CDec(dr.Item("DSIIRE3")) - CDec(.Item("TOT1_KOSU"))
                            dr.Item("ASIIRE3") = CDec(dr.Item("ASIIRE3")) - CDec(.Item("TOT1_DKEI"))
                        Else
                            dr.Item("DZAIKO3") = CDec(dr.Item("DZAIKO3")) + CDec(.Item("TOT1_KOSU"))
                            dr.Item("ZDKEI3") = CDec(dr.Item("ZDKEI3")) + (CDec(.Item("TOT1_KOSU")) * decDKIN)
                        End If
                    Case 3
                        If intTENPO = 800 Then
                            dr.Item("DSIIRE4") = CDec(dr.Item("DSIIRE4")) - CDec(.Item("TOT1_KOSU"))
                            dr.Item("ASIIRE4") = CDec(dr.Item("ASIIRE4")) - CDec(.Item("TOT1_DKEI"))
                        Else
                            dr.Item("DZAIKO4") = CDec(dr.Item("DZAIKO4")) + CDec(.Item("TOT1_KOSU"))
                            dr.Item("ZDKEI4") = CDec(dr.Item("ZDKEI4")) + (CDec(.Item("TOT1_KOSU")) * decDKIN)
                        End If
                End Select
            End With
        Next Ctr
    End Sub

    'プロパー売上取得
    Private Function Fncプロパー売上_Get(ByVal intWeek As Integer, ByVal intDateE As Integer) As Boolean

        ' Sums, per maker and product number, the quantity sold at or above the list price (URKIN
        ' >= TEIKA). Returns False if the query fails, leaving gdtbHinban unchanged.
        Dim dtbTable As DataTable
        Dim strSQL As String

        strSQL = ""
        dtbTable = New DataTable

        '4. 締め当月売上ファイルから取得（値下取得の場合）
        strSQL &= " SELECT "
        strSQL &= "   NVL(A.MAKER       ,0   )  AS MAKER "
        strSQL &= "  ,NVL(A.HINBAN      ,' ' )  AS HINBAN "
        strSQL &= "  ,SUM(NVL(A.KOSU    ,0   )) AS KOSU "
        ' The comma join becomes an inner join through the company, store and JAN conditions
        ' below, so sales whose JAN has no SYOHN row are left out.
        strSQL &= "  FROM URTZM A , SYOHN B "
        strSQL &= " WHERE A.KAISYA = " & gintIni会社
        strSQL &= "   AND A.KUBN  IN( 1, 2 )"
        strSQL &= "   AND A.MKUBN IN( 0, 1 )"
        strSQL &= "   AND A.DELDATE = 0 "
        ' The range starts at 0, so each week's figure is a running total up to that week's end
        ' date, not the sales of that week alone.
        strSQL &= "   AND A.S_DATE BETWEEN 0 AND " & intDateE
        strSQL &= "   AND A.KAISYA = B.KAISYA "
        strSQL &= "   AND A.TENPO  = B.TENPO "
        strSQL &= "   AND A.JAN    = B.CD "
        strSQL &= "   AND A.URKIN >= B.TEIKA "

        ' These filter fragments follow the fixed conditions and come before GROUP BY, so any
        ' non-empty fragment has to begin with AND for the SQL to parse.
        strSQL &= gstrWhereHinban
        strSQL &= gstrWhereKisetu
        strSQL &= gstrWhereMaker
        strSQL &= gstrWhereSiire

        strSQL &= " GROUP BY A.MAKER , A.HINBAN " & vbCrLf
        '
        If FncSQL_DataTable_EXEC(strSQL, dtbTable) < 0 Then
            Return False
        End If

        'データ再編成
        Subプロパー売上_To_gdtbHinban(intWeek, dtbTable)

        Return True
    End Function

    ''' <summary>
    ''' NVL in the query keeps MAKER and KOSU non-null, so the conversions here do not meet DBNull.
    ''' Groups with no gdtbHinban row are skipped, and an intWeek outside 0 to 3 adds nothing.
    ''' </summary>
    Private Sub Subプロパー売上_To_gdtbHinban(ByVal intWeek As Integer, ByVal dtbTable As DataTable)

        '値格納用
        Dim part1(-1) As Object
        Dim intMAKER As Integer
        Dim strHINBAN As String
        Dim dkosu As Decimal

        ReDim part1(1)
        '入力チェック
        For Ctr As Integer = 0 To dtbTable.Rows.Count - 1

            With dtbTable.Rows(Ctr)
                intMAKER = CInt(.Item("MAKER"))
                strHINBAN = Trim(CStr(.Item("HINBAN")))
                dkosu = CDec(.Item("KOSU"))
            End With
            '
            part1(0) = intMAKER
            part1(1) = strHINBAN
            '
            Dim dr As DataRow = gdtbHinban.Rows.Find(part1)
            If dr Is Nothing Then
                Continue For
            End If

            Select Case intWeek
                Case 0
                    dr.Item("PURIAGE1") = CDec(dr.Item("PURIAGE1")) + dkosu
                Case 1
                    dr.Item("PURIAGE2") = CDec(dr.Item("PURIAGE2")) + dkosu
                Case 2
                    dr.Item("PURIAGE3") = CDec(dr.Item("PURIAGE3")) + dkosu
                Case 3
                    dr.Item("PURIAGE4") = CDec(dr.Item("PURIAGE4")) + dkosu
            End Select
        Next Ctr
    End Sub

    '対象商品 取得
    Private Function Fnc対象商品_Get() As Boolean

        ' Builds the store/JAN lookup that stock rows need, through the same shared dialog.
        ' Cancelling returns False and leaves gdtbSyohn as it was.
        Dim strHINBANFrom As String
        Dim strHINBANTo As String
        '品番チェック
        strHINBANFrom = Trim(Me.txt品番F.Text)
        strHINBANTo = Trim(Me.txt品番T.Text)


        Dim dtbTable As DataTable
        '商品マスタより取得
        gFrm集計明細.subPara_new()

        With gFrm集計明細
            .gintDataTableNo = 1
            .gintBaraType = 0               'ノーマルバラ
            .gblnFrmDisp = True
            '
            sub季節_範囲_To_集計()
            subメーカー_範囲_To_集計()
            sub仕入先_範囲_To_集計()
            '品番
            .gPara基本(26).blnWhereFlag = True
            .gstrHINBANFrom = strHINBANFrom
            .gstrHINBANTo = strHINBANTo
            'メーカー順
            .gPara基本(3).intGroup = 0
            '在庫最新日順（昇）
            .gPara基本(10).intGroup = 1
            'テンポジャンル
            .gPara取得(68).blnGetFlag = True
            '店舗ジャン
            .gPara明細(4).blnGetFlag = True
            ' Detail outputs 4, 18 and 19 supply the TENPOJAN_ columns that sub商品_To_gdtbSyohn
            ' reads.
            .gPara明細(18).blnGetFlag = True
            .gPara明細(19).blnGetFlag = True
            '
            .ShowDialog()
            'キャンセルの場合
            If .gblnCancel = True Then
                Return False
            End If
            '
            dtbTable = .gudtOutTable_1
        End With

        ' This only fills gdtbSyohn; gdtbHinban is not changed here.
        sub商品_To_gdtbSyohn(dtbTable)

        Return True
    End Function

    ''' <summary>
    ''' Adds one gdtbSyohn row for each store and JAN not already present. An existing row is never
    ''' overwritten, so the first occurrence wins, both within one table and across repeated calls.
    ''' </summary>
    Private Sub sub商品_To_gdtbSyohn(ByVal dtbTable As DataTable)

        '値格納用
        Dim intMAKER As Integer
        Dim strHINBAN As String
        Dim decDKIN As Decimal
        Dim intTENPO As Integer
        Dim long_JAN As Long

        Dim part2(-1) As Object
        ReDim part2(1)

        For ctr As Integer = 0 To dtbTable.Rows.Count - 1

            With dtbTable.Rows(ctr)
                intTENPO = CInt(.Item("GTENPO"))
                long_JAN = CLng(.Item("GSYOHN"))
                ' MAKER is taken from TENPOJAN_COUNT and DKIN from TENPOJAN_URKEI. These are the
                ' values that stock rows are later mapped and valued with in
                ' sub動向在庫_To_gdtbHinban.
                intMAKER = CInt(.Item("TENPOJAN_COUNT"))
                strHINBAN = Trim(CStr(.Item("TENPOJAN_HINBAN")))
                decDKIN = CDec(.Item("TENPOJAN_URKEI"))
            End With

            part2(0) = intTENPO
            part2(1) = long_JAN

            Dim dr As DataRow = gdtbSyohn.Rows.Find(part2)
            If dr Is Nothing Then
                dr = gdtbSyohn.NewRow
                dr.Item("TENPO") = intTENPO
                dr.Item("JAN") = long_JAN
                dr.Item("MAKER") = intMAKER
                dr.Item("HINBAN") = strHINBAN
                dr.Item("DKIN") = decDKIN
                gdtbSyohn.Rows.Add(dr)
            End If
        Next ctr
    End Sub

    '商品MF取得
    Private Function Fnc商品MF_Get() As Boolean

        ' Reads undeleted product-master rows for the logged-in company, one row per maker,
        ' product number, colour, size and store. Returns False on query failure, before either
        ' work table is filled.
        Dim dtbTable As DataTable
        Dim strSQL As String

        strSQL = ""
        dtbTable = New DataTable

        '1.商品マスタから取得
        strSQL &= " SELECT "
        strSQL &= "  NVL(A.MAKER   ,0  ) AS MAKER "
        strSQL &= " ,NVL(A.HINBAN  ,' ') AS HINBAN "
        strSQL &= " ,NVL(A.COLONO  ,0  ) AS COLONO "
        strSQL &= " ,NVL(A.SIZENO  ,0  ) AS SIZENO "
        strSQL &= " ,NVL(A.TENPO   ,0  ) AS TENPO "
        ' MAX picks one name per group, since each group can join to several master rows. ZKOSU is
        ' summed across the rows of the group.
        strSQL &= " ,MAX(NVL(D.NM      ,' ')) AS HNAME "        '品名
        strSQL &= " ,MAX(NVL(B.NM      ,' ')) AS SNAME "        'サイズ名称
        strSQL &= " ,MAX(NVL(B.VALUE1  ,0  )) AS SORTNO "
        strSQL &= " ,MAX(NVL(C.NM      ,' ')) AS CNAME "        '色名称
        strSQL &= " ,MAX(NVL(A.DKIN    ,0  )) AS DKIN "        '出荷単価
        strSQL &= " ,MAX(NVL(A.UKIN    ,0  )) AS UKIN "        '売上単価
        strSQL &= " ,MAX(NVL(A.UDATE   ,0  )) AS UDATE "
        strSQL &= " ,SUM(NVL(A.ZKOSU   ,0  )) AS ZKOSU "
        strSQL &= " ,MAX(NVL(E.NM      ,' ')) AS SINAME "       '仕入先略称

        strSQL &= " FROM SYOHN A , SNAME B , SNAME C , HINBAN D , SIIRE E "

        strSQL &= " WHERE A.KAISYA = " & gintIni会社 'ログインした会社のみ
        strSQL &= "   AND A.DELDATE = 0 " '削除されてない
        ' The store filter is applied here but not in the full-price sales query.
        strSQL &= gstrWhereTenpo
        strSQL &= gstrWhereHinban
        strSQL &= gstrWhereKisetu
        strSQL &= gstrWhereMaker
        strSQL &= gstrWhereSiire

        '会社サイＳマスタ（サイズ名称・ソート番号）
        strSQL &= " AND A.KAISYA = B.KAISYA(+) "
        ' The (+) marks are Oracle outer joins, so products without size, colour, name or supplier
        ' entries are kept, and NVL gives them ' ' or 0. The constants 6 and 8 pick the SNAME
        ' entries used for size and for colour, as the comments label them.
        strSQL &= " AND 6        = B.MAIN(+) "
        strSQL &= " AND A.SIZENO = B.SUB(+) "
        '会社色マスタ（色名称）
        strSQL &= " AND A.KAISYA = C.KAISYA(+) "
        strSQL &= " AND 8        = C.MAIN(+) "
        strSQL &= " AND A.COLONO = C.SUB(+) "
        '会社品番マスタ（品名）
        strSQL &= " AND A.KAISYA = D.KAISYA(+) "
        strSQL &= " AND A.MAKER  = D.MAKER(+) "
        strSQL &= " AND A.HINBAN = D.HINBAN(+) "
        '会社仕入先マスタ（仕入先略称）
        strSQL &= " AND A.KAISYA = E.KAISYA(+) "
        strSQL &= " AND A.SIIRE  = E.CD(+) "
        '
        strSQL &= " GROUP BY A.MAKER , A.HINBAN , A.COLONO , A.SIZENO , A.TENPO "
        '
        If FncSQL_DataTable_EXEC(strSQL, dtbTable) < 0 Then
            Return False
        End If

        'データ再編成 把握データ
        '品番データ
        SubdtbTable_To_gdtbHinban(dtbTable)
        '集計データ
        SubdtbTable_To_gdtbMain(dtbTable)

        Return True
    End Function
#End Region

End Class
