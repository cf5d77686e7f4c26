' Prepares the sales-report screen. fncStartMain gives the master-data objects and selection forms
' the shared connection and common object, then captures the start date and time. It copies the
' XML settings into globals and loads system-master and option values from the database.
' subInit_HeadPanel, subInit_FuncPanel and subInit_Form set up the header, the function-key panel
' and the form. subInit_Form builds the window title from header slot 0, so the header must be set
' up first. subCalender_Syori shows a date picker for the sales-period boxes and passes the chosen
' date on, or returns focus to the box if no date is chosen.
Imports cntFkeyPanel.cntFkeyPanel
Imports cntHaedPanel.cntHeadPanel
Imports DataDynamics.ActiveReports

Partial Class FrmLP2546
    Inherits System.Windows.Forms.Form

    ''********************************************************************************
    '''	<summary>起動時処理(スタート処理)</summary>
    '''	<returns>TRUE:OK/False:NG</returns>
    ''********************************************************************************
    Public Function fncStartMain() As Boolean

        '戻り値の初期化
        fncStartMain = True

        '帳票で使うDBのセット
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        ' Every master-data object below is given the same connection as gobjCommDB. These
        ' assignments must come before any fncシステム_get or fncその他名_get call later in this function,
        ' since those lookups run on the connection set here.
        gobjbumon.mcnnMate = gobjCommDB.mcnnMate
        gobjHinban.mcnnMate = gobjCommDB.mcnnMate
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate
        gobjSNAME.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjTaxmf.mcnnMate = gobjCommDB.mcnnMate

        ' The search and selection forms get the same connection. The totals-detail form takes it
        ' through a field named gcnnMate rather than mcnnMate.
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate           'メーカーマスター検索
        gFrm店舗選択.mcnnMate = gobjCommDB.mcnnMate         '店舗選択画面に接続情報を渡す
        gFrmメーカー選択.mcnnMate = gobjCommDB.mcnnMate       'メーカー検索選択強化版
        gFrm仕入先選択.mcnnMate = gobjCommDB.mcnnMate       '仕入先検索選択強化版
        gFrm季節選択.mcnnMate = gobjCommDB.mcnnMate        '季節検索選択強化版
        gFrm集計明細.gcnnMate = gobjCommDB.mcnnMate        '集計明細強化版

        gFrmMT2_Syohn_Get.mcnnMate = gobjCommDB.mcnnMate

        '帳票で使うDBのセット
        gobjTenpo.mobjcommDB = gobjCommDB
        ' Each master object also gets a reference to the common DB object itself, alongside the
        ' raw connection set above.
        gobjbumon.mobjcommDB = gobjCommDB
        gobjHinban.mobjcommDB = gobjCommDB
        gobjSyohn.mobjcommDB = gobjCommDB
        gobjSNAME.mobjcommDB = gobjCommDB
        gobjSystm.mobjcommDB = gobjCommDB
        gobjTanto.mobjcommDB = gobjCommDB
        gobjTaxmf.mobjcommDB = gobjCommDB

        ' The maker search form and the product search form take the common object through
        ' mobjCmn. The other selection forms use gobjcommDB.
        gFrmMs_Get.mobjCmn = gobjCommDB                     'メーカーマスター検索
        gFrm店舗選択.gobjcommDB = gobjCommDB                '店舗検索選択強化版に接続情報を渡す
        gFrmメーカー選択.gobjcommDB = gobjCommDB            'メーカー検索選択強化版に接続情報を渡す
        gFrm仕入先選択.gobjcommDB = gobjCommDB             '仕入先検索選択強化版に接続情報を渡す
        gFrm季節選択.gobjcommDB = gobjCommDB               '季節検索選択強化版に接続情報を渡す

        gFrmMT2_Syohn_Get.mobjCmn = gobjCommDB

        'システム日付取得
        gobjCommDB.pfcGetSysdate()

        '帳票などで使う日付と時刻 
        gintSTART_Date = gobjCommDB.mintSYSDATE
        ' Both start values come from the pfcGetSysdate call just above, so that call must stay
        ' first. gintSTART_Date is later the fallback when a sales-period box holds no valid date.
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        '初期定義ファイルより取得
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        ' All of these are copied as-is from the XML startup settings. gintIni会社 becomes the
        ' company key in every master lookup below, and gintIni週開始曜日 sets the calendar's first
        ' weekday.
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintInt複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH

        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni合計検証 = gobjCommDB.Xml初期設定.Xml合計検証
        gintIni複数実行 = gobjCommDB.Xml初期設定.Xml複数実行
        gintIni履歴実行 = gobjCommDB.Xml初期設定.Xml履歴実行
        gintIniMATE = gobjCommDB.Xml初期設定.XmlMATE
        gintIni発仕分配 = gobjCommDB.Xml初期設定.Xml発仕分配

        gintIni伝票変更Pass = gobjCommDB.Xml初期設定.Xml伝票変更Pass
        gintIni伝票削除Pass = gobjCommDB.Xml初期設定.Xml伝票削除Pass
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示


        '' システムマスター情報の取得(会社・端数処理・期首・締日)
        With gobjSystm
            ' All system rows are cleared first, so the lookup runs only on the company key set
            ' next in row 0.
            Call .subシステム_Clear_All()
            .mudtSYSTM(0).mintKAISYA = gintIni会社
            If .fncシステム_get() = True Then
                ' Rounding mode, fiscal-start and closing-day values are taken from row 0 only,
                ' and only after a successful get.
                gint端数処理 = .mudtSYSTM(0).mintHASU
                gint期首 = gobjSystm.mudtSYSTM(0).mintHAJIME
                gint締日 = gobjSystm.mudtSYSTM(0).mintSIME
            Else
                ' If the lookup fails, the user is told and False goes back to the caller. Every
                ' option flag below is then left unloaded.
                MsgBox("システムマスター情報の取得に失敗しました。強制終了します。")
                Return False
            End If
        End With

        'その他区分定義の取得
        With gobjSNAME
            ' Each option lookup reuses row 0 of gobjSNAME. It overwrites the company, main (999)
            ' and sub keys, then calls fncその他名_get. The keys must be set before each call, or the
            ' previous record's keys would be used.
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 23
        End With
        ' The default is True. It becomes False only when the record is found and VALUE1 is
        ' positive, so a missing record keeps True.
        gblnUse = True
        If gobjSNAME.fncその他名_get() = True Then
            If gobjSNAME.mudtSNAME(0).mdecVALUE1 > 0 Then
                gblnUse = False
            End If
        End If

        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 24
        End With
        ' Same pattern as above: a missing record or VALUE1 of 0 or less keeps the default True.
        gblnDiffMaker = True
        If gobjSNAME.fncその他名_get() = True Then
            If gobjSNAME.mudtSNAME(0).mdecVALUE1 > 0 Then
                gblnDiffMaker = False
            End If
        End If

        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 27
        End With
        ' This flag runs the other way: it defaults to False and becomes True only when the record
        ' exists with a positive VALUE1.
        gblnInAllTenpo = False
        If gobjSNAME.fncその他名_get() = True Then
            If gobjSNAME.mudtSNAME(0).mdecVALUE1 > 0 Then
                gblnInAllTenpo = True
            End If
        End If

        'その他区分定義の取得
        '「SNAME(nw)gintSyohnTenpoLock」
        '商品検索（店舗コードLOCK）

        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 40
        End With
        ' The lock value is 0 when no record is found. Otherwise VALUE1 is copied unchanged, not
        ' tested for sign.
        gintSyohnTenpoLock = 0
        If gobjSNAME.fncその他名_get() = True Then
            gintSyohnTenpoLock = gobjSNAME.mudtSNAME(0).mdecVALUE1
        End If
        ' The result is pushed into the product object so its searches use the same lock value.
        gobjSyohn.mintSyohnTenpoLock = gintSyohnTenpoLock

        '色名称取得区分
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 49
        End With
        gblnColorNameType = False
        ' VB's And evaluates both sides, so VALUE1 is compared even when the get returns False.
        ' The flag becomes True only when both sides hold.
        If gobjSNAME.fncその他名_get() And gobjSNAME.mudtSNAME(0).mdecVALUE1 > 0 Then
            gblnColorNameType = True
        End If
        'サイズ名称取得区分
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 50
        End With
        gblnSizeNameType = False
        If gobjSNAME.fncその他名_get() And gobjSNAME.mudtSNAME(0).mdecVALUE1 > 0 Then
            gblnSizeNameType = True
        End If
        '専門店区分
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 52
        End With
        gblnSenmonten = False
        If gobjSNAME.fncその他名_get() And gobjSNAME.mudtSNAME(0).mdecVALUE1 > 0 Then
            gblnSenmonten = True
        End If

        '値引端数処理区分
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 65
        End With
        gint値引端数処理 = 0
        If gobjSNAME.fncその他名_get() = True Then
            ' The decimal VALUE1 is stored into an integer global. The value stays 0 when no
            ' record exists.
            gint値引端数処理 = gobjSNAME.mudtSNAME(0).mdecVALUE1
        End If

        'その他区分定義の取得
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 68
        End With
        gintS_DateMode = 0 '締日を絡ませた週計算は日曜日を週の始まりとする
        If gobjSNAME.fncその他名_get() = True Then
            ' The mode is overwritten only when the record is found; otherwise it keeps the
            ' default 0 set above.
            gintS_DateMode = gobjSNAME.mudtSNAME(0).mdecVALUE1
        End If

        'その他名区分定義の取得
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 97
        End With
        gblnKisetuZkubnNot2 = False
        If gobjSNAME.fncその他名_get() And gobjSNAME.mudtSNAME(0).mdecVALUE1 > 0 Then
            gblnKisetuZkubnNot2 = True
        End If

        'その他名区分定義の取得
        gintRound原価 = 0
        ' Both rounding values default to 0. Sub 302 supplies them as a pair, with VALUE1 for cost
        ' and VALUE2 for selling price.
        gintRound売価 = 0
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 302
        End With
        If gobjSNAME.fncその他名_get() = True Then
            gintRound原価 = gobjSNAME.mudtSNAME(0).mdecVALUE1
            gintRound売価 = gobjSNAME.mudtSNAME(0).mdecVALUE2
        End If
    End Function

    ''********************************************************************************
    '''	<summary>ヘッダーの初期化</summary>
    ''********************************************************************************
    Private Sub subInit_HeadPanel()

        With CntHP
            ' mcntHP_Init runs first so the slots filled below start from the panel's reset state.
            ' Slot 10 is not assigned here.
            Call .mcntHP_Init()

            .mcntHP_NAME(0) = gHeaderTitle
            .mcntHP_NAME(1) = gstrIni名称
            .mcntHP_NAME(2) = gstrVER
            .mcntHP_NAME(3) = "店舗番号:"
            ' The "####0" format prints the number without leading zeros but always at least one
            ' digit, so 0 shows as "0" and 7 as "7".
            .mcntHP_NAME(4) = Format(gintIni店舗, "####0")
            .mcntHP_NAME(5) = "端末番号:"
            .mcntHP_NAME(6) = Format(gintIni端末, "####0")
            .mcntHP_NAME(7) = "担当者:"
            .mcntHP_NAME(8) = Format(glngIni担当者, "####0")
            .mcntHP_NAME(9) = gFnc担当名称取得(glngIni担当者)
            ' The printer name is checked after trimming, so a name of spaces only counts as
            ' empty. When empty, the label is cleared and header slot 11 keeps whatever
            ' mcntHP_Init left.
            If Len(mXml画面定義.Xmlプリンター.Trim) > 0 Then
                .mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
                lblPrinter.Text = mXml画面定義.Xmlプリンター
            Else
                lblPrinter.Text = ""
            End If
        End With
    End Sub

    ''********************************************************************************
    '''	<summary>下段ボタンの初期化</summary>
    '''	<param name="blnFkeyUse"></param>
    ''********************************************************************************
    Private Sub subInit_FuncPanel(ByRef blnFkeyUse() As Boolean)
        Dim x As Integer

        With CntFP
            'PF1
            Call .mcntFP_Init()
            ' Index 0 is switched on here, but the copy loop below starts at 1, so it is not
            ' passed to the caller.
            .mcntFPintF_FUNC(0) = True
            .mcntFPintF_FUNC(1) = True
            .mcntFPstrL_NAME(1) = "F1"
            .mcntFPstrB_NAME(1) = "終了"
            .mcntFPcolBColor(1) = System.Drawing.Color.LightCoral
            .mcntFPcolFColor(1) = System.Drawing.Color.Black

            'PF3
            .mcntFPintF_FUNC(3) = True
            .mcntFPstrL_NAME(3) = "F3"
            .mcntFPstrB_NAME(3) = "中止"
            .mcntFPcolBColor(3) = System.Drawing.Color.LightPink
            .mcntFPcolFColor(3) = System.Drawing.Color.Red

            'PF5
            .mcntFPintF_FUNC(5) = True
            .mcntFPstrL_NAME(5) = "F5"
            .mcntFPstrB_NAME(5) = "表示"
            .mcntFPcolBColor(5) = gcolB表示
            .mcntFPcolFColor(5) = gcolF表示

            'PF6
            .mcntFPintF_FUNC(6) = True
            .mcntFPstrL_NAME(6) = "F6"
            .mcntFPstrB_NAME(6) = "即印字"
            .mcntFPcolBColor(6) = gcolB即印字
            .mcntFPcolFColor(6) = gcolF即印字

            'PF7
            .mcntFPintF_FUNC(7) = True
            .mcntFPstrL_NAME(7) = "F7"
            .mcntFPstrB_NAME(7) = "ＰＤＦ"
            .mcntFPcolBColor(7) = gcolBＰＤＦ
            .mcntFPcolFColor(7) = gcolFＰＤＦ

            'PF8
            .mcntFPintF_FUNC(8) = False
            .mcntFPstrL_NAME(8) = "F8"
            .mcntFPstrB_NAME(8) = "ＣＳＶ"
            .mcntFPcolBColor(8) = gcolBＣＳＶ
            .mcntFPcolFColor(8) = gcolFＣＳＶ

            'PF11
            .mcntFPintF_FUNC(11) = False
            .mcntFPstrL_NAME(11) = "F11"
            .mcntFPstrB_NAME(11) = "検索"
            .mcntFPcolBColor(11) = System.Drawing.Color.LightGray
            .mcntFPcolFColor(11) = System.Drawing.Color.Black

            'PF12
            .mcntFPintF_FUNC(12) = False
            .mcntFPstrL_NAME(12) = "F12"
            .mcntFPstrB_NAME(12) = "実行"
            .mcntFPcolBColor(12) = System.Drawing.Color.White
            .mcntFPcolFColor(12) = System.Drawing.Color.Black

            'PF1 SHIFT
            .mcntFPintF_FUNC(13) = False
            .mcntFPstrL_NAME(13) = "F1 "
            .mcntFPstrB_NAME(13) = "担当者"
            .mcntFPcolBColor(13) = System.Drawing.Color.LightGray
            .mcntFPcolFColor(13) = System.Drawing.Color.Black

            'PF3 SHIFT
            .mcntFPintF_FUNC(15) = False
            .mcntFPstrL_NAME(15) = "F3 "
            .mcntFPstrB_NAME(15) = "印刷ｸﾘｱ"
            .mcntFPcolBColor(15) = System.Drawing.Color.LightPink
            .mcntFPcolFColor(15) = System.Drawing.Color.Red

            'PF5 SHIFT
            .mcntFPintF_FUNC(17) = True
            .mcntFPstrL_NAME(17) = "F5 "
            .mcntFPstrB_NAME(17) = "設定"
            .mcntFPcolBColor(17) = System.Drawing.Color.LightGray
            .mcntFPcolFColor(17) = System.Drawing.Color.Black

            ' The enabled flags for slots 1 to 24 are copied into the caller's array, so that
            ' array must reach index 24. Keys never set here carry whatever mcntFP_Init left.
            For x = 1 To 24
                blnFkeyUse(x) = .mcntFPintF_FUNC(x)
            Next
        End With
    End Sub

    ''********************************************************************************
    ''' <summary>
    ''' フォーム項目の初期設定
    ''' </summary>
    ''********************************************************************************
    Private Sub subInit_Form()

        With Me
            .MaximizeBox = False
            .MinimizeBox = False
            .ControlBox = False
            .StartPosition = FormStartPosition.CenterScreen
            .KeyPreview = True
            ' The title joins the program ID with header slot 0 with its spaces removed, so
            ' subInit_HeadPanel must run before this.
            .Text = gstrPGMID + Replace(.CntHP.mcntHP_NAME(0), " ", "")

            .lblPrnTitle.BorderStyle = BorderStyle.None
            .lblPrinter.BorderStyle = BorderStyle.None

        End With
        With Me
            ' Fixed integer codes are stored in the Tag of each input box and selection button.
            ' The two boxes of each From/To pair share one value.
            .txt売上期間F.Tag = 3
            .txt売上期間T.Tag = 3
            .txt品番F.Tag = 16
            .txt品番T.Tag = 16
            .btn選択_店舗.Tag = 1
            .btn選択_季節.Tag = 19
            .btn選択_メーカー.Tag = 8
            .btn選択_仕入先.Tag = 7
        End With
    End Sub

    ''********************************************************************************
    '''	<summary>カレンダー表示処理</summary>
    '''	<param name="mintTag"></param>
    ''********************************************************************************
    Private Sub subCalender_Syori(ByVal mintTag As Integer)

        Dim FrmMCalender As New mFrmMCalender

        With FrmMCalender
            ' Settings 1 to 7 map to Sunday through Saturday. Any other value leaves the
            ' calendar's default first day.
            Select Case gintIni週開始曜日
                Case 1
                    .mclMCalender1.FirstDayOfWeek = System.Windows.Forms.Day.Sunday
                Case 2
                    .mclMCalender1.FirstDayOfWeek = System.Windows.Forms.Day.Monday
                Case 3
                    .mclMCalender1.FirstDayOfWeek = System.Windows.Forms.Day.Tuesday
                Case 4
                    .mclMCalender1.FirstDayOfWeek = System.Windows.Forms.Day.Wednesday
                Case 5
                    .mclMCalender1.FirstDayOfWeek = System.Windows.Forms.Day.Thursday
                Case 6
                    .mclMCalender1.FirstDayOfWeek = System.Windows.Forms.Day.Friday
                Case 7
                    .mclMCalender1.FirstDayOfWeek = System.Windows.Forms.Day.Saturday
            End Select

            ' Tag 5 works on the sales-period From box and tag 6 on the To box. Any other tag
            ' leaves the selection and the dialog title unchanged.
            Select Case mintTag
                Case 5
                    ' Slashes are stripped, Val turns the text into a number, and "0000/00/00"
                    ' puts the slashes back into an 8-digit value before IsDate checks it. For
                    ' example, "abc" gives Val 0, which becomes "0000/00/00"; that is not a date,
                    ' so the start date is used instead.
                    If IsDate(Format(Val(Replace(txt売上期間F.Text, "/", "")), "0000/00/00")) Then
                        .mclMCalender1.SelectionEnd = Format(Format(Val(Replace(txt売上期間F.Text, "/", "")), "0000/00/00"), "")
                    Else
                        .mclMCalender1.SelectionEnd = Format(gintSTART_Date, "0000/00/00")
                    End If
                    .Text = "年月日の選択"
                Case 6
                    If IsDate(Format(Val(Replace(txt売上期間T.Text, "/", "")), "0000/00/00")) Then
                        .mclMCalender1.SelectionEnd = Format(Format(Val(Replace(txt売上期間T.Text, "/", "")), "0000/00/00"), "")
                    Else
                        .mclMCalender1.SelectionEnd = Format(gintSTART_Date, "0000/00/00")
                    End If
                    .Text = "年月日の選択"
            End Select

            ' ShowDialog blocks until the calendar closes. After that, mblnOutFlag shows whether a
            ' date was chosen.
            .ShowDialog()
            If .mblnOutFlag = True Then

                ' The chosen date and the same tag go to mclMCalender_Get, which decides which box
                ' receives it.
                Call mclMCalender_Get(.mdtmOutDate, mintTag)

            Else
                Select Case mintTag
                    Case 5
                        ' Focus moves forward from the box, then back one stop from wherever it
                        ' landed. When the box is in the tab order, this brings focus back onto
                        ' the box.
                        Me.SelectNextControl(txt売上期間F, True, True, True, True)
                        Me.SelectNextControl(Me.ActiveControl, False, True, True, True)
                    Case 6
                        Me.SelectNextControl(txt売上期間T, True, True, True, True)
                        Me.SelectNextControl(Me.ActiveControl, False, True, True, True)
                End Select
            End If

        End With

        ' The dialog was created in this method, so it is disposed here once its result has been
        ' read.
        FrmMCalender.Dispose()
        FrmMCalender = Nothing

        Me.Refresh()

    End Sub


End Class
