' Loads this form's screen definition, fills its store list and checks the sales-period range.
' subXml_画面定義_Read reads the definition XML from the application folder in Shift_JIS. When that
' file is absent, subXML_NoFile builds default definition lines and writes them out. In both cases
' subXml_to_項目Data then splits each comma-separated line and passes it to a converter that fills
' the shared global arrays for items, checkboxes, radio groups, report headers and commands.
' subGdtbTenpo_Get refills gdtbTenpo with numbered store rows, and the Validated handler shows or
' clears a guide message through CntFP.
Option Explicit On

Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text


Partial Public Class FrmLP2546
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after the sales-period to-date passes validation. Both branches redisplay slot 5 of
    ''' CntFP, so a message left by an earlier failed check is replaced or cleared each time this
    ''' field is left.
    ''' </summary>
    Private Sub txt売上期間T_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt売上期間T.Validated

        ' Dates are compared as whole numbers once the slashes are removed, so yyyy/MM/dd becomes
        ' an eight-digit yyyyMMdd value. Numeric order matches calendar order only when both
        ' fields use that same zero-padded layout. Val reads text that is not a number, such as a
        ' lone slash, as 0.
        If Val(Replace(txt売上期間F.Text, "/", "")) > Val(Replace(txt売上期間T.Text, "/", "")) Then

            With gobjCommDB

                ' Msg_1 is copied only when FncGET_MSG reports success; otherwise the panel still
                ' redisplays whatever message it already held.
                If .FncGET_MSG(16, 16) = True Then
                    Me.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If

                Me.CntFP.cntsubFP_Disp(5)
                ' The flag is set only on this error path; the else branch does not reset it.
                gblnFlgGuidMsg残す = True
                ' Validated has already fired, so leaving the field is not cancelled; focus is
                ' only moved back to the to-date.
                txt売上期間T.Focus()

            End With

        Else
            Me.CntFP.mcntFPstrMsg = ""
            Me.CntFP.cntsubFP_Disp(5)
        End If

    End Sub
    ''' <summary>
    ''' The table is cleared first, so rows from an earlier call do not remain alongside the new
    ''' ones.
    ''' </summary>
    Private Sub subGdtbTenpo_Get()

        Dim intI As Integer             'ループカウンター

        Dim dr As DataRow

        gdtbTenpo.Clear()

        ' 店舗情報の取得
        With gobjTenpo

            ' The company code must be set on gobjTenpo before the fetch. The fetch asks for store
            ' codes 0 to 99999, the same range the store field's default definition allows.
            .mintKAISYA = gintIni会社
            .Fnc店舗をDataTableへ(gdtbTenpo, 0, 99999)

            ' NO is numbered from 1 in row order, so three rows get 1, 2 and 3. An empty result
            ' skips the loop.
            For intI = 0 To gdtbTenpo.Rows.Count - 1

                dr = gdtbTenpo.Rows(intI)
                dr("NO") = intI + 1

            Next

            ' Only a table of 14 or more rows has its 13th row (index 12, NO 13) renamed to その他,
            ' and rows after it keep their own names. With exactly 13 rows nothing is renamed.
            ' With 20 rows, the row with NO 13 becomes その他 and rows 14 to 20 are unchanged.
            If gdtbTenpo.Rows.Count > 13 Then
                dr = gdtbTenpo.Rows(12)
                dr("TENPONM") = "その他"
            End If

        End With

    End Sub

    ''' <summary>
    ''' The path is gstrAPL_PATH and the file name joined with no separator added. This must run
    ''' before subXML_NoFile, which writes to the same path.
    ''' </summary>
    Private Sub subXml_画面定義_Read()

        'Xml
        mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File

        Dim fileXml As IO.StreamReader

        If System.IO.File.Exists(mstrXml画面定義_File) = True Then

            fileXml = New System.IO.StreamReader(mstrXml画面定義_File, Shift_JIS)

            ' The Try also covers subXml_to_項目Data. A definition line with too few fields
            ' therefore gets the same message-90 handling as an unreadable XML file.
            Try
                mXml画面定義 = CType(serializer.Deserialize(fileXml), XmlData)
                fileXml.Close()

                subXml_to_項目Data()

            Catch ex As Exception

                'Xmlファイル読込中にエラー
                With gobjCommDB

                    If .FncGET_MSG(90, 90) = True Then
                        MsgBox(.mstrMsg_1)
                    End If

                End With

                ' The reader may already be closed if the error came from the conversion step;
                ' closing a StreamReader again is allowed. The form is then closed, so loading
                ' stops here.
                fileXml.Close()
                Me.Close()

            End Try

        Else

            'Xmlファイルがない時
            subXML_NoFile()
            ' The defaults are converted straight from the in-memory object, not read back from
            ' the file just written. This branch has no Try, so an exception from writing or
            ' converting goes to the caller.
            subXml_to_項目Data()

        End If

    End Sub

    ''' <summary>
    ''' Sets every definition property to a fixed default line, then serializes the whole object to
    ''' mstrXml画面定義_File in Shift_JIS.
    ''' </summary>
    Private Sub subXML_NoFile()

        ' This line is a column heading for the item lines below, which share its comma-separated
        ' layout. Each starts with a marker and the label. The Key column matches the slot that
        ' subXml_to_項目Data assigns: 店舗 has key 001 and goes to slot 1, and 店舗１ has 027 and goes to
        ' slot 27. Padding spaces are kept as part of each value.
        mXml画面定義.Xml名称 = "Dummy,Name           ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"
        mXml画面定義.Xmlタイトル = "Dummy,           ,0000,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,商品消化率                                       ,                  ,"
        mXml画面定義.Xml店舗 = "Dummy,店舗:          ,0010,001,0220,0124,0001,0001,0003,00001,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                   ,                  ,"
        mXml画面定義.Xml年月 = "Dummy,基準年月*:     ,0000,002,0220,0174,0000,0000,0900,00000,0002,年月                  ,000000000,0000000000000,0000000999999,0000000008,00000000,年月を設定してください。                                   ,                  ,"
        mXml画面定義.Xml日付 = "Dummy,売上期間*:     ,0001,003,0220,0174,0002,0001,0900,00000,0002,日付                  ,000000000,0000000000000,0000099999999,0000000010,00000000,売上期間を設定してください。                               ,                  ,"
        mXml画面定義.Xml大分類 = "Dummy,大分類*:     ,0000,004,0220,0204,0003,0001,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml分類 = "Dummy,分類*:         ,0000,005,0220,0204,0004,0001,0006,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml部門 = "Dummy,アイテム:      ,0010,006,0220,0254,0005,0001,0005,00000,0000,部門                  ,000000001,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml仕入先 = "Dummy,仕入先:      ,0010,007,0220,0304,0006,0001,0008,00000,0000,仕入先                ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。　０－９９９９９９               ,                  ,"
        mXml画面定義.Xmlメーカー = "Dummy,メーカー:  ,0010,008,0220,0354,0007,0001,0009,00000,0000,メーカー              ,000000001,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。　０－９９９９９９９９９       ,                  ,"
        mXml画面定義.Xml商品 = "Dummy,商品*:         ,0000,009,0220,0210,0000,0000,0101,00000,0000,商品                  ,000000001,0000000000000,9999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"
        mXml画面定義.Xml得意先 = "Dummy,顧客*:       ,0000,010,0220,0210,0000,0000,0022,00000,0000,得意先                ,000000001,0000000000001,9999999999999,0000000005,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xml担当者 = "Dummy,バイヤー*:   ,0000,011,0220,0300,0000,0000,0014,00000,0000,担当者                ,000000001,0000000000000,9999999999999,0000000013,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xmlクラス = "Dummy,クラス:      ,0000,012,0220,0410,0000,0000,0023,00000,0000,クラス                ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml委託 = "Dummy,委託 :         ,0000,013,0220,0350,0000,0000,0999,00000,0000,委託                  ,000000001,0000000000000,0000099999999,0000000008,00000000,委託区分を設定してください。　０ｏｒ１                     ,                  ,"
        mXml画面定義.Xmlレポート = "Dummy,ﾚﾎﾟｰﾄｺｰﾄﾞ: ,0000,014,0220,0380,0000,0000,0999,00000,0000,レポート              ,000000001,0000000000000,0000000009999,0000000004,00000000,レポート番号を設定してください。　０－９９９９             ,                  ,"
        mXml画面定義.Xmlレジ = "Dummy,開始週:        ,0001,015,0220,0410,0000,0000,0999,00000,0001,レジ番号              ,000000001,0000000000000,0000000000001,0000000001,00000001,開始週を設定してください。　１－９９９                     ,                  ,"
        mXml画面定義.Xml品番 = "Dummy,品番:          ,0010,016,0220,0404,0008,0001,0030,00000,0000,品番番号              ,000000001,           ,zzzzzzzzzzzzzzz,0000000015,00000001,品番を設定してください。                                   ,                  ,"
        mXml画面定義.Xmlカラー = "Dummy,カラー*:     ,0000,017,0220,0220,0000,0000,1391,00000,0000,カラー                ,000000001,0000000000000,0000000009999,0000000003,00000001,カラー番号を設定してください。                             ,                  ,"
        mXml画面定義.Xmlサイズ = "Dummy,サイズ*:     ,0000,018,0220,0270,0000,0000,1392,00000,0000,サイズ                ,000000001,0000000000000,0000000009999,0000000003,00000001,サイズ番号を設定してください。                             ,                  ,"
        mXml画面定義.Xml季節 = "Dummy,シーズン:      ,0000,019,0220,0320,0000,0000,1393,00000,0000,シーズン              ,000000001,0000000000000,0000000009999,0000000001,00000001,シーズン番号を設定してください。                           ,                  ,"
        mXml画面定義.Xml年月日 = "Dummy,初回投入日*: ,0001,020,0220,0410,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000010,00000001,初回投入日を設定してください。                             ,                  ,"
        mXml画面定義.Xml年月日２ = "Dummy,年月日２*: ,0000,021,0220,0265,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,在庫日付を設定してください。                               ,                  ,"
        mXml画面定義.Xml年月日３ = "Dummy,年月日３*: ,0000,022,0220,0486,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日４ = "Dummy,年月日４*: ,0000,023,0220,0536,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日５ = "Dummy,年月日５*: ,0000,024,0220,0536,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xml店舗１ = "Dummy,店舗１*:     ,0000,027,0220,0210,0000,0000,0003,00001,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                   ,                  ,"
        mXml画面定義.Xmlテンダー = "Dummy,テンダー*: ,0000,028,0220,0450,0000,0000,1307,00001,0000,テンダー              ,000000001,0000000000000,0000000000999,0000000003,00000000,テンダーを設定してください。　０－９９９                   ,                  ,"
        ' Checkbox and radio lines use a different layout. Each has a marker, a flag, a caption
        ' and four numbers, then eight groups of a flag, two numbers and a caption, one group per
        ' box or button.
        mXml画面定義.Xmlチェック1 = "Dummy,0,ChkBox1     ,220,480,590,062    ,0,152,024,box1    ,0,388,024,box2    ,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,0,588,014,box7    ,0,588,014,box8,"
        mXml画面定義.Xmlチェック2 = "Dummy,0,ChkBox2     ,220,520,590,062    ,0,152,024,box1    ,0,388,024,box2    ,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,0,588,014,box7    ,0,588,014,box8,"
        mXml画面定義.Xmlラジオ1 = "  Use  ,1,出力対象:   ,180,500,700,062    ,0,100,024,在庫あり,0,250,024,在庫なし,0,400,024,すべて  ,0,550,024,btn4    ,0,588,024,btn5    ,0,588,024,btn6    ,0,588,014,btn7    ,0,588,014,btn8,"
        mXml画面定義.Xmlラジオ2 = "  Use  ,1,出力単位:   ,010,100,200,300    ,0,040,040,商品コード別  ,0,040,080,品番別      ,0,040,120,btn3    ,0,040,160,btn4    ,0,040,200,btn5    ,0,040,240,btn6    ,0,588,014,btn7    ,0,588,014,btn8,"
        mXml画面定義.Xmlラジオ3 = "  Dummy,0,Radio3      ,820,360,180,250    ,0,040,030,btn1    ,0,040,055,btn2    ,0,040,080,btn3    ,0,040,105,btn4    ,0,040,130,btn5    ,0,040,155,btn6    ,0,040,180,btn7    ,0,040,205,btn8,"
        ' Header lines hold only the marker and empty fields. The header converter reads elements
        ' 1 to 30, so each line must split into at least 31 pieces.
        mXml画面定義.Xml帳票ヘッダーA = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーB = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーC = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーD = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xmlプリンター = ""


        ' False makes the writer replace an existing file rather than append to it.
        Dim fileXml As New System.IO.StreamWriter(mstrXml画面定義_File, False, Shift_JIS)

        serializer.Serialize(fileXml, mXml画面定義)
        fileXml.Close()

    End Sub

    ''' <summary>
    ''' Split breaks on every comma and has no quoting, so no label or message text may contain a
    ''' comma. Item lines go to slots 0 to 24 and then to 27 and 28. Slots 25 and 26 are not
    ''' assigned here. mXml画面定義 must already be filled.
    ''' </summary>
    Private Sub subXml_to_項目Data()

        Dim strData() As String

        ' Slot 0's mintHome is assigned just before the title line is converted into that slot.
        gudt項目Data(0).mintHome = 14
        strData = Split(mXml画面定義.Xmlタイトル, ",")
        Call sub各項目定義変換処理(strData, 0)

        strData = Split(mXml画面定義.Xml店舗, ",")
        Call sub各項目定義変換処理(strData, 1)

        strData = Split(mXml画面定義.Xml年月, ",")
        Call sub各項目定義変換処理(strData, 2)

        strData = Split(mXml画面定義.Xml日付, ",")
        Call sub各項目定義変換処理(strData, 3)

        strData = Split(mXml画面定義.Xml大分類, ",")
        Call sub各項目定義変換処理(strData, 4)

        strData = Split(mXml画面定義.Xml分類, ",")
        Call sub各項目定義変換処理(strData, 5)

        strData = Split(mXml画面定義.Xml部門, ",")
        Call sub各項目定義変換処理(strData, 6)

        strData = Split(mXml画面定義.Xml仕入先, ",")
        Call sub各項目定義変換処理(strData, 7)

        strData = Split(mXml画面定義.Xmlメーカー, ",")
        Call sub各項目定義変換処理(strData, 8)

        strData = Split(mXml画面定義.Xml商品, ",")
        Call sub各項目定義変換処理(strData, 9)

        strData = Split(mXml画面定義.Xml得意先, ",")
        Call sub各項目定義変換処理(strData, 10)

        strData = Split(mXml画面定義.Xml担当者, ",")
        Call sub各項目定義変換処理(strData, 11)

        strData = Split(mXml画面定義.Xmlクラス, ",")
        Call sub各項目定義変換処理(strData, 12)

        strData = Split(mXml画面定義.Xml委託, ",")
        Call sub各項目定義変換処理(strData, 13)

        strData = Split(mXml画面定義.Xmlレポート, ",")
        Call sub各項目定義変換処理(strData, 14)

        strData = Split(mXml画面定義.Xmlレジ, ",")
        Call sub各項目定義変換処理(strData, 15)

        strData = Split(mXml画面定義.Xml品番, ",")
        Call sub各項目定義変換処理(strData, 16)

        strData = Split(mXml画面定義.Xmlカラー, ",")
        Call sub各項目定義変換処理(strData, 17)

        strData = Split(mXml画面定義.Xmlサイズ, ",")
        Call sub各項目定義変換処理(strData, 18)

        strData = Split(mXml画面定義.Xml季節, ",")
        Call sub各項目定義変換処理(strData, 19)

        strData = Split(mXml画面定義.Xml年月日, ",")
        Call sub各項目定義変換処理(strData, 20)

        strData = Split(mXml画面定義.Xml年月日２, ",")
        Call sub各項目定義変換処理(strData, 21)

        strData = Split(mXml画面定義.Xml年月日３, ",")
        Call sub各項目定義変換処理(strData, 22)

        strData = Split(mXml画面定義.Xml年月日４, ",")
        Call sub各項目定義変換処理(strData, 23)

        strData = Split(mXml画面定義.Xml年月日５, ",")
        Call sub各項目定義変換処理(strData, 24)

        strData = Split(mXml画面定義.Xml店舗１, ",")
        Call sub各項目定義変換処理(strData, 27)

        strData = Split(mXml画面定義.Xmlテンダー, ",")
        Call sub各項目定義変換処理(strData, 28)

        ' チェックボックス定義変換
        strData = Split(mXml画面定義.Xmlチェック1, ",")
        Call subチェックボックス定義変換処理(strData, 1)

        strData = Split(mXml画面定義.Xmlチェック2, ",")
        Call subチェックボックス定義変換処理(strData, 2)

        ' ラジオボックス定義変換
        strData = Split(mXml画面定義.Xmlラジオ1, ",")
        Call subラジオボックス定義変換処理(strData, 1)

        strData = Split(mXml画面定義.Xmlラジオ2, ",")
        Call subラジオボックス定義変換処理(strData, 2)

        strData = Split(mXml画面定義.Xmlラジオ3, ",")
        Call subラジオボックス定義変換処理(strData, 3)

        ' 帳票ヘッダー
        strData = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, 1)

        strData = Split(mXml画面定義.Xml帳票ヘッダーB, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, 2)

        strData = Split(mXml画面定義.Xml帳票ヘッダーC, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, 3)

        strData = Split(mXml画面定義.Xml帳票ヘッダーD, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, 4)

        ' プリンタ
        gstrPrinterNm = mXml画面定義.Xmlプリンター

        'Command
        strData = Split(mstrCommand, ",")
        Call subＣｏｍｍａｎｄ項目定義変換処理(strData)

    End Sub

    ''' <summary>
    ''' Element j goes to gudtCommandData(j + 1), for up to five elements. Extra elements are
    ''' ignored, and slots beyond the element count keep their earlier values. For "A,B", slot 1
    ''' gets A, slot 2 gets B, and slots 3 to 5 are left untouched.
    ''' </summary>
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)

        Dim j As Integer = 0

        For j = 0 To strData.GetUpperBound(0)
            Select Case j
                Case 0
                    gudtCommandData(1).mstrConnand = strData(0)
                Case 1
                    gudtCommandData(2).mstrConnand = strData(1)
                Case 2
                    gudtCommandData(3).mstrConnand = strData(2)
                Case 3
                    gudtCommandData(4).mstrConnand = strData(3)
                Case 4
                    gudtCommandData(5).mstrConnand = strData(4)
            End Select

        Next

    End Sub

    ''' <summary>
    ''' Elements 1 to 30 are copied into HeaderNm1 to HeaderNm30 with matching numbers. Element 0,
    ''' the marker, is skipped, and anything past 30 is ignored. A line with fewer than 31 elements
    ''' raises IndexOutOfRangeException, which the Try in subXml_画面定義_Read catches when the file was
    ''' read.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudt帳票ヘッダー項目Data(intI)
            .mstrHeaderNm1 = strData(1)
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)
            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)
            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)
            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)
            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)
        End With

    End Sub


End Class
