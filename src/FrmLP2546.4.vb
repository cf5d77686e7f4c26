' Turns comma-split definition records into global display definitions for check-box groups,
' radio-button groups and search items, and runs SQL through the shared command and connection
' mcmdMate and mcnnMate. It also drives the staged data fetch that fills gdtbMain and gdtbHinban
' while it updates the CntFP progress display. The WHERE-condition builders run before any fetch
' stage, and each stage runs only while every earlier one has returned True. Stages 2 to 12 run
' only when the product master fetch leaves rows in gdtbMain. The final pass filters those rows by
' the stock radio buttons.
Imports System.Data.OracleClient

Partial Public Class FrmLP2546
    Inherits System.Windows.Forms.Form

    '''************************************************************************************************
    '''*  Method名    : subチェックボックス定義変換処理                                               *
    '''*  Comment     : 対応するデータを設定                                                          *
    '''*  処理説明    :                                                                               *
    '''************************************************************************************************
    '''************************************************************************************************
    '''*  Method名    : subラジオボックス定義変換処理                                                 *
    '''*  Comment     : 対応するデータを設定                                                          *
    '''*  処理説明    :                                                                               *
    '''************************************************************************************************
    '''************************************************************************************************
    '''*  Method名    : sub各項目定義変換処理                                                             *
    '''*  Comment     : 対応するデータを設定                                                          *
    '''************************************************************************************************


    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        ' Index 0 is not read here. Index 1 holds the flag, 2 the group box name and 3 to 6 its
        ' location and size. Eight entries of four fields each (flag, X, Y, caption) follow, so
        ' entry n uses indices 4n+3 to 4n+6: entry 1 uses 7 to 10 and entry 8 uses 35 to 38.
        ' strData therefore needs at least 39 elements, and CInt or CBool throws on text it cannot
        ' convert.
        With gudtチェックボックス項目Data(intI)

            .mintFlag = CInt(strData(1))

            .mstrGbxNm = strData(2)
            .mintLocationX = CInt(strData(3))
            .mintLocationY = CInt(strData(4))
            .mintSizeWidth = CInt(strData(5))
            .mintSizeHeight = CInt(strData(6))

            ' CBool accepts "True" or "False", or a numeric string in which any nonzero value
            ' gives True.
            .mblnchkNm1Flag = CBool(strData(7))
            .mintchkNm1_X = CInt(strData(8))
            .mintchkNm1_Y = CInt(strData(9))
            ' Only the captions are trimmed; the group box name at index 2 is stored as read.
            .mstrchkNm1 = strData(10).Trim

            .mblnchkNm2Flag = CBool(strData(11))
            .mintchkNm2_X = CInt(strData(12))
            .mintchkNm2_Y = CInt(strData(13))
            .mstrchkNm2 = strData(14).Trim

            .mblnchkNm3Flag = CBool(strData(15))
            .mintchkNm3_X = CInt(strData(16))
            .mintchkNm3_Y = CInt(strData(17))
            .mstrchkNm3 = strData(18).Trim

            .mblnchkNm4Flag = CBool(strData(19))
            .mintchkNm4_X = CInt(strData(20))
            .mintchkNm4_Y = CInt(strData(21))
            .mstrchkNm4 = strData(22).Trim

            .mblnchkNm5Flag = CBool(strData(23))
            .mintchkNm5_X = CInt(strData(24))
            .mintchkNm5_Y = CInt(strData(25))
            .mstrchkNm5 = strData(26).Trim

            .mblnchkNm6Flag = CBool(strData(27))
            .mintchkNm6_X = CInt(strData(28))
            .mintchkNm6_Y = CInt(strData(29))
            .mstrchkNm6 = strData(30).Trim

            .mblnchkNm7Flag = CBool(strData(31))
            .mintchkNm7_X = CInt(strData(32))
            .mintchkNm7_Y = CInt(strData(33))
            .mstrchkNm7 = strData(34).Trim

            .mblnchkNm8Flag = CBool(strData(35))
            .mintchkNm8_X = CInt(strData(36))
            .mintchkNm8_Y = CInt(strData(37))
            .mstrchkNm8 = strData(38).Trim

        End With

    End Sub

    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        ' This uses the same 39-field layout as the check-box method and fills the same field
        ' names (mblnchkNm1Flag and so on), so radio entries are held under the chk-named members
        ' of gudtラジオボックス項目Data.
        With gudtラジオボックス項目Data(intI)

            .mintFlag = CInt(strData(1))

            .mstrGbxNm = strData(2)
            .mintLocationX = CInt(strData(3))
            .mintLocationY = CInt(strData(4))
            .mintSizeWidth = CInt(strData(5))
            .mintSizeHeight = CInt(strData(6))

            .mblnchkNm1Flag = CBool(strData(7))
            .mintchkNm1_X = CInt(strData(8))
            .mintchkNm1_Y = CInt(strData(9))
            .mstrchkNm1 = strData(10).Trim

            .mblnchkNm2Flag = CBool(strData(11))
            .mintchkNm2_X = CInt(strData(12))
            .mintchkNm2_Y = CInt(strData(13))
            .mstrchkNm2 = strData(14).Trim

            .mblnchkNm3Flag = CBool(strData(15))
            .mintchkNm3_X = CInt(strData(16))
            .mintchkNm3_Y = CInt(strData(17))
            .mstrchkNm3 = strData(18).Trim

            .mblnchkNm4Flag = CBool(strData(19))
            .mintchkNm4_X = CInt(strData(20))
            .mintchkNm4_Y = CInt(strData(21))
            .mstrchkNm4 = strData(22).Trim

            .mblnchkNm5Flag = CBool(strData(23))
            .mintchkNm5_X = CInt(strData(24))
            .mintchkNm5_Y = CInt(strData(25))
            .mstrchkNm5 = strData(26).Trim

            .mblnchkNm6Flag = CBool(strData(27))
            .mintchkNm6_X = CInt(strData(28))
            .mintchkNm6_Y = CInt(strData(29))
            .mstrchkNm6 = strData(30).Trim

            .mblnchkNm7Flag = CBool(strData(31))
            .mintchkNm7_X = CInt(strData(32))
            .mintchkNm7_Y = CInt(strData(33))
            .mstrchkNm7 = strData(34).Trim

            .mblnchkNm8Flag = CBool(strData(35))
            .mintchkNm8_X = CInt(strData(36))
            .mintchkNm8_Y = CInt(strData(37))
            .mstrchkNm8 = strData(38).Trim

        End With

    End Sub

    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        ' Indices 1 to 18 are read, so strData needs at least 19 elements; intI selects the item
        ' slot and also decides how indices 13 and 14 are parsed below.
        With gudt項目Data(intI)

            .mstrName = strData(1)                      ' 項目名
            .mintFlag = CInt(strData(2))                ' 表示フラグ(0:非表示 1:表示)
            .mintKey = CInt(strData(3))
            .mintPosX = CInt(strData(4))
            .mintPosY = CInt(strData(5))
            .mintIndex = CInt(strData(6))
            .mintTabStop = CInt(strData(7))
            .mintHome = CInt(strData(8))
            .mintOrder = CInt(strData(9))
            .mintNoteFlag = CInt(strData(10))
            .mstrNoteContents = strData(11)

            ' The search-range flag at index 12 is taken only for items whose display flag is 1.
            ' Every other flag value stores 0 whatever the field holds.
            If .mintFlag = 1 Then
                .mintToTxtFlag = CInt(strData(12))          ' 検索範囲選択表示フラグ
            Else
                .mintToTxtFlag = 0
            End If

            ' Only slot 16 keeps its initial From and To values as text, with just To trimmed.
            ' Every other slot converts them with CLng into the long fields, which throws if
            ' either field is not numeric.
            If intI = 16 Then             'strData(16)に値がなくなった為、仕入先コード１６項目目のみ処理を追加
                .mstrInitFrom = strData(13)                              ' 初期表示値From
                .mstrInitTo = strData(14).Trim                           ' 初期表示値To
            Else
                .mlngInitFrom = CLng(strData(13))                   ' 初期表示値From
                .mlngInitTo = CLng(strData(14))                     ' 初期表示値To
            End If

            .mintNnsMaxByte = CInt(strData(15))              ' 最大バイト数


            ' Index 16 of the record is the copy flag, which is separate from the item slot 16
            ' tested above.
            .mintCopyFlag = CInt(strData(16))           '追加　2021/02/03

            .mstrMemo1 = strData(17)                    ' 備考欄1
            .mstrMemo2 = strData(18)                    ' 備考欄2

        End With

    End Sub

    '***************************************************************************************************
    '   テーブルを検索する必要があるSQL文実行処理(Public)
    ' <PARAM Name="strSQL">        (INP) : 実行SQL文</PARAM>
    ' <PARAM Name="drowTable">     (OUT) : SQL結果テーブル</PARAM>
    ' <COMMENT>テーブルを検索する必要があるSQL文実行処理を行う</COMMENT>
    ' <RETURN>処理区分         :  Integer = 件数 正常終了 / -1 = エラー </RETURN>
    '***************************************************************************************************
    Public Function FncSQL_DataTable_EXEC(ByVal strSQL As String, _
                                          ByRef dtbTable As DataTable) As Integer

        Dim drData As OracleDataReader = Nothing    ' OracleDataReaderオブジェクト

        Try

            ' The shared command object is reused for every query, so setting its text replaces
            ' the previous statement.
            With mcmdMate
                .CommandText = strSQL           ' コマンド文
                .Connection = mcnnMate          ' コネクション情報
            End With

            drData = mcmdMate.ExecuteReader()

            ' Clearing first leaves the caller's table with only this query's rows;
            ' OverwriteChanges replaces the current and original values of any row with a matching
            ' primary key.
            dtbTable.Clear()
            dtbTable.Load(drData, LoadOption.OverwriteChanges)

            ' 処理終了（件数を返す）
            FncSQL_DataTable_EXEC = dtbTable.Rows.Count

        Catch ex As Exception
            ' On any exception the SQL text is logged and -1 is returned, so callers can tell an
            ' error from a valid count of 0. dtbTable may already be cleared or partly loaded at
            ' that point.
            gobjCommDB.psbログ出力ERR(gstrPGMID, strSQL, Nothing)
            FncSQL_DataTable_EXEC = -1
        End Try

        ' This check sits after the Try block, so the reader is closed on both the success and the
        ' error path; it stays Nothing if ExecuteReader itself failed.
        If drData IsNot Nothing Then
            drData.Close()
        End If

    End Function

    '***************************************************************************************************
    '   単一行取得のSQL文実行処理
    ' <PARAM Name="strSQL">        (INP) : 実行SQL文</PARAM>
    ' <COMMENT>単一行取得のSQL文実行処理を行う</COMMENT>
    ' <RETURN>処理区分         :  Boolean = True 正常終了 / False = エラー </RETURN>
    '***************************************************************************************************
    Public Function FncSQL_Read_EXEC(ByVal strSQL As String) As Boolean

        Try

            With mcmdMate
                .CommandText = strSQL       ' コマンド文
                .Connection = mcnnMate      ' コネクション情報
            End With

            ' The reader is kept in mdrdMate and not closed here, leaving it open for the caller
            ' to read the returned row. False covers both "no rows" and an error, and only the
            ' error is logged.
            mdrdMate = mcmdMate.ExecuteReader()
            If mdrdMate.HasRows = True Then
                FncSQL_Read_EXEC = True
            Else
                FncSQL_Read_EXEC = False
            End If

        Catch ex As Exception
            gobjCommDB.psbログ出力ERR(gstrPGMID, strSQL, Nothing)
            FncSQL_Read_EXEC = False
        End Try

    End Function

    '''*************************************************************************************
    ''' <summary>データの取得処理を行います</summary>
    ''' <returns>True:取得成功 False:取得失敗</returns>
    '''*************************************************************************************
    Private Function Fncデーター取得処理() As Boolean

        ' The result starts as True and each stage below runs only while it stays True, so the
        ' first stage that returns False skips all later stages.
        Fncデーター取得処理 = True

        '処理状況な"準備中・・・"を表示
        CntFP.mcntFPintPbar(0) = 13
        ' The second element advances from 1 to 13 across the stages; the first element is set to
        ' 13, the last value the second reaches at the end.
        CntFP.mcntFPintPbar(1) = 1
        CntFP.cntsubFP_Disp(6)
        '"実行中"を表示
        With gobjCommDB
            ' The running message is shown only when message 37 can be fetched; otherwise the
            ' message text is left as it was.
            If .FncGET_MSG(37, 37) = True Then
                CntFP.mcntFPstrMsg = .mstrMsg_1
            End If
            CntFP.cntsubFP_Disp(5)
        End With
        CntFP.Refresh()

        '初期テーブル展開
        '合計用----------------
        gdtbMain.Clear()
        '--------------------
        gdtbHinban.Clear()
        gdtbSyohn.Clear()

        'IN条件を作成
        subWhere店舗()              ' IN条件（tbl_TenpoJoken）
        subWhere品番()              ' IN条件（tbl_HinbanJoken）
        subWhere季節()              ' IN条件（tbl_KisetuJoken）
        subWhere日付()              ' 日付範囲（文字列）
        subWhereメーカー()          ' IN条件（tbl_MakerJoken）
        subWhere仕入先()          ' IN条件（tbl_SsireJoken）

        '売上期間条件
        gstrDate_S = Trim(txt売上期間F.Text)
        gstrDate_E = Trim(txt売上期間T.Text)

        ''----------------
        '1.商品マスタ抽出
        ''---------------
        If Fncデーター取得処理 = True Then
            CntFP.mcntFPintPbar(1) = 2      '処理状況を更新
            CntFP.cntsubFP_Disp(6)
            CntFP.Refresh()
            Fncデーター取得処理 = Fnc商品MF_Get()
        End If

        ' If the product master stage leaves gdtbMain empty (or fails), stages 2 to 12 are skipped
        ' and control falls through to the final progress update and the no-data check.
        If gdtbMain.Rows.Count > 0 Then
            ''-------------------------------------------------------------------------
            '2.品番発注仕入完売抽出
            ''-------------------------------------------------------------------------
            If Fncデーター取得処理 = True Then
                CntFP.mcntFPintPbar(1) = 3      '処理状況を更新
                CntFP.cntsubFP_Disp(6)
                CntFP.Refresh()
                Fncデーター取得処理 = Fnc品番_発注仕入完売_Get()
            End If
            ''-------------------------------------------------------------------------
            '3.品番_現在価格_Get()
            ''-------------------------------------------------------------------------
            If Fncデーター取得処理 = True Then
                CntFP.mcntFPintPbar(1) = 4      '処理状況を更新
                CntFP.cntsubFP_Disp(6)
                CntFP.Refresh()
                Fncデーター取得処理 = Fnc品番_現在価格()
            End If


            ''-------------------------------------------------------------------------
            '4.品番ALL_Get
            ''-------------------------------------------------------------------------
            If Fncデーター取得処理 = True Then
                CntFP.mcntFPintPbar(1) = 5      '処理状況を更新
                CntFP.cntsubFP_Disp(6)
                CntFP.Refresh()
                Fncデーター取得処理 = Fnc品番_ALL_Get1()
            End If
            ''-------------------------------------------------------------------------
            '5.品番動向データ抽出
            ''-------------------------------------------------------------------------
            If Fncデーター取得処理 = True Then
                CntFP.mcntFPintPbar(1) = 6      '処理状況を更新
                CntFP.cntsubFP_Disp(6)
                CntFP.Refresh()
                ''-----------------------------------------------
                Fncデーター取得処理 = Fnc品番動向_Get()
            End If
            ''-------------------------------------------------------------------------
            '6.品番別店舗売上データ抽出
            ''-------------------------------------------------------------------------
            If Fncデーター取得処理 = True Then
                CntFP.mcntFPintPbar(1) = 7      '処理状況を更新
                CntFP.cntsubFP_Disp(6)
                CntFP.Refresh()
                Fncデーター取得処理 = Fnc店舗_売上_Get()
            End If
            ''-------------------------------------------------------------------------
            '7.品番別店舗在庫データ抽出
            ''-------------------------------------------------------------------------
            If Fncデーター取得処理 = True Then
                CntFP.mcntFPintPbar(1) = 8      '処理状況を更新
                CntFP.cntsubFP_Disp(6)
                CntFP.Refresh()
                Fncデーター取得処理 = Fnc店舗_在庫_Get()
            End If
            ''-------------------------------------------------------------------------
            '8.集計データ並び替え
            ''-------------------------------------------------------------------------
            If Fncデーター取得処理 = True Then
                CntFP.mcntFPintPbar(1) = 9      '処理状況を更新
                CntFP.cntsubFP_Disp(6)
                CntFP.Refresh()
                ''''/////////////////////////////////////
                'ソートの為、gdtbMainをコピー
                Dim objView As DataView = gdtbMain.DefaultView
                ' Clone copies only the schema. Rows are imported in the view's sort order (maker,
                ' part number, colour number, sort number), and the sorted copy then replaces
                ' gdtbMain.
                Dim dtbSort As DataTable = gdtbMain.Clone()
                objView.Sort = " MAKER , HINBAN , COLONO , SORTNO "

                For Each objRow As DataRowView In objView
                    dtbSort.ImportRow(objRow.Row)
                Next

                ' The old table is emptied before the variable is repointed, so any other
                ' reference still held to it sees no rows.
                gdtbMain.Clear()
                gdtbMain = dtbSort
                ''''/////////////////////////////////////
            End If
            ' This stage only advances the progress display to 10.
            If Fncデーター取得処理 = True Then
                CntFP.mcntFPintPbar(1) = 10     '処理状況を更新
                CntFP.cntsubFP_Disp(6)
                CntFP.Refresh()
                '-------------------------------------------------------------------------------
            End If

            If Fncデーター取得処理 = True Then
                CntFP.mcntFPintPbar(1) = 11     '処理状況を更新
                CntFP.cntsubFP_Disp(6)
                CntFP.Refresh()

                Dim intI As Integer = 0
                For intI = 0 To gdtbHinban.Rows.Count - 1
                    Dim dtrHinban As DataRow = gdtbHinban.Rows(intI)
                    ' A part with a ZKOSU of 0 or below gets its UDATE copied into LDATE before
                    ' the per-part computation runs. A DBNull ZKOSU makes CInt throw.
                    If CInt(dtrHinban("ZKOSU")) < 1 Then
                        dtrHinban("LDATE") = dtrHinban("UDATE")
                    End If
                    SubgdtbHinban_Compute(dtrHinban)
                Next
            End If

            If Fncデーター取得処理 = True Then
                CntFP.mcntFPintPbar(1) = 12     '処理状況を更新
                CntFP.cntsubFP_Disp(6)
                CntFP.Refresh()

                Dim intI As Integer
                ' The loop walks backward so that removing row i does not shift rows not yet
                ' visited. With 5 rows, removing index 4 leaves index 3 still pointing at the same
                ' row.
                For intI = gdtbMain.Rows.Count - 1 To 0 Step -1
                    Dim dtrMain As DataRow = gdtbMain.Rows(intI)
                    Dim intMaker As Integer = CInt(dtrMain("MAKER"))
                    Dim strHinban As String = CStr(dtrMain("HINBAN"))
                    '20110801
                    If rbn_在庫あり.Checked = True Then
                        If FncZAIKO_Check(intMaker, strHinban) = 0 Then
                            gdtbMain.Rows.Remove(dtrMain)
                        End If
                    ElseIf rbn_在庫なし.Checked = True Then
                        If FncZAIKO_Check(intMaker, strHinban) <> 0 Then
                            gdtbMain.Rows.Remove(dtrMain)
                        End If
                    End If
                Next

            End If
        End If

        ' The progress display is completed and the message cleared on every path, including after
        ' a failed stage.
        CntFP.mcntFPintPbar(1) = 13     '処理状況を更新
        CntFP.cntsubFP_Disp(6)

        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()
        '対象データなし処理
        If Fncデーター取得処理 = True Then
            ' A fetch that succeeded but left gdtbMain empty shows message 15 (when it can be
            ' fetched) and is turned into a False result.
            If gdtbMain.Rows.Count = 0 Then
                With gobjCommDB
                    If .FncGET_MSG(15, 15) = True Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                Fncデーター取得処理 = False
            End If
        End If

    End Function
End Class
