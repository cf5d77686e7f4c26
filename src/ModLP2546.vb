Option Strict Off
Option Explicit On

Imports System.Data.OracleClient

''' <summary>
''' Program-wide values of LP2546: the common objects, the settings copied from the common settings
''' file, the screen definition, the search conditions and the tables the report is built from.
''' </summary>
Module ModLP2546

    ''' <summary>
    ''' The program ID. mFrmRptPrint puts it in front of gHeaderTitle to make its window caption.
    ''' </summary>
    Public Const gstrPGMID As String = "LP2546"

    '共通オブジェクト
    Public gobjCommDB As New CmnLib.clsCommDB
    ''' <summary>
    ''' The Oracle connection that every query in this module runs on. Nothing here opens it, so it
    ''' must be open before gFnc店舗名称取得, gFnc担当名称取得, subGetColorNM or subGetsizeNM is called, or the
    ''' command fails when it executes.
    ''' </summary>
    Public mcnnMate As New OracleConnection
    Public gobjTenpo As New CmnLib.clsTenpo
    Public gobjbumon As New CmnLib.clsMaster
    Public gobjHinban As New CmnLib.clsMaster
    Public gobjSyohn As New CmnLib.clsSyohn
    Public gobjSNAME As New CmnLib.clsSNAME
    Public gobjSystm As New CmnLib.clsSystm
    Public gobjTanto As New CmnLib.clsMaster
    Public gobjTaxmf As New CmnLib.clsMaster
    ''' <summary>
    ''' These are two separate instances of the same CmnLib.FrmMs_Get form, so each keeps its own
    ''' field values between uses.
    ''' </summary>
    Public gFrmMs_Get As New CmnLib.FrmMs_Get
    Public gFrmMT2_Syohn_Get As New CmnLib.FrmMs_Get
    Public gFrm店舗選択 As New CmnLib.FrmSelect店舗
    Public gFrmメーカー選択 As New CmnLib.FrmSelectメーカー
    Public gFrm仕入先選択 As New CmnLib.FrmSelect仕入先
    Public gFrm季節選択 As New CmnLib.FrmSelect季節
    Public gFrm集計明細 As New Frm集計明細.mFrm集計明細
    ''' <summary>
    ''' The settings screen shows this dialog when it opens and compares its mintPassWord with
    ''' gintIniSuperPassWord. Any other value closes that screen.
    ''' </summary>
    Public gobjPassWord As New CmnLib.FrmPassWord
    Public gobj日付管理 As New CmnLib.cls日付管理
    Public gobj共通TAX As New Object
    Public gobj共通JAN As New Object
    Public gobj共通4Out5in As New Object
    ''' <summary>The function panel that shows the report's progress while it runs.</summary>
    Public gcntFP As cntFkeyPanel.cntFkeyPanel

    '集計テーブル
    Public gdtbMain As New DataTable
    Public gdtbHinban As New DataTable
    Public gdtbTenpo As New DataTable
    Public gdtbSyohn As New DataTable

    '画面・帳票
    Public gHeaderTitle As String = ""
    Public gstrVER As String = ""
    Public gstrAPL_PATH As String = ""
    ''' <summary>
    ''' mFrmRptPrint hands this name to Document.Print when gintPrintType is 2, so it must name the
    ''' printer the report is sent to.
    ''' </summary>
    Public gXmlプリンター As String = ""
    Public gstrPrinterNm As String = ""
    Public gblnFlgGuidMsg残す As Boolean
    ''' <summary>1: preview, 2: print at once, 3: PDF.</summary>
    Public gintPrintType As Integer
    Public gstrDate_S As String = ""
    Public gstrDate_E As String = ""
    Public gint1Week As Integer
    Public gint2Week As Integer
    Public gint3Week As Integer
    Public gint4Week As Integer
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer

    'ファンクションキーの色
    Public gcolB表示 As Color = Color.LightSkyBlue
    ''' <summary>
    ''' Back (B) and fore (F) colour pairs for the display, immediate print, PDF and CSV function
    ''' keys. They take the same form as the panel's mcntFPcolBColor and mcntFPcolFColor arrays.
    ''' </summary>
    Public gcolF表示 As Color = Color.Black
    Public gcolB即印字 As Color = Color.LightGreen
    Public gcolF即印字 As Color = Color.Black
    Public gcolBＰＤＦ As Color = Color.Khaki
    Public gcolFＰＤＦ As Color = Color.Black
    Public gcolBＣＳＶ As Color = Color.Khaki
    Public gcolFＣＳＶ As Color = Color.Black

    '抽出条件
    Public gstrWhereTenpo As String = ""
    Public gstrWhereHinban As String = ""
    Public gstrWhereKisetu As String = ""
    Public gstrWhereMaker As String = ""
    Public gstrWhereSiire As String = ""
    Public gstrWhereDate As String = ""

    '共通設定ファイル
    Public gintIni会社 As Integer
    ''' <summary>
    ''' This is an Integer, the same type that gFnc店舗名称取得 takes, so it can be passed there directly.
    ''' </summary>
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String = ""
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String = ""
    ''' <summary>
    ''' This is a Long, the same type that gFnc担当名称取得 takes.
    ''' </summary>
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String = ""
    Public gstrIniCSV_READ_PATH As String = ""
    Public gstrIniCSV_READ_PATHLast As String = ""
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String = ""
    Public gstrIniCSV_WRITE_PATHLast As String = ""
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String = ""
    Public gstrIniPDF_PATH As String = ""
    Public gstrIniLOG_PATH As String = ""
    Public gstrIniLOG As String = ""
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    ''' <summary>
    ''' The settings screen compares this with gobjPassWord.mintPassWord, and only an exact integer
    ''' match keeps that screen open.
    ''' </summary>
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gintIni週開始曜日 As Integer
    Public gstrIniプリンター As String = ""
    Public gintIni合計検証 As Integer
    Public gintIni複数実行 As Integer
    Public gintIni履歴実行 As Integer
    Public gintIniMATE As Integer
    Public gintIni発仕分配 As Integer
    Public gintIni伝票変更Pass As Integer
    Public gintIni伝票削除Pass As Integer
    Public gintIni下代表示 As Integer

    'システム・その他名マスター
    Public gint端数処理 As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer
    Public gblnUse As Boolean
    Public gblnDiffMaker As Boolean
    Public gblnInAllTenpo As Boolean
    Public gintSyohnTenpoLock As Integer
    Public gblnColorNameType As Boolean
    Public gblnSizeNameType As Boolean
    Public gblnSenmonten As Boolean
    Public gint値引端数処理 As Integer
    Public gintS_DateMode As Integer
    Public gblnKisetuZkubnNot2 As Boolean
    Public gintRound原価 As Integer
    Public gintRound売価 As Integer

    ''' <summary>The picks of the four pickers and the 品番 range.</summary>
    Public Structure gudt検索条件Def
        Dim strTENPO_CD As String
        Dim strTENPO_NM As String
        Dim strMaker_CD As String
        Dim strMaker_NM As String
        Dim strKisetu_CD As String
        Dim strKisetu_NM As String
        Dim strSiire_CD As String
        Dim strSiire_NM As String
        Dim str品番F As String
        Dim str品番T As String
        Dim intTenpo_Sel As Integer
        Dim intMaker_Sel As Integer
        Dim intKisetu_Sel As Integer
        Dim intSiire_Sel As Integer
        Dim intTenpo_Max As Integer
        Dim intMaker_Max As Integer
        Dim intKisetu_Max As Integer
        Dim intSiire_Max As Integer
    End Structure
    ''' <summary>
    ''' This is a single shared instance. Its String fields start as Nothing, because structure
    ''' members get no "" initialiser, unlike the module's own String fields.
    ''' </summary>
    Public gudt検索条件 As gudt検索条件Def

    ''' <summary>One field row of the screen definition XML.</summary>
    Public Structure 項目DataDef
        Dim mstrName As String
        Dim mintFlag As Integer
        Dim mintKey As Integer
        Dim mintPosX As Integer
        Dim mintPosY As Integer
        Dim mintIndex As Integer
        Dim mintTabStop As Integer
        Dim mintHome As Integer
        Dim mintOrder As Integer
        Dim mintNoteFlag As Integer
        Dim mstrNoteContents As String
        Dim mintToTxtFlag As Integer
        Dim mstrInitFrom As String
        Dim mstrInitTo As String
        Dim mlngInitFrom As Long
        Dim mlngInitTo As Long
        Dim mintNnsMaxByte As Integer
        Dim mintCopyFlag As Integer
        Dim mstrMemo1 As String
        Dim mstrMemo2 As String
    End Structure
    ''' <summary>
    ''' A bound of 28 gives 29 rows, indexes 0 through 28. Each row starts with Nothing strings and
    ''' zero numbers until the screen definition fills it.
    ''' </summary>
    Public gudt項目Data(28) As 項目DataDef

    ''' <summary>One check box or radio button row of the screen definition XML.</summary>
    Public Structure ボックス項目DataDef
        Dim mintFlag As Integer
        Dim mstrGbxNm As String
        Dim mintLocationX As Integer
        Dim mintLocationY As Integer
        Dim mintSizeWidth As Integer
        Dim mintSizeHeight As Integer
        Dim mblnchkNm1Flag As Boolean
        Dim mintchkNm1_X As Integer
        Dim mintchkNm1_Y As Integer
        Dim mstrchkNm1 As String
        Dim mblnchkNm2Flag As Boolean
        Dim mintchkNm2_X As Integer
        Dim mintchkNm2_Y As Integer
        Dim mstrchkNm2 As String
        Dim mblnchkNm3Flag As Boolean
        Dim mintchkNm3_X As Integer
        Dim mintchkNm3_Y As Integer
        Dim mstrchkNm3 As String
        Dim mblnchkNm4Flag As Boolean
        Dim mintchkNm4_X As Integer
        Dim mintchkNm4_Y As Integer
        Dim mstrchkNm4 As String
        Dim mblnchkNm5Flag As Boolean
        Dim mintchkNm5_X As Integer
        Dim mintchkNm5_Y As Integer
        Dim mstrchkNm5 As String
        Dim mblnchkNm6Flag As Boolean
        Dim mintchkNm6_X As Integer
        Dim mintchkNm6_Y As Integer
        Dim mstrchkNm6 As String
        Dim mblnchkNm7Flag As Boolean
        Dim mintchkNm7_X As Integer
        Dim mintchkNm7_Y As Integer
        Dim mstrchkNm7 As String
        Dim mblnchkNm8Flag As Boolean
        Dim mintchkNm8_X As Integer
        Dim mintchkNm8_Y As Integer
        Dim mstrchkNm8 As String
    End Structure
    ''' <summary>
    ''' Three check box rows, indexes 0 to 2.
    ''' </summary>
    Public gudtチェックボックス項目Data(2) As ボックス項目DataDef
    ''' <summary>
    ''' Four radio button rows, indexes 0 to 3.
    ''' </summary>
    Public gudtラジオボックス項目Data(3) As ボックス項目DataDef

    ''' <summary>One report header row of the screen definition XML.</summary>
    Public Structure 帳票ヘッダー項目DataDef
        Dim mstrHeaderNm1 As String
        Dim mstrHeaderNm2 As String
        Dim mstrHeaderNm3 As String
        Dim mstrHeaderNm4 As String
        Dim mstrHeaderNm5 As String
        Dim mstrHeaderNm6 As String
        Dim mstrHeaderNm7 As String
        Dim mstrHeaderNm8 As String
        Dim mstrHeaderNm9 As String
        Dim mstrHeaderNm10 As String
        Dim mstrHeaderNm11 As String
        Dim mstrHeaderNm12 As String
        Dim mstrHeaderNm13 As String
        Dim mstrHeaderNm14 As String
        Dim mstrHeaderNm15 As String
        Dim mstrHeaderNm16 As String
        Dim mstrHeaderNm17 As String
        Dim mstrHeaderNm18 As String
        Dim mstrHeaderNm19 As String
        Dim mstrHeaderNm20 As String
        Dim mstrHeaderNm21 As String
        Dim mstrHeaderNm22 As String
        Dim mstrHeaderNm23 As String
        Dim mstrHeaderNm24 As String
        Dim mstrHeaderNm25 As String
        Dim mstrHeaderNm26 As String
        Dim mstrHeaderNm27 As String
        Dim mstrHeaderNm28 As String
        Dim mstrHeaderNm29 As String
        Dim mstrHeaderNm30 As String
    End Structure
    ''' <summary>
    ''' Five header rows, indexes 0 to 4, each with up to 30 names.
    ''' </summary>
    Public gudt帳票ヘッダー項目Data(4) As 帳票ヘッダー項目DataDef

    ''' <summary>The command line, split on commas.</summary>
    Public Structure CommandDataDef
        Dim mstrConnand As String
    End Structure
    ''' <summary>
    ''' Six parts, indexes 0 to 5. Each part is held in mstrConnand.
    ''' </summary>
    Public gudtCommandData(5) As CommandDataDef

    ''' <summary>The SNAME names of colours (main 8) and sizes (main 6), by number.</summary>
    Private mdicColorNM As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Keyed by SNAME's SUB number. subGetsizeNM refills it completely on each call.
    ''' </summary>
    Private mdicSizeNM As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' The shared lookup behind the two name functions. It binds the company and one code, runs a
    ''' one-value query on mcnnMate, and turns a missing or null result into "".
    ''' </summary>
    Private Function FncScalar(ByVal strSQL As String, ByVal intKey As Long) As String
        Using cmd As New OracleCommand(strSQL, mcnnMate)
            ' Parameters are bound by name, so the SQL must keep the placeholders :K and :C. K is
            ' always the company from the settings file.
            cmd.Parameters.Add(New OracleParameter("K", gintIni会社))
            cmd.Parameters.Add(New OracleParameter("C", intKey))
            ' If several rows match, ExecuteScalar returns only the first column of the first row.
            Dim objValue As Object = cmd.ExecuteScalar()
            ' ExecuteScalar gives Nothing when no row matches and DBNull when the column is null.
            ' Both become "", so callers test for "" instead of checking for null.
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return ""
            Return CStr(objValue)
        End Using
    End Function

    ''' <summary>The store's name from TENPO, blank when there is none.</summary>
    Public Function gFnc店舗名称取得(ByVal intTenpo As Integer) As String
        ' For example, with company 1 and store 5 this runs with :K = 1 and :C = 5. It returns NM,
        ' or "" when store 5 is not in TENPO for company 1.
        Return FncScalar("SELECT NM FROM TENPO WHERE KAISYA = :K AND CD = :C", intTenpo)
    End Function

    ''' <summary>The staff member's name from TANTO, blank when there is none.</summary>
    Public Function gFnc担当名称取得(ByVal lngTanto As Long) As String
        ' The code is passed through as a Long. The shared helper takes a Long, so Integer store
        ' codes also widen into it without loss.
        Return FncScalar("SELECT NM FROM TANTO WHERE KAISYA = :K AND CD = :C", lngTanto)
    End Function

    ''' <summary>
    ''' Reads every SUB and NM pair of one SNAME MAIN group for the company into dicNM. The caller
    ''' owns dicNM, and the two shown callers pass this module's private dictionaries.
    ''' </summary>
    Private Sub subGetSNAME(ByVal intMain As Integer, ByVal dicNM As Dictionary(Of Integer, String))
        ' Cleared first so that a repeat call replaces the names instead of mixing old and new. If
        ' the query then fails, the dictionary is left empty or only partly filled.
        dicNM.Clear()
        Using cmd As New OracleCommand("SELECT SUB, NM FROM SNAME WHERE KAISYA = :K AND MAIN = :M", mcnnMate)
            cmd.Parameters.Add(New OracleParameter("K", gintIni会社))
            cmd.Parameters.Add(New OracleParameter("M", intMain))
            Using drd As OracleDataReader = cmd.ExecuteReader()
                While drd.Read()
                    ' Assigning through the indexer lets a repeated SUB overwrite the earlier name
                    ' instead of throwing, as Add would. CInt converts SUB, so a non-integral
                    ' value is rounded to a whole key.
                    dicNM(CInt(drd("SUB"))) = CStr(drd("NM"))
                End While
            End Using
        End Using
    End Sub

    ''' <summary>Reads the colour names (SNAME main 8).</summary>
    Public Sub subGetColorNM()
        subGetSNAME(8, mdicColorNM)
    End Sub

    ''' <summary>Reads the size names (SNAME main 6).</summary>
    Public Sub subGetsizeNM()
        subGetSNAME(6, mdicSizeNM)
    End Sub

End Module
