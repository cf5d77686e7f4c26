' Sets up and runs a search-condition form. On load it starts the common layer, opens or reuses
' the database connection, reads the screen definition XML and fills lookup tables. When first
' shown it sets the function keys, resets the conditions and puts focus on the start date. Picker
' buttons fill gudt検索条件 and show how many items were chosen, and Home opens a calendar or lookup.
' Function keys are routed through the CntFP panel from mblnFkeyUse. The shared flag
' mblnChk_Cancel is raised while code changes controls. On close the form saves operator settings,
' closes the connection only if it opened it, and releases shared objects.
Option Strict Off
Option Explicit On

Imports System.IO.File
Imports System.Xml.Serialization
Imports System.Text

Partial Public Class FrmLP2546
	Inherits System.Windows.Forms.Form

    Public WithEvents btn選択_店舗 As System.Windows.Forms.Button
    Public WithEvents btn選択_季節 As System.Windows.Forms.Button
    Public WithEvents btn選択_メーカー As System.Windows.Forms.Button
    Public WithEvents lbl店舗 As System.Windows.Forms.Label
    Public WithEvents btn選択_仕入先 As System.Windows.Forms.Button

    ''' <summary>
    ''' Path of the screen definition XML, relative to the application folder.
    ''' </summary>
    Private mstr画面定義_File As String = "\INI\LP2546_商品消化率.xml"
    Private Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
    Private mXml画面定義 As New XmlData
    ''' <summary>
    ''' Serializer for XmlData, used when the screen definition is read into mXml画面定義.
    ''' </summary>
    Private serializer As New XmlSerializer(GetType(XmlData))

    ''' <summary>
    ''' Indexes 1 to 24 match F1 to F24; index 0 is not used by the key loop.
    ''' </summary>
    Private mblnFkeyUse(24) As Boolean
    Private mctrlKey(99) As Control

	Private mblnDoubleAction As Boolean = False
	Private mblnModeASP As Boolean = False

    Dim mintHomeFlag As Integer = 0     '0:初期 1:検索で使用
    Dim mcmdMate As New Data.OracleClient.OracleCommand

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FrmLP2546_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' The operator code is saved zero-padded to five digits, so 42 is stored as "00042".
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        gobjCommDB.psb共通終了()
        '終了処理
        If mblnDBOpen = True Then
            gobjCommDB.mcnnMate.Close()
        End If

        ' Shared objects are cleared only after psb共通終了 and the connection close, because both
        ' still use gobjCommDB.
        gobjCommDB = Nothing
        gobjTenpo = Nothing
        gobjbumon = Nothing
        gobjHinban = Nothing
        gobjSyohn = Nothing
        gobjSNAME = Nothing
        gobjSystm = Nothing
        gobjTanto = Nothing
        gobjTaxmf = Nothing
        gFrmMs_Get = Nothing
        gFrm店舗選択 = Nothing
        gFrmメーカー選択 = Nothing
        gFrm仕入先選択 = Nothing
        gFrm季節選択 = Nothing
        gFrm集計明細 = Nothing
        gFrmMT2_Syohn_Get = Nothing
        gobjPassWord = Nothing
        gobj日付管理 = Nothing
        gobj共通TAX = Nothing
        gobj共通JAN = Nothing
        gobj共通4Out5in = Nothing

    End Sub

#Region "フォームロード"
    Private Sub FrmLP2546_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Ver.
        gstrVER = "Ver " & Me.ProductVersion
        'DirectoryのPath
        gstrAPL_PATH = Application.StartupPath
        gobjCommDB.mstrPATH = gstrAPL_PATH

        ' The End statement stops the whole process at once, so no later setup runs when startup,
        ' connection or fncStartMain fails.
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        If mcnnMate.State = ConnectionState.Closed Then
            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            Else
                ' The form takes the connection opened by gobjCommDB, and FormClosed will close
                ' it.
                mcnnMate = gobjCommDB.mcnnMate
                mblnDBOpen = True    '終了時 接続されていれば、CLOSEする為
            End If

        Else
            ' An already open connection is handed to gobjCommDB, and mblnDBOpen is cleared so
            ' FormClosed does not close it.
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False
        End If

        If fncStartMain() = False Then
            End
        End If

        'PROCEDUREの名前を取得
        mstrCommand = Command()

        ' The screen definition must be read before the printer name is taken from mXml画面定義.
        subXml_画面定義_Read()
        gXmlプリンター = mXml画面定義.Xmlプリンター.Trim

        'ヘッダー見出し
        gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd

        'ヘッダー
        subInit_HeadPanel()

        'FUNCパネル
        subInit_FuncPanel(mblnFkeyUse)

        ' The data tables and the colour and size names are loaded after the panels and form
        ' exist. Function-key flags are set later, in Shown.
        subInit_Form()

        subMainDataTable_Set()

        subHinbanDataTable_Set()

        subTenpoDataTable_Set()

        subSyohnDataTable_Set()

        subGetColorNM()

        subGetsizeNM()

    End Sub

    Private Sub FrmLP2546_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        'MessageOld表示
        Call CntHP.mcntHP_Disp()
        subFkey_Function()
        ' sub画面初期化 changes the key flags and redraws the panel itself, so its keys replace the
        ' ones drawn just before.
        sub画面初期化()

        mblnChk_Cancel = False
        Me.Refresh()


        subSetFocus_KeyControl()

    End Sub

#End Region

    Private Sub subFkey_Function()

        Dim intI As Integer

        ' Copies each flag into the panel, then redraws it in display mode 1, the mode KeyUp
        ' restores after Shift.
        For intI = 1 To 24
            CntFP.mcntFPintF_FUNC(intI) = mblnFkeyUse(intI)
        Next
        Call CntFP.cntsubFP_Disp(1)


    End Sub

#Region "初期画面表示処理"

    Private Sub sub画面初期化()

        ' Raised while controls are reset by code and lowered at the end.
        mblnChk_Cancel = True

        '画面部品の初期化
        subInit_Control()

        'FUNCKEY設定
        mblnFkeyUse(1) = True                       'HELP
        mblnFkeyUse(3) = True                       'HOME
        mblnFkeyUse(5) = True                       'EMTER
        mblnFkeyUse(6) = True                       '印刷
        mblnFkeyUse(7) = True
        mblnFkeyUse(8) = False
        mblnFkeyUse(12) = False
        mblnFkeyUse(13) = False
        ' Print setup (F17) is offered only when mblnModeASP is False.
        mblnFkeyUse(17) = Not mblnModeASP           '印刷設定

        ' Must follow the flag changes above, or the panel would still show the old keys.
        subFkey_Function()

        '店舗テーブル取得
        subGdtbTenpo_Get()

        mblnChk_Cancel = False

    End Sub


    Private Sub subInit_Control()

        '検索条件初期化
        gudt検索条件 = New gudt検索条件Def

        With Me  'FrmLP2546

            mblnChk_Cancel = True

            '売上期間初期化
            .txt売上期間F.Text = Format("0", "0000/00/00")
            .txt売上期間T.Text = Format(Now, "yyyy/MM/dd")

            '店舗初期化
            gudt検索条件.strTENPO_CD = ""
            gudt検索条件.strTENPO_NM = ""
            .lbl選択件数_店舗.Text = "0" + "件"

            'メーカー初期化
            gudt検索条件.strMaker_CD = ""
            gudt検索条件.strMaker_NM = ""
            .lbl選択件数_季節.Text = "0" + "件"

            '季節初期化
            gudt検索条件.strKisetu_CD = ""
            gudt検索条件.strKisetu_NM = ""
            .lbl選択件数_メーカー.Text = "0" + "件"

            '仕入先初期化
            gudt検索条件.strSiire_CD = ""
            gudt検索条件.strSiire_NM = ""
            .lbl選択件数_仕入先.Text = "0" + "件"

            '品番初期化
            gudt検索条件.str品番F = " "
            ' Default item range runs from a space to fifteen "z" characters, the widest range the
            ' text boxes start with.
            gudt検索条件.str品番T = "zzzzzzzzzzzzzzz"
            .txt品番F.Text = " "
            .txt品番T.Text = "zzzzzzzzzzzzzzz"

            mblnChk_Cancel = False

        End With

    End Sub

    Private Sub subSetFocus_KeyControl()

        mblnChk_Cancel = True

        ' The flag is held True while focus is moved, then cleared.
        txt売上期間F.Focus()
        mblnChk_Cancel = False

    End Sub
#End Region

#Region "キー制御"

    Private Sub FrmLP2546_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode
            Case Keys.ShiftKey
                Call CntFP.cntsubFP_Disp(2)

            Case Keys.F1 To Keys.F24
                ' Keys.F1 is 112, so subtracting 111 gives the key number: F1 gives 1 and F24
                ' gives 24.
                Call CntFP.cntFkey_Down_Chk(e.KeyCode - 111)

            Case Keys.Up
                ' Up moves focus to the previous control, except on the store button. mblnFlgUpKey
                ' is set only during that move and is always cleared afterwards.
                If Not Me.ActiveControl Is btn選択_店舗 Then
                    mblnFlgUpKey = True
                    SelectNextControl(Me.ActiveControl, False, True, True, True)

                End If
                mblnFlgUpKey = False

            Case Keys.Down

            Case Keys.PageUp

            Case Keys.PageDown


        End Select

    End Sub

    Private Sub FrmLP2546_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        If e.KeyCode = Keys.ShiftKey Then
            Call CntFP.cntsubFP_Disp(1)
        End If

    End Sub

#End Region

#Region "コントロールイベント"

#Region "FPパネルイベント"

    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse

        ' A False notice turns the exit check back on. Mouse presses of keys 1, 3 or 13 turn it
        ' off and raise mblnChk_Cancel instead.
        If e = False Then
            mblnChk_Cancel = False
            NnsTextBox.NnsTextBox.NnsExitCheckSh = True
        ElseIf (1 = intI) Or (3 = intI) Or (13 = intI) Then
            NnsTextBox.NnsTextBox.NnsExitCheckSh = False
            mblnChk_Cancel = True
        End If

    End Sub

#End Region

#Region "コントロールフォーカス制御"
    Private Sub HeddaControl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt売上期間F.GotFocus, txt売上期間T.GotFocus, txt品番F.GotFocus, txt品番T.GotFocus, btn選択_仕入先.GotFocus, btn選択_季節.GotFocus, btn選択_店舗.GotFocus, btn選択_メーカー.GotFocus

        ' When gblnFlgGuidMsg残す is set, the current message stays for this one focus change and
        ' the flag is cleared. Otherwise the guide text is looked up in gudt項目Data by the
        ' control's Tag.
        If gblnFlgGuidMsg残す = True Then
            gblnFlgGuidMsg残す = False
        Else
            CntFP.mcntFPstrMsg = gudt項目Data(CInt(CType(sender, Windows.Forms.Control).Tag)).mstrMemo1
            CntFP.cntsubFP_Disp(5)
        End If

    End Sub

    ''' <summary>
    ''' Builds its guide from the third radio-group name with colons removed, followed by
    ''' "を選択してください。".
    ''' </summary>
    Private Sub HeddaControl_GotFocus_3(ByVal sender As Object, ByVal e As System.EventArgs)

        If gblnFlgGuidMsg残す = True Then
            gblnFlgGuidMsg残す = False
        Else
            CntFP.mcntFPstrMsg = Strings.Replace(gudtラジオボックス項目Data(2).mstrGbxNm.Trim, ":", "") & "を選択してください。"
            CntFP.cntsubFP_Disp(5)
        End If

    End Sub


#End Region

#Region "キーダウンイベント"

    Private Sub txt品番F_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt品番F.KeyDown

        'End,Homekey 
        If e.KeyCode = Keys.Home Then
            ' Item-code fields pass 30 and 31 to subHome_Key_Down. The date fields pass 5 and 6 to
            ' the calendar routine.
            Call subHome_Key_Down(30)
        End If

    End Sub

    Private Sub txt品番T_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt品番T.KeyDown

        'End,Homekey 
        If e.KeyCode = Keys.Home Then
            Call subHome_Key_Down(31)
        End If

    End Sub

    '---------------------------------------------------------------------
    'カレンダー表示
    '---------------------------------------------------------------------
    Private Sub txt売上期間F_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt売上期間F.KeyDown

        If e.KeyCode = Keys.Home Then
            Call subCalender_Syori(5)
        End If

    End Sub

    Private Sub txt売上期間T_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt売上期間T.KeyDown

        If e.KeyCode = Keys.Home Then
            Call subCalender_Syori(6)
        End If

    End Sub

#End Region


    '選択ボタン在庫は結果戻る
    Private Sub btn選択_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn選択_店舗.Click, btn選択_仕入先.Click, btn選択_季節.Click, btn選択_メーカー.Click

        ' The button Tag picks the picker: 1 store, 8 maker, 7 supplier, 19 season. After each
        ' picker closes, its count label shows the selected total from gudt検索条件 and focus moves
        ' forward. A button with any other Tag does nothing.
        Select Case CInt(CType(sender, Windows.Forms.Control).Tag)
            Case 1  '店舗
                Call Sub店舗自由選択()
                lbl選択件数_店舗.Text = gudt検索条件.intTenpo_Sel.ToString + "件"
                SelectNextControl(Me.ActiveControl, True, True, True, True)
            Case 8  'メーカー
                Call Subメーカー自由選択()
                lbl選択件数_メーカー.Text = gudt検索条件.intMaker_Sel.ToString + "件"
                SelectNextControl(Me.ActiveControl, True, True, True, True)
            Case 7  '仕入先
                Call Sub仕入先自由選択()
                lbl選択件数_仕入先.Text = gudt検索条件.intSiire_Sel.ToString + "件"
                SelectNextControl(Me.ActiveControl, True, True, True, True)
            Case 19 '季節
                Call Sub季節自由選択()
                lbl選択件数_季節.Text = gudt検索条件.intKisetu_Sel.ToString + "件"
                SelectNextControl(Me.ActiveControl, True, True, True, True)
        End Select


    End Sub


#End Region


End Class
