''' <summary>
''' Store stock and sales report. FetchData feeds it from gdtbMain one detail row per entry. Product
''' header details come from gdtbHinban and store column headings from gdtbTenpo. Up to 13 store
''' columns carry stock and sales. The detail row, GrpF1 and the report footer each work out a
''' sell-through rate and stock-days from the figures in their own controls.
''' </summary>
Public Class RptLP2546_Out
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Index of the next gdtbMain row for FetchData. It is never reset, so one instance goes
    ''' through the table only once.
    ''' </summary>
    Dim mintI As Int32 = 0
    ''' <summary>
    ''' Row counter for the alternating shading. DataInitialize and every GrpH1_Format set it back
    ''' to 0.
    ''' </summary>
    Dim i As Int32 = 1

    ''' <summary>
    ''' Evaluated once, when the report object is created. gdtbMain must therefore hold every row
    ''' before the report is constructed. FetchData stops at this count, and rows added later are
    ''' never printed.
    ''' </summary>
    Dim mintDitailMax As Integer = gdtbMain.Rows.Count
    ''' <summary>
    ''' Holds the gdtbMain row that FetchData is reading. It is set and read only inside FetchData,
    ''' so no Format handler depends on it; they work from fields and label texts instead.
    ''' </summary>
    Dim RowM As DataRow

    ''' <summary>
    ''' Runs once, before the first FetchData. The fields must exist before FetchData writes to them
    ''' by name, and the store headings must be set before any Format handler looks for the "Ｂ品"
    ''' column.
    ''' </summary>
    Private Sub RptLP2546_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        ' Moves Label6 to a fixed horizontal position in the layout's units, overriding wherever
        ' the layout file placed it. Any layout change that moves neighbouring controls must allow
        ' for this value.
        Label6.Left = 11.5
        ' SummaryRunning.All keeps this summary running over the whole report instead of
        ' restarting it.
        txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
        ' Hidden for the whole run, because DataInitialize runs once and nothing later sets
        ' Visible back to True.
        txtPage.Visible = False
        ' Hidden for the whole run, together with txtPage above.
        Label5.Visible = False
        '粗利属性が売価なら、数量項目は表示しない
        If gintIni店舗 <> 1 Then
            ' These six header labels stay hidden for the whole run whenever gintIni店舗 is not 1.
            lblDkinNM.Visible = False
            lblDKIN.Visible = False
            lblDSori01.Visible = False
            lblDSori02.Visible = False
            lblDSori03.Visible = False
            lblDSori04.Visible = False
        End If

        ' Must run before any section formats. Detail_Format, GrpF1_Format and ReportFooter_Format
        ' all compare lblHT01 to lblHT13 with "Ｂ品", and they depend on the headings set here.
        SubHead_Tenpo_Set()
        'ヘッダ項目
        Me.Fields.Add("PGMID")
        ' Each name added here is the key that FetchData and the header assignments below use with
        ' Me.Fields(...). A name must be spelled identically in both places, since fields are
        ' looked up by string.
        Me.Fields.Add("VER")
        Me.Fields.Add("SEQ")
        Me.Fields.Add("DATE")
        Me.Fields.Add("TITLE")

        ' HEAD_KEY and HEAD_KEY2 are not columns of gdtbMain. FetchData builds them from MAKER,
        ' HINBAN and COLONO, so they exist only as report fields.
        Me.Fields.Add("HEAD_KEY")
        ' The longer key, with the colour number appended, is filled on every row alongside
        ' HEAD_KEY.
        Me.Fields.Add("HEAD_KEY2")
        ' MAKER, HINBAN and COLONO are copied from gdtbMain unchanged apart from type conversion.
        Me.Fields.Add("MAKER")
        Me.Fields.Add("HINBAN")
        Me.Fields.Add("COLONO")

        'Sheet
        Me.Fields.Add("SIZENO")
        ' CNAME and SNAME are copied as text; CStr means a DBNull in either column stops FetchData
        ' with an exception.
        Me.Fields.Add("CNAME")
        Me.Fields.Add("SNAME")

        ' HATYU, SIIRE and HENPIN are the row's order, purchase and return counts. FetchData
        ' stores them as whole-number text.
        Me.Fields.Add("HATYU")
        Me.Fields.Add("SIIRE")
        Me.Fields.Add("HENPIN")

        ' ZAI01 to ZAI13 line up with store columns 1 to 13 set in SubHead_Tenpo_Set. FetchData
        ' fills all 13 even when fewer store columns are shown, so gdtbMain must carry all 13
        ' columns.
        Me.Fields.Add("ZAI01")
        Me.Fields.Add("ZAI02")
        Me.Fields.Add("ZAI03")
        Me.Fields.Add("ZAI04")
        Me.Fields.Add("ZAI05")
        Me.Fields.Add("ZAI06")
        Me.Fields.Add("ZAI07")
        Me.Fields.Add("ZAI08")
        Me.Fields.Add("ZAI09")
        Me.Fields.Add("ZAI10")
        Me.Fields.Add("ZAI11")
        Me.Fields.Add("ZAI12")
        Me.Fields.Add("ZAI13")
        ' ZAI99 is kept apart from the 13 store columns. Detail_Format reads it back through
        ' lblZAI99 as the stock for the days figure.
        Me.Fields.Add("ZAI99")

        ' URI01 to URI13 follow the same column numbering as ZAI01 to ZAI13.
        Me.Fields.Add("URI01")
        Me.Fields.Add("URI02")
        Me.Fields.Add("URI03")
        Me.Fields.Add("URI04")
        Me.Fields.Add("URI05")
        Me.Fields.Add("URI06")
        Me.Fields.Add("URI07")
        Me.Fields.Add("URI08")
        Me.Fields.Add("URI09")
        Me.Fields.Add("URI10")
        Me.Fields.Add("URI11")
        Me.Fields.Add("URI12")
        Me.Fields.Add("URI13")
        ' URI99 is the sales figure that the days calculation divides by, read back through
        ' lblURI99.
        Me.Fields.Add("URI99")
        ' FURI and BZAIKO are the only count fields FetchData stores as Integer rather than as
        ' formatted text.
        Me.Fields.Add("FURI")               '2018/11 MオプションY対応PG改善
        Me.Fields.Add("BZAIKO")             '2018/11 MオプションY対応PG改善
        ' FetchData never assigns SYOUKA or SYOUKAD. The rate and days that print are worked out
        ' in the Format handlers from label texts, not taken from these fields.
        Me.Fields.Add("SYOUKA")             '商品化率
        Me.Fields.Add("SYOUKAD")            '商品化日数
        ' ALLUKOSU is filled per row by FetchData like the other counts, as whole-number text.
        Me.Fields.Add("ALLUKOSU")

        'ヘッダ項目にデータをセット
        i = 0
        ' Set once here. FetchData never writes these header fields again, so every page shows the
        ' same values.
        Me.Fields("PGMID").Value = gstrPGMID
        ' Like PGMID, VER is read from module state once, at the start of the run.
        Me.Fields("VER").Value = gstrVER
        ' Format "#######0" prints the number without grouping, and zero prints as "0" rather than
        ' blank.
        Me.Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' The print time is taken once per run, not once per page.
        Me.Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")
        ' gHeaderTitle is read only here. Changing it after DataInitialize has run does not change
        ' this report's title.
        Me.Fields("TITLE").Value = gHeaderTitle

        '進捗ゲージ　件数ｾｯﾄ
        gcntFP.mcntFPintPbar(0) = mintDitailMax

    End Sub

    ''' <summary>
    ''' Supplies one gdtbMain row per call in table order and reports EOF once every row has been
    ''' supplied. With an empty table the first call ends the data, and only the sections without
    ''' detail rows print. Every column read here must exist and must not be null, since CInt and
    ''' CStr throw on DBNull.
    ''' </summary>
    Private Sub RptLP2546_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        ' After the last row mintI equals mintDitailMax, so this is where the data ends.
        If mintI > (mintDitailMax - 1) Then
            ' Setting EOF to True tells the engine there are no more rows. After this the
            ' remaining footers print.
            eArgs.EOF = True
            ' Returning here leaves RowM, every field and the GrpH1 labels with the last row's
            ' values, because nothing is cleared on the way out.
            Exit Sub
        End If
        ' Rows are read by position, so they print in the table's current order. FetchData itself
        ' does no sorting or filtering.
        RowM = gdtbMain.Rows(mintI) 'Main
        ' The maker is padded to 6 digits and the product number follows it, so the maker part of
        ' every key has the same length. This holds only while maker numbers have at most 6
        ' digits, because Format pads but never cuts. Example: maker 123 and product "AB1" give
        ' "000123AB1".
        Me.Fields("HEAD_KEY").Value = Format(CInt(RowM("MAKER")), "000000") & CStr(RowM("HINBAN"))
        ' The same key with the colour number, padded to 6 digits, added at the end, so the key
        ' changes when either the product or the colour changes. Example: colour 5 turns
        ' "000123AB1" into "000123AB1000005".
        Me.Fields("HEAD_KEY2").Value = Format(CInt(RowM("MAKER")), "000000") & CStr(RowM("HINBAN")) & Format(CInt(RowM("COLONO")), "000000")

        ' MAKER, COLONO and SIZENO are stored as Integer values, unlike the count fields below,
        ' which are stored as formatted text.
        Me.Fields("MAKER").Value = CInt(RowM("MAKER"))
        ' The product number is stored as it comes from the row, with no trimming or padding.
        Me.Fields("HINBAN").Value = CStr(RowM("HINBAN"))

        ' Written straight into the GrpH1 labels during FetchData. GrpH1_Format, which formats
        ' after this fetch, reads them back to look up the current row's maker and product.
        ' lblHMAKER holds the maker without padding, and GrpH1_Format parses it back with CInt.
        lblHMAKER.Text = Format(CInt(RowM("MAKER")), "0")
        ' Stored untrimmed. GrpH1_Format trims its own copy before the lookup, but the bookmark in
        ' Detail_Format uses this text exactly as written here.
        lblHHINBAN.Text = RowM("HINBAN")

        ' COLONO is parsed with CInt, so a non-numeric colour number stops FetchData with a
        ' conversion error.
        Me.Fields("COLONO").Value = CInt(RowM("COLONO"))

        'Sheet
        Me.Fields("SIZENO").Value = CInt(RowM("SIZENO"))
        ' CStr on DBNull throws, so every row needs a colour name value, even if it is blank text.
        Me.Fields("CNAME").Value = CStr(RowM("CNAME"))
        ' The size name has the same rule as CNAME: a DBNull value throws here.
        Me.Fields("SNAME").Value = CStr(RowM("SNAME"))

        ' The counts are stored as whole-number strings ("0" format: no separators, no decimals).
        ' The Format handlers rely on this when they parse the label texts back with CInt.
        Me.Fields("HATYU").Value = Format(CInt(RowM("HATYU")), "0")
        ' CInt rounds a fractional value to the nearest integer, and an exact .5 goes to the even
        ' neighbour, so 2.5 becomes 2 and 3.5 becomes 4. The formatted text therefore never
        ' carries a fraction.
        Me.Fields("SIIRE").Value = Format(CInt(RowM("SIIRE")), "0")
        Me.Fields("HENPIN").Value = Format(CInt(RowM("HENPIN")), "0")

        ' Each stock count takes the same CInt-then-Format path, so lblIZ01 to lblIZ13 in the
        ' detail row can be parsed back with CInt without a separator or decimal getting in the
        ' way.
        Me.Fields("ZAI01").Value = Format(CInt(RowM("ZAI01")), "0")
        Me.Fields("ZAI02").Value = Format(CInt(RowM("ZAI02")), "0")
        Me.Fields("ZAI03").Value = Format(CInt(RowM("ZAI03")), "0")
        Me.Fields("ZAI04").Value = Format(CInt(RowM("ZAI04")), "0")
        Me.Fields("ZAI05").Value = Format(CInt(RowM("ZAI05")), "0")
        Me.Fields("ZAI06").Value = Format(CInt(RowM("ZAI06")), "0")
        Me.Fields("ZAI07").Value = Format(CInt(RowM("ZAI07")), "0")
        Me.Fields("ZAI08").Value = Format(CInt(RowM("ZAI08")), "0")
        Me.Fields("ZAI09").Value = Format(CInt(RowM("ZAI09")), "0")
        Me.Fields("ZAI10").Value = Format(CInt(RowM("ZAI10")), "0")
        Me.Fields("ZAI11").Value = Format(CInt(RowM("ZAI11")), "0")
        Me.Fields("ZAI12").Value = Format(CInt(RowM("ZAI12")), "0")
        Me.Fields("ZAI13").Value = Format(CInt(RowM("ZAI13")), "0")
        ' The total stock is filled like the per-column figures and must also be a whole number
        ' once converted.
        Me.Fields("ZAI99").Value = Format(CInt(RowM("ZAI99")), "0")

        ' Sales per store column use the same "0" format as the stock columns above.
        Me.Fields("URI01").Value = Format(CInt(RowM("URI01")), "0")
        Me.Fields("URI02").Value = Format(CInt(RowM("URI02")), "0")
        Me.Fields("URI03").Value = Format(CInt(RowM("URI03")), "0")
        Me.Fields("URI04").Value = Format(CInt(RowM("URI04")), "0")
        Me.Fields("URI05").Value = Format(CInt(RowM("URI05")), "0")
        Me.Fields("URI06").Value = Format(CInt(RowM("URI06")), "0")
        Me.Fields("URI07").Value = Format(CInt(RowM("URI07")), "0")
        Me.Fields("URI08").Value = Format(CInt(RowM("URI08")), "0")
        Me.Fields("URI09").Value = Format(CInt(RowM("URI09")), "0")
        Me.Fields("URI10").Value = Format(CInt(RowM("URI10")), "0")
        Me.Fields("URI11").Value = Format(CInt(RowM("URI11")), "0")
        Me.Fields("URI12").Value = Format(CInt(RowM("URI12")), "0")
        Me.Fields("URI13").Value = Format(CInt(RowM("URI13")), "0")
        ' URI99 is converted the same way. Detail_Format later treats a zero or negative value as
        ' no sales and leaves the days figure blank.
        Me.Fields("URI99").Value = Format(CInt(RowM("URI99")), "0")
        ' ALLUKOSU follows the same conversion as the other counts.
        Me.Fields("ALLUKOSU").Value = Format(CInt(RowM("ALLUKOSU")), "0")

        ' FURI and BZAIKO are stored as Integer rather than text. lblFuri is still parsed with
        ' CInt in Detail_Format.
        Me.Fields("FURI").Value = CInt(RowM("FURI"))                     '2018/11 MオプションY対応PG改善
        ' A DBNull BZAIKO throws here just like FURI, since both go through CInt.
        Me.Fields("BZAIKO").Value = CInt(RowM("BZAIKO"))                 '2018/11 MオプションY対応PG改善

        ' Moved on before returning so the next call reads the following row. The progress count
        ' below uses the new value, so it counts the rows done.
        mintI = mintI + 1

        '進捗ゲージ件数加算
        gcntFP.mcntFPintPbar(1) = mintI '件数ｾｯﾄ
        ' Refreshes the progress display after every row.
        gcntFP.cntsubFP_Disp(6)    '件数表示


        ' Set to False on every row supplied so the engine prints this row and calls again for the
        ' next one.
        eArgs.EOF = False
    End Sub
    ''' <summary>
    ''' Runs once per detail row, after FetchData has filled that row's fields. The detail labels
    ''' therefore already hold this row's values as text, and every figure below is parsed back from
    ''' those texts with CInt. A label whose text is not an integer stops the row with a conversion
    ''' error.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' Locals start at 0 on every call, so one row's "Ｂ品" stock never carries over into the
        ' next row.
        Dim mintSiire, mintURI, mintURI99, mintMonth, mintZAI99, mbin_ZAI As Integer

        '拡張分追加
        If lblHT01.Text = "Ｂ品" Then mbin_ZAI = CInt(lblIZ01.Text)
        ' The thirteen tests run in column order and do not stop at a match. If more than one
        ' heading reads "Ｂ品", the stock from the highest-numbered matching column is the one kept.
        ' With no match, mbin_ZAI stays 0 and nothing is subtracted below.
        If lblHT02.Text = "Ｂ品" Then mbin_ZAI = CInt(lblIZ02.Text)
        If lblHT03.Text = "Ｂ品" Then mbin_ZAI = CInt(lblIZ03.Text)
        If lblHT04.Text = "Ｂ品" Then mbin_ZAI = CInt(lblIZ04.Text)
        If lblHT05.Text = "Ｂ品" Then mbin_ZAI = CInt(lblIZ05.Text)
        If lblHT06.Text = "Ｂ品" Then mbin_ZAI = CInt(lblIZ06.Text)
        If lblHT07.Text = "Ｂ品" Then mbin_ZAI = CInt(lblIZ07.Text)
        If lblHT08.Text = "Ｂ品" Then mbin_ZAI = CInt(lblIZ08.Text)
        If lblHT09.Text = "Ｂ品" Then mbin_ZAI = CInt(lblIZ09.Text)
        If lblHT10.Text = "Ｂ品" Then mbin_ZAI = CInt(lblIZ10.Text)
        If lblHT11.Text = "Ｂ品" Then mbin_ZAI = CInt(lblIZ11.Text)
        If lblHT12.Text = "Ｂ品" Then mbin_ZAI = CInt(lblIZ12.Text)
        If lblHT13.Text = "Ｂ品" Then mbin_ZAI = CInt(lblIZ13.Text)
        mintSiire = CInt(lblSIR.Text) - CInt(lblHEN.Text) + CInt(lblFuri.Text) - CInt(lblBZaiko.Text)
        '       ﾌﾐ号   　追加 FURI         BZAIKO
        mintSiire = CInt(lblSIR.Text) + CInt(lblHEN.Text) + CInt(lblFuri.Text) - mbin_ZAI
        '       ﾌﾐ号
        mintURI = CInt(lblURI.Text)
        ' URI99 feeds only the days calculation. URI feeds the sell-through ratio.
        mintURI99 = CInt(lblURI99.Text)
        '[商品化率の算出(売上÷仕入数) * 100]件数のセット
        If mintSiire <= 0 Or mintURI <= 0 Then
            ' Either side at zero or below prints a blank instead of a rate. A zero purchase
            ' figure would give an infinite quotient that CDec cannot convert. Example: purchases
            ' 60, HENPIN 5, FURI 10 and "Ｂ品" stock 5 give 70, and with 30 sold the else branch
            ' runs.
            lblSyoka.Text = ""
        Else
            ' Dividing one Integer by another with "/" gives a Double, so no fraction is lost
            ' before the multiply. Format "0" then rounds to a whole percent. Example: 30 sold out
            ' of 70 purchased gives 0.4286 × 100 = 42.86, printed as "43%".
            lblSyoka.Text = Format(CDec(mintURI / mintSiire) * 100, "0") & "%"
        End If
        '<算式変更(在庫数÷(売上数÷日数))> 2013/11/06
        '［商品化日数の算出(在庫数÷(売上数÷日数[販売期間の日数算出])）]
        If Val(Replace(gstrDate_S, "/", "")) = 0 Then  '期間のスタート指定がない場合
            ' Slashes are removed before Val, because Val stops at the first character it cannot
            ' read. A start written as yyyy/MM/dd becomes one 8-digit number, which is non-zero
            ' for any real date, so only a missing start takes this branch.
            lblSyokaDay.Text = ""
        Else
            ' Stock for the days figure leaves out the "Ｂ品" column, the same as the purchase
            ' figure above.
            mintZAI99 = CInt(lblZAI99.Text) - mbin_ZAI
            ' Counts days from start to end with both days included. Equal dates give 1, and dates
            ' 30 days apart give 31. Both strings must convert with CDate. If the end is before
            ' the start, the count is zero or below and the per-day rate below no longer means
            ' anything.
            mintMonth = CInt(DateDiff(DateInterval.Day, CDate(gstrDate_S), CDate(gstrDate_E))) + 1  '２ｹ月間＝月数２
            ' Zero or negative stock or sales leaves the column blank. Zero sales would otherwise
            ' put zero in the divisor of the daily rate.
            If mintZAI99 <= 0 Or mintURI99 <= 0 Then      'Ｂ品在庫数を加算 '2017/10月余計な（商品区分４）とセットされてた！
                ' Blank here also covers the case where the "Ｂ品" stock is as large as the total,
                ' since mintZAI99 then drops to zero or below.
                lblSyokaDay.Text = ""
            Else
                ' Gives the days the remaining stock lasts at the average daily sale over the
                ' period. Example: stock 40 and sales 62 over 31 days give 62 / 31 = 2 a day, and
                ' 40 / 2 = 20 days. Format "0" rounds to whole days.
                lblSyokaDay.Text = Format(CDec(mintZAI99 / (mintURI99 / mintMonth)), "0")  'Ｂ品在庫数を加算
            End If
        End If
        ' lblHNAME is set in GrpH1_Format, which formats before the product's detail rows, so the
        ' bookmark carries the current product's name. Every detail row of a product adds the same
        ' bookmark text.
        Detail.AddBookmark("品番：" & lblHHINBAN.Text & "(" & lblHNAME.Text & ")")   '2017/9 しおり追加
        ' GrpH1_Format sets i back to 0, so each product's first detail row is shaded and the rows
        ' after it alternate with white.
        If i Mod 2 = 0 Then
            ' The three background labels are coloured together. lbl_Naka gets a lighter shade
            ' than the two outer labels.
            lbl_Mae.BackColor = Drawing.Color.LightBlue
            ' The middle label uses LightCyan, against LightBlue on either side.
            lbl_Naka.BackColor = Drawing.Color.LightCyan
            ' lbl_Ato matches lbl_Mae so the two outer blocks of the row look the same.
            lbl_Ato.BackColor = Drawing.Color.LightBlue
        Else
            ' The same control objects format every detail row, so an odd row must set white
            ' explicitly. Without these three lines, the blue set on the previous row would stay.
            lbl_Mae.BackColor = Drawing.Color.White
            lbl_Naka.BackColor = Drawing.Color.White
            lbl_Ato.BackColor = Drawing.Color.White
        End If
        ' i is a class field, so the count carries over from row to row. Only GrpH1_Format and
        ' DataInitialize set it back to 0.
        i = i + 1
    End Sub

    ''' <summary>
    ''' Formats the product header. It looks up lblHMAKER and lblHHINBAN, which FetchData set for
    ''' the row that opened this group, in gdtbHinban and copies that product's details into the
    ''' header labels.
    ''' </summary>
    Private Sub GrpH1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpH1.Format
        ' The maker is parsed back from the unpadded label text FetchData wrote, so the leading
        ' zeros used in HEAD_KEY play no part in the lookup.
        Dim mintMaker As Integer = CInt(lblHMAKER.Text)
        ' Trim removes spaces at both ends. FetchData stored the product number untrimmed in
        ' lblHHINBAN.
        Dim strHinban As String = Trim(lblHHINBAN.Text)
        ' Declared with an upper bound of 1, so the array holds two values: the maker at index 0
        ' and the product number at index 1.
        Dim keyValue(1) As Object
        ' Stays Nothing when Rows.Find finds no matching row. The check below depends on this.
        Dim keyobj As System.Data.DataRow
        'ヘッダ商品名掲載位置可変
        lblHNAME.Text = ""
        ' Only these eight labels are cleared. The store name and amount pairs, week labels and
        ' four period blocks are set only when a row is found, so on a miss they keep what the
        ' previous product set.
        lblSiireNM.Text = ""    '2016/09/10 要求追加
        lblHDATE.Text = ""
        lblSDATE.Text = ""
        lblLDATE.Text = ""
        lblHTENPO.Text = ""
        lblUKIN.Text = ""
        lblDKIN.Text = ""
        ' The maker goes in first to match the order of the primary-key columns. It is boxed as an
        ' Integer inside the Object array.
        keyValue(0) = mintMaker
        ' The trimmed product number fills the second key slot.
        keyValue(1) = strHinban
        ' Rows.Find needs gdtbHinban to have a two-column primary key in the order maker, product
        ' number; without a primary key it throws. The product number is trimmed first, so the key
        ' column must hold it without leading or trailing spaces.
        keyobj = gdtbHinban.Rows.Find(keyValue)
        ' When no row is found, the labels cleared above stay blank.
        If keyobj Is Nothing Then
        Else
            ' Copied with CStr, so a DBNull product name throws instead of printing blank.
            lblHNAME.Text = CStr(keyobj("HNAME"))
            ' The supplier name is read the same way as the product name.
            lblSiireNM.Text = CStr(keyobj("SINAME"))    '2016/09/10 要求追加
            ' Dates are held as 8-digit integers and printed by splitting the digits 4, 2 and 2
            ' into year, month and day. Zero or a negative value means no date and leaves the
            ' label blank.
            If CInt(keyobj("HDATE")) > 0 Then lblHDATE.Text = Format(CInt(keyobj("HDATE")), "0000年00月00日")
            ' Format only places digits and does not check for a real date, so 12345678 prints as
            ' 1234年56月78日. A value with fewer than eight digits is zero-padded on the left.
            If CInt(keyobj("SDATE")) > 0 Then lblSDATE.Text = Format(CInt(keyobj("SDATE")), "0000年00月00日")
            ' The third date has the same rule: zero or below leaves lblLDATE blank, as cleared
            ' above.
            If CInt(keyobj("LDATE")) > 0 Then lblLDATE.Text = Format(CInt(keyobj("LDATE")), "0000年00月00日")
            ' Copied as text with CStr. DBNull throws here too.
            lblHTENPO.Text = CStr(keyobj("HTENPO"))
            ' Amounts are printed with thousands separators. DataInitialize may hide lblDKIN, but
            ' it is still filled here.
            lblUKIN.Text = Format(CInt(keyobj("UKIN")), "#,##0")
            ' Filled even while hidden, so showing the label later needs no change to this
            ' handler.
            lblDKIN.Text = Format(CInt(keyobj("DKIN")), "#,##0")
            ' The four store name and amount pairs come from numbered columns TENPONM1 to TENPONM4
            ' and UKIN1 to UKIN4 of the same gdtbHinban row.
            lblPTenpo1.Text = CStr(keyobj("TENPONM1"))
            ' Amounts use the same thousands-separator format as lblUKIN.
            lblPUkin1.Text = Format(CInt(keyobj("UKIN1")), "#,##0")
            lblPTenpo2.Text = CStr(keyobj("TENPONM2"))
            lblPUkin2.Text = Format(CInt(keyobj("UKIN2")), "#,##0")
            lblPTenpo3.Text = CStr(keyobj("TENPONM3"))
            lblPUkin3.Text = Format(CInt(keyobj("UKIN3")), "#,##0")
            lblPTenpo4.Text = CStr(keyobj("TENPONM4"))
            lblPUkin4.Text = Format(CInt(keyobj("UKIN4")), "#,##0")
            ' FLAGn decides whether the n-th store name and amount pair is shown. The texts above
            ' are set either way.
            lblPTenpo1.Visible = CBool(keyobj("FLAG1"))
            ' CBool turns any non-zero number into True and zero into False. A DBNull flag throws.
            lblPUkin1.Visible = CBool(keyobj("FLAG1"))
            lblPTenpo2.Visible = CBool(keyobj("FLAG2"))
            lblPUkin2.Visible = CBool(keyobj("FLAG2"))
            lblPTenpo3.Visible = CBool(keyobj("FLAG3"))
            lblPUkin3.Visible = CBool(keyobj("FLAG3"))
            lblPTenpo4.Visible = CBool(keyobj("FLAG4"))
            lblPUkin4.Visible = CBool(keyobj("FLAG4"))

            ' Mod 10000 keeps the last four digits of the week value, and "00/00" puts a slash
            ' between the two pairs. Example: a value ending in 0415 prints as "04/15週".
            Label25.Text = Format((gint1Week Mod 10000), "00/00") & "週"    '2017/11月項目調整 "0000年00月" 
            ' The week values come from gint1Week to gint4Week, not from the gdtbHinban row. They
            ' are written each time a product header formats, but only when the lookup found a
            ' row.
            Label26.Text = Format((gint2Week Mod 10000), "00/00") & "週"    '2017/11月項目調整 "0000年00月"
            Label27.Text = Format((gint3Week Mod 10000), "00/00") & "週"    '2017/11月項目調整 "0000年00月"
            Label28.Text = Format((gint4Week Mod 10000), "00/00") & "週"    '2017/11月項目調整 "0000年00月"

            ' The four period blocks are filled from 4 down to 1. Each block writes only its own
            ' labels, so the order has no effect on the output.
            lblDSiire04.Text = Format(CInt(keyobj("DSIIRE4")), "0")
            ' Sales for period 4 use the plain "0" format, without thousands separators.
            lblDUriage04.Text = Format(CInt(keyobj("DURIAGE4")), "0")
            ' Returns for period 4, same format as purchases and sales.
            lblDHenpin04.Text = Format(CInt(keyobj("DHENPIN4")), "0")
            ' Stock for period 4, same format.
            lblDZaiko04.Text = Format(CInt(keyobj("DZAIKO4")), "0")
            ' A zero rate prints as a blank instead of "0%". The stored value is already a whole
            ' percent and is not scaled here.
            If CInt(keyobj("DSYOUKA4")) = 0 Then
                ' Only an exact zero is blanked. A negative value falls to the else branch and
                ' prints with its minus sign, for example -5 as "-5%".
                lblDSyouka04.Text = ""
            Else
                ' The stored whole number gets a "%" appended, so 37 prints as "37%".
                lblDSyouka04.Text = Format(CInt(keyobj("DSYOUKA4")), "0") & "%"
            End If
            If CInt(keyobj("DSYOUKAP4")) = 0 Then
                ' The second rate column has the same blank-on-zero rule as DSYOUKA4.
                lblDSyoukaP04.Text = ""
            Else
                ' Printed like DSYOUKA4: the stored whole number plus "%".
                lblDSyoukaP04.Text = Format(CInt(keyobj("DSYOUKAP4")), "0") & "%"
            End If
            If CInt(keyobj("DKAISYU4")) = 0 Then
                ' The third percentage column also blanks only an exact zero.
                lblDKaisyu04.Text = ""
            Else
                ' Printed as a whole number with "%", like the two columns above.
                lblDKaisyu04.Text = Format(CInt(keyobj("DKAISYU4")), "0") & "%"
            End If
            ' Printed with thousands separators. DataInitialize hides this label when gintIni店舗 is
            ' not 1.
            lblDSori04.Text = Format(CInt(keyobj("DSORI4")), "#,##0")

            ' Period 3 repeats the period 4 rules: plain counts, blank-on-zero percentages and a
            ' separated amount.
            lblDSiire03.Text = Format(CInt(keyobj("DSIIRE3")), "0")
            lblDUriage03.Text = Format(CInt(keyobj("DURIAGE3")), "0")
            lblDHenpin03.Text = Format(CInt(keyobj("DHENPIN3")), "0")
            lblDZaiko03.Text = Format(CInt(keyobj("DZAIKO3")), "0")
            If CInt(keyobj("DSYOUKA3")) = 0 Then
                lblDSyouka03.Text = ""
            Else
                lblDSyouka03.Text = Format(CInt(keyobj("DSYOUKA3")), "0") & "%"
            End If
            If CInt(keyobj("DSYOUKAP3")) = 0 Then
                lblDSyoukaP03.Text = ""
            Else
                lblDSyoukaP03.Text = Format(CInt(keyobj("DSYOUKAP3")), "0") & "%"
            End If
            If CInt(keyobj("DKAISYU3")) = 0 Then
                lblDKaisyu03.Text = ""
            Else
                lblDKaisyu03.Text = Format(CInt(keyobj("DKAISYU3")), "0") & "%"
            End If
            ' The same separator format as DSORI4, hidden under the same gintIni店舗 condition.
            lblDSori03.Text = Format(CInt(keyobj("DSORI3")), "#,##0")

            ' Period 2 follows the same rules as periods 4 and 3.
            lblDSiire02.Text = Format(CInt(keyobj("DSIIRE2")), "0")
            lblDUriage02.Text = Format(CInt(keyobj("DURIAGE2")), "0")
            lblDHenpin02.Text = Format(CInt(keyobj("DHENPIN2")), "0")
            lblDZaiko02.Text = Format(CInt(keyobj("DZAIKO2")), "0")
            If CInt(keyobj("DSYOUKA2")) = 0 Then
                lblDSyouka02.Text = ""
            Else
                lblDSyouka02.Text = Format(CInt(keyobj("DSYOUKA2")), "0") & "%"
            End If
            If CInt(keyobj("DSYOUKAP2")) = 0 Then
                lblDSyoukaP02.Text = ""
            Else
                lblDSyoukaP02.Text = Format(CInt(keyobj("DSYOUKAP2")), "0") & "%"
            End If
            If CInt(keyobj("DKAISYU2")) = 0 Then
                lblDKaisyu02.Text = ""
            Else
                lblDKaisyu02.Text = Format(CInt(keyobj("DKAISYU2")), "0") & "%"
            End If
            ' Period 2's amount, printed with thousands separators.
            lblDSori02.Text = Format(CInt(keyobj("DSORI2")), "#,##0")

            ' Period 1 is the last block filled. Its rules match the other three.
            lblDSiire01.Text = Format(CInt(keyobj("DSIIRE1")), "0")
            lblDUriage01.Text = Format(CInt(keyobj("DURIAGE1")), "0")
            lblDHenpin01.Text = Format(CInt(keyobj("DHENPIN1")), "0")
            lblDZaiko01.Text = Format(CInt(keyobj("DZAIKO1")), "0")
            If CInt(keyobj("DSYOUKA1")) = 0 Then
                lblDSyouka01.Text = ""
            Else
                lblDSyouka01.Text = Format(CInt(keyobj("DSYOUKA1")), "0") & "%"
            End If
            If CInt(keyobj("DSYOUKAP1")) = 0 Then
                lblDSyoukaP01.Text = ""
            Else
                lblDSyoukaP01.Text = Format(CInt(keyobj("DSYOUKAP1")), "0") & "%"
            End If
            If CInt(keyobj("DKAISYU1")) = 0 Then
                lblDKaisyu01.Text = ""
            Else
                lblDKaisyu01.Text = Format(CInt(keyobj("DKAISYU1")), "0") & "%"
            End If
            ' Period 1's amount. The label is among those DataInitialize hides when gintIni店舗 is
            ' not 1.
            lblDSori01.Text = Format(CInt(keyobj("DSORI1")), "#,##0")
        End If

        ' Restarts the row shading for the product that starts here.
        i = 0

    End Sub

    ''' <summary>
    ''' Runs the detail calculation again on this footer's own controls. TxtZAI01 to TxtZAI13 supply
    ''' the store stock; GtxtSIR, GtxtHEN, GtxtFuri and GtxtURI the purchase and sales sides;
    ''' TextBox29 the sales for the days figure; and gtxtZAI99 the total stock. The blank rules and
    ''' worked numbers are the same as in Detail_Format.
    ''' </summary>
    Private Sub GrpF1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpF1.Format
        ' Locals start at 0 on each call, so one group's "Ｂ品" stock never carries into the next
        ' group's footer.
        Dim mintURI, mintSiire, mintURI99, mintMonth, mintZAI99 As Integer
        ' Stays 0 unless one of the thirteen headings below reads "Ｂ品".
        Dim mbin_ZAI As Integer

        '拡張分追加
        If lblHT01.Text = "Ｂ品" Then mbin_ZAI = CInt(TxtZAI01.Text)
        ' As in Detail_Format, later columns overwrite earlier ones, so with two "Ｂ品" headings the
        ' higher-numbered column's footer stock is used.
        If lblHT02.Text = "Ｂ品" Then mbin_ZAI = CInt(TxtZAI02.Text)
        If lblHT03.Text = "Ｂ品" Then mbin_ZAI = CInt(TxtZAI03.Text)
        If lblHT04.Text = "Ｂ品" Then mbin_ZAI = CInt(TxtZAI04.Text)
        If lblHT05.Text = "Ｂ品" Then mbin_ZAI = CInt(TxtZAI05.Text)
        If lblHT06.Text = "Ｂ品" Then mbin_ZAI = CInt(TxtZAI06.Text)
        If lblHT07.Text = "Ｂ品" Then mbin_ZAI = CInt(TxtZAI07.Text)
        If lblHT08.Text = "Ｂ品" Then mbin_ZAI = CInt(TxtZAI08.Text)
        If lblHT09.Text = "Ｂ品" Then mbin_ZAI = CInt(TxtZAI09.Text)
        If lblHT10.Text = "Ｂ品" Then mbin_ZAI = CInt(TxtZAI10.Text)
        If lblHT11.Text = "Ｂ品" Then mbin_ZAI = CInt(TxtZAI11.Text)
        If lblHT12.Text = "Ｂ品" Then mbin_ZAI = CInt(TxtZAI12.Text)
        If lblHT13.Text = "Ｂ品" Then mbin_ZAI = CInt(TxtZAI13.Text)
        ' Same formula as the detail row: purchases plus HENPIN plus FURI, less the "Ｂ品" stock.
        mintSiire = CInt(GtxtSIR.Text) + CInt(GtxtHEN.Text) + CInt(GtxtFuri.Text) - mbin_ZAI
        ' The footer boxes must hold whole-number text when this runs. Text CInt cannot read, such
        ' as a letter, stops the footer with a conversion error.
        mintURI = CInt(GtxtURI.Text)
        ' TextBox29 plays the part that lblURI99 plays in the detail row: it is the sales figure
        ' for the days calculation only.
        mintURI99 = CInt(TextBox29.Text)
        '[商品化率の算出(売上÷仕入数) * 100]件数のセット
        If mintSiire <= 0 Or mintURI <= 0 Then
            ' Either figure at zero or below blanks the group's rate, for the same divide-by-zero
            ' reason as in Detail_Format.
            GlblSyoka.Text = ""
        Else
            ' Example: GtxtURI 45 against a purchase side of 180 gives 0.25 × 100 = 25, printed as
            ' "25%".
            GlblSyoka.Text = Format(CDec(mintURI / mintSiire) * 100, "0") & "%"
        End If
        '<算式変更(在庫数÷(売上数÷日数)> 2013/11/06
        '［商品化日数の算出(在庫数÷(売上数÷日数[販売期間の日数算出])）]
        If Val(Replace(gstrDate_S, "/", "")) = 0 Then  '期間のスタート指定がない場合
            ' The start-date test is the same as in the detail row, so a missing start blanks the
            ' days figure at every level.
            glblSyokaDay.Text = ""
        Else
            ' gtxtZAI99 less this footer's "Ｂ品" stock.
            mintZAI99 = CInt(gtxtZAI99.Text) - mbin_ZAI
            ' Counts days with both start and end included, the same as in Detail_Format.
            mintMonth = CInt(DateDiff(DateInterval.Day, CDate(gstrDate_S), CDate(gstrDate_E))) + 1  '２ｹ月間＝月数２
            ' Example: gtxtZAI99 130 with "Ｂ品" stock 10 gives 120. TextBox29 at 90 over 30 days is
            ' 3 a day, so 120 / 3 prints as "40".
            If mintZAI99 <= 0 Or mintURI99 <= 0 Then      'Ｂ品在庫数を加算 '2017/10月余計な（商品区分４）とセットされてた！
                ' Blank when the group's stock less "Ｂ品" is zero or below, or its sales are.
                glblSyokaDay.Text = ""
            Else
                ' Stock divided by average daily sales, rounded to whole days.
                glblSyokaDay.Text = Format(CDec(mintZAI99 / (mintURI99 / mintMonth)), "0")  'Ｂ品在庫数を加算
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints the period strings exactly as they are held. Only the day count in the Format
    ''' handlers converts them to dates.
    ''' </summary>
    Private Sub PageHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageHeader.Format

        ' Read from the globals each time a page header formats, so every page shows whatever
        ' gstrDate_S holds at that moment.
        lblDate_S.Text = gstrDate_S
        ' The end string is printed as held, like the start.
        lblDate_E.Text = gstrDate_E
    End Sub

    ''' <summary>
    ''' Runs the same calculation again at the end of the report. Despite the g prefix, gTxtZAI01 to
    ''' gTxtZAI13 are ReportFooter controls, as InitializeReport shows. So are RtxtSIR, RtxtHEN,
    ''' RtxtFuri, RtxtURI, TextBox28 and rtxtZAI99.
    ''' </summary>
    Private Sub ReportFooter_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportFooter.Format
        ' Locals start at 0, so mbin_ZAI is 0 unless a "Ｂ品" heading matches below.
        Dim mintURI, mintSiire, mintURI99, mintMonth, mintZAI99 As Integer
        ' Takes the report footer's "Ｂ品" stock when a heading matches.
        Dim mbin_ZAI As Integer

        '拡張分追加
        If lblHT01.Text = "Ｂ品" Then mbin_ZAI = CInt(gTxtZAI01.Text)
        ' The match rule is the same as in the other two handlers: the last matching column wins.
        If lblHT02.Text = "Ｂ品" Then mbin_ZAI = CInt(gTxtZAI02.Text)
        If lblHT03.Text = "Ｂ品" Then mbin_ZAI = CInt(gTxtZAI03.Text)
        If lblHT04.Text = "Ｂ品" Then mbin_ZAI = CInt(gTxtZAI04.Text)
        If lblHT05.Text = "Ｂ品" Then mbin_ZAI = CInt(gTxtZAI05.Text)
        If lblHT06.Text = "Ｂ品" Then mbin_ZAI = CInt(gTxtZAI06.Text)
        If lblHT07.Text = "Ｂ品" Then mbin_ZAI = CInt(gTxtZAI07.Text)
        If lblHT08.Text = "Ｂ品" Then mbin_ZAI = CInt(gTxtZAI08.Text)
        If lblHT09.Text = "Ｂ品" Then mbin_ZAI = CInt(gTxtZAI09.Text)
        If lblHT10.Text = "Ｂ品" Then mbin_ZAI = CInt(gTxtZAI10.Text)
        If lblHT11.Text = "Ｂ品" Then mbin_ZAI = CInt(gTxtZAI11.Text)
        If lblHT12.Text = "Ｂ品" Then mbin_ZAI = CInt(gTxtZAI12.Text)
        If lblHT13.Text = "Ｂ品" Then mbin_ZAI = CInt(gTxtZAI13.Text)
        ' Same purchase formula as the detail row and group footer, taken from the report footer's
        ' controls.
        mintSiire = CInt(RtxtSIR.Text) + CInt(RtxtHEN.Text) + CInt(RtxtFuri.Text) - mbin_ZAI
        ' RtxtURI feeds only the rate, and TextBox28 feeds only the days figure.
        mintURI = CInt(RtxtURI.Text)
        ' TextBox28 is the report-level counterpart of TextBox29 and lblURI99.
        mintURI99 = CInt(TextBox28.Text)
        '[商品化率の算出(売上÷仕入数) * 100]件数のセット
        If mintSiire <= 0 Or mintURI <= 0 Then
            ' Zero or negative totals blank the report rate, the same as at the group and detail
            ' levels.
            RlblSyoka.Text = ""
        Else
            ' Example: RtxtURI 500 against a purchase side of 1200 gives 0.41667 × 100 = 41.667,
            ' printed as "42%".
            RlblSyoka.Text = Format(CDec(mintURI / mintSiire) * 100, "0") & "%"
        End If
        '<算式変更(在庫数÷(売上数÷日数)> 2013/11/06
        '［商品化日数の算出(在庫数÷(売上数÷日数[販売期間の日数算出])）]
        If Val(Replace(gstrDate_S, "/", "")) = 0 Then  '期間のスタート指定がない場合
            ' No start date means no days figure on the report total either.
            rlblsyokaDay.Text = ""
        Else
            ' rtxtZAI99 less the report footer's "Ｂ品" stock.
            mintZAI99 = CInt(rtxtZAI99.Text) - mbin_ZAI
            ' Counts days with both start and end included. The end must not be before the start.
            mintMonth = CInt(DateDiff(DateInterval.Day, CDate(gstrDate_S), CDate(gstrDate_E))) + 1  '２ｹ月間＝月数２
            ' Example: if rtxtZAI99 equals the "Ｂ品" stock, mintZAI99 is 0 and the column is blank
            ' whatever the sales.
            If mintZAI99 <= 0 Or mintURI99 <= 0 Then      'Ｂ品在庫数を加算 '2017/10月余計な（商品区分４）とセットされてた！
                ' Blank on zero or negative stock or sales, as at the other two levels.
                rlblsyokaDay.Text = ""
            Else
                ' Stock divided by average daily sales, rounded to whole days.
                rlblsyokaDay.Text = Format(CDec(mintZAI99 / (mintURI99 / mintMonth)), "0")  'Ｂ品在庫数を加算
            End If
        End If

    End Sub

#Region "ActiveReports Designer generated code"
    ''' <summary>
    ''' Loads the layout before any handler can run. Every control field stays Nothing until
    ''' InitializeReport assigns it.
    ''' </summary>
    Public Sub New()
        ' The base constructor runs first. The field initialisers, including mintDitailMax reading
        ' gdtbMain.Rows.Count, run right after it and before InitializeReport.
        MyBase.New()
        ' Must come after MyBase.New so the loaded layout attaches to a fully built report object.
        InitializeReport()
    End Sub

    ''' <summary>
    ''' The sections are declared WithEvents so the Handles clauses attach the moment
    ''' InitializeReport assigns each field. Assigning a different object moves the handlers to it.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    ''' <summary>
    ''' Unlike the other sections, this one is Public, so code outside the class can reach it.
    ''' </summary>
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    ''' <summary>
    ''' GrpH1's Format event is handled by GrpH1_Format, which fills the product header from
    ''' gdtbHinban.
    ''' </summary>
    Private WithEvents GrpH1 As DataDynamics.ActiveReports.GroupHeader = Nothing
    ''' <summary>
    ''' GrpH2 has no Format handler in this class. Its only fetched controls are two lines and
    ''' lblCNAME.
    ''' </summary>
    Private WithEvents GrpH2 As DataDynamics.ActiveReports.GroupHeader = Nothing
    ''' <summary>
    ''' The detail section's Format event drives the per-row rate, days, bookmark and shading.
    ''' </summary>
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    ''' <summary>
    ''' GrpF2 has no handler here and no controls are fetched from it.
    ''' </summary>
    Private WithEvents GrpF2 As DataDynamics.ActiveReports.GroupFooter = Nothing
    ''' <summary>
    ''' GrpF1_Format recomputes the rate and days from this footer's text boxes.
    ''' </summary>
    Private WithEvents GrpF1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    ''' <summary>
    ''' ReportFooter_Format recomputes the rate and days one last time from this section's boxes.
    ''' </summary>
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private txtPage As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' DataInitialize sets this box's summary to run over the whole report.
    ''' </summary>
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Label14 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' PageHeader_Format fills this label with the raw start string on every page.
    ''' </summary>
    Private lblDate_S As DataDynamics.ActiveReports.Label
    Private Label19 As DataDynamics.ActiveReports.Label
    Private lblDate_E As DataDynamics.ActiveReports.Label
    Private Line2 As DataDynamics.ActiveReports.Line
    Private lblHU14 As DataDynamics.ActiveReports.Label
    Private Label8 As DataDynamics.ActiveReports.Label
    Private Label61 As DataDynamics.ActiveReports.Label
    Private lblDSori04 As DataDynamics.ActiveReports.Label
    Private lblDKaisyu04 As DataDynamics.ActiveReports.Label
    Private lblDSyouka04 As DataDynamics.ActiveReports.Label
    Private lblDZaiko04 As DataDynamics.ActiveReports.Label
    Private lblDHenpin04 As DataDynamics.ActiveReports.Label
    Private lblDUriage04 As DataDynamics.ActiveReports.Label
    Private lblDSiire04 As DataDynamics.ActiveReports.Label
    Private lblDSyoukaP04 As DataDynamics.ActiveReports.Label
    Private Label25 As DataDynamics.ActiveReports.Label
    Private Label26 As DataDynamics.ActiveReports.Label
    Private Label27 As DataDynamics.ActiveReports.Label
    Private Label28 As DataDynamics.ActiveReports.Label
    Private lblSiireNM As DataDynamics.ActiveReports.Label
    Private Label13 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Carries the maker from FetchData to GrpH1_Format. FetchData writes it and GrpH1_Format
    ''' parses it back with CInt.
    ''' </summary>
    Private lblHMAKER As DataDynamics.ActiveReports.Label
    Private Label37 As DataDynamics.ActiveReports.Label
    Private Label38 As DataDynamics.ActiveReports.Label
    Private Label39 As DataDynamics.ActiveReports.Label
    Private Label40 As DataDynamics.ActiveReports.Label
    Private lblHU01 As DataDynamics.ActiveReports.Label
    Private lblHZ01 As DataDynamics.ActiveReports.Label
    Private lblHU02 As DataDynamics.ActiveReports.Label
    Private lblHZ02 As DataDynamics.ActiveReports.Label
    Private lblHU03 As DataDynamics.ActiveReports.Label
    Private lblHZ03 As DataDynamics.ActiveReports.Label
    Private lblHU04 As DataDynamics.ActiveReports.Label
    Private lblHZ04 As DataDynamics.ActiveReports.Label
    Private lblHU05 As DataDynamics.ActiveReports.Label
    Private lblHZ05 As DataDynamics.ActiveReports.Label
    Private lblHU06 As DataDynamics.ActiveReports.Label
    Private lblHZ06 As DataDynamics.ActiveReports.Label
    Private lblHU07 As DataDynamics.ActiveReports.Label
    Private lblHZ07 As DataDynamics.ActiveReports.Label
    Private lblHU08 As DataDynamics.ActiveReports.Label
    Private lblHZ08 As DataDynamics.ActiveReports.Label
    Private lblHU09 As DataDynamics.ActiveReports.Label
    Private lblHZ09 As DataDynamics.ActiveReports.Label
    Private lblHU10 As DataDynamics.ActiveReports.Label
    Private lblHZ10 As DataDynamics.ActiveReports.Label
    Private lblHU11 As DataDynamics.ActiveReports.Label
    Private lblHZ11 As DataDynamics.ActiveReports.Label
    Private lblHU12 As DataDynamics.ActiveReports.Label
    Private lblHZ12 As DataDynamics.ActiveReports.Label
    Private lblHU13 As DataDynamics.ActiveReports.Label
    Private lblHZ13 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Besides naming store column 1, this heading is what the three Format handlers compare with
    ''' "Ｂ品" to find that column.
    ''' </summary>
    Private lblHT01 As DataDynamics.ActiveReports.Label
    Private lblHT02 As DataDynamics.ActiveReports.Label
    Private lblHT03 As DataDynamics.ActiveReports.Label
    Private lblHT04 As DataDynamics.ActiveReports.Label
    Private lblHT05 As DataDynamics.ActiveReports.Label
    Private lblHT06 As DataDynamics.ActiveReports.Label
    Private lblHT07 As DataDynamics.ActiveReports.Label
    Private lblHT08 As DataDynamics.ActiveReports.Label
    Private lblHT09 As DataDynamics.ActiveReports.Label
    Private lblHT10 As DataDynamics.ActiveReports.Label
    Private lblHT11 As DataDynamics.ActiveReports.Label
    Private lblHT12 As DataDynamics.ActiveReports.Label
    Private lblHT13 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Column 14's heading is fetched from the layout but never set by SubHead_Tenpo_Set.
    ''' </summary>
    Private lblHT14 As DataDynamics.ActiveReports.Label
    Private Label87 As DataDynamics.ActiveReports.Label
    Private Label88 As DataDynamics.ActiveReports.Label
    Private Label90 As DataDynamics.ActiveReports.Label
    Private Label As DataDynamics.ActiveReports.Label
    Private Label9 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' FetchData writes this label and GrpH1_Format reads it for the lookup. Detail_Format also
    ''' uses it for the bookmark.
    ''' </summary>
    Private lblHHINBAN As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Set by GrpH1_Format. Detail_Format reads it for the bookmark text.
    ''' </summary>
    Private lblHNAME As DataDynamics.ActiveReports.Label
    Private Label10 As DataDynamics.ActiveReports.Label
    Private Label11 As DataDynamics.ActiveReports.Label
    Private Label12 As DataDynamics.ActiveReports.Label
    Private lblHDATE As DataDynamics.ActiveReports.Label
    Private lblSDATE As DataDynamics.ActiveReports.Label
    Private lblLDATE As DataDynamics.ActiveReports.Label
    Private Label16 As DataDynamics.ActiveReports.Label
    Private Label17 As DataDynamics.ActiveReports.Label
    Private lblDkinNM As DataDynamics.ActiveReports.Label
    Private lblHTENPO As DataDynamics.ActiveReports.Label
    Private lblUKIN As DataDynamics.ActiveReports.Label
    Private lblDKIN As DataDynamics.ActiveReports.Label
    Private Label35 As DataDynamics.ActiveReports.Label
    Private Label36 As DataDynamics.ActiveReports.Label
    Private Label41 As DataDynamics.ActiveReports.Label
    Private Label42 As DataDynamics.ActiveReports.Label
    Private Label43 As DataDynamics.ActiveReports.Label
    Private Label46 As DataDynamics.ActiveReports.Label
    Private Label45 As DataDynamics.ActiveReports.Label
    Private Label44 As DataDynamics.ActiveReports.Label
    Private Line7 As DataDynamics.ActiveReports.Line
    Private Line8 As DataDynamics.ActiveReports.Line
    Private Line9 As DataDynamics.ActiveReports.Line
    Private Line10 As DataDynamics.ActiveReports.Line
    Private Line11 As DataDynamics.ActiveReports.Line
    Private Line12 As DataDynamics.ActiveReports.Line
    Private Line13 As DataDynamics.ActiveReports.Line
    Private Line14 As DataDynamics.ActiveReports.Line
    Private Line15 As DataDynamics.ActiveReports.Line
    Private Line16 As DataDynamics.ActiveReports.Line
    Private Line17 As DataDynamics.ActiveReports.Line
    Private Line18 As DataDynamics.ActiveReports.Line
    Private Line19 As DataDynamics.ActiveReports.Line
    Private Line20 As DataDynamics.ActiveReports.Line
    Private Line21 As DataDynamics.ActiveReports.Line
    Private Line32 As DataDynamics.ActiveReports.Line
    Private Line45 As DataDynamics.ActiveReports.Line
    Private Line46 As DataDynamics.ActiveReports.Line
    Private Line47 As DataDynamics.ActiveReports.Line
    Private Line48 As DataDynamics.ActiveReports.Line
    Private Line49 As DataDynamics.ActiveReports.Line
    Private Line53 As DataDynamics.ActiveReports.Line
    Private Line54 As DataDynamics.ActiveReports.Line
    Private Line56 As DataDynamics.ActiveReports.Line
    Private Line95 As DataDynamics.ActiveReports.Line
    Private Line96 As DataDynamics.ActiveReports.Line
    Private Line97 As DataDynamics.ActiveReports.Line
    Private Line98 As DataDynamics.ActiveReports.Line
    Private Line99 As DataDynamics.ActiveReports.Line
    Private Line100 As DataDynamics.ActiveReports.Line
    Private Line101 As DataDynamics.ActiveReports.Line
    Private Line102 As DataDynamics.ActiveReports.Line
    Private Line103 As DataDynamics.ActiveReports.Line
    Private Line104 As DataDynamics.ActiveReports.Line
    Private Line105 As DataDynamics.ActiveReports.Line
    Private Line106 As DataDynamics.ActiveReports.Line
    Private Line107 As DataDynamics.ActiveReports.Line
    Private Line108 As DataDynamics.ActiveReports.Line
    Private Line109 As DataDynamics.ActiveReports.Line
    Private Line110 As DataDynamics.ActiveReports.Line
    Private Line111 As DataDynamics.ActiveReports.Line
    Private Line113 As DataDynamics.ActiveReports.Line
    Private Line114 As DataDynamics.ActiveReports.Line
    Private Line115 As DataDynamics.ActiveReports.Line
    Private Line116 As DataDynamics.ActiveReports.Line
    Private Line117 As DataDynamics.ActiveReports.Line
    Private Line118 As DataDynamics.ActiveReports.Line
    Private Line119 As DataDynamics.ActiveReports.Line
    Private Line120 As DataDynamics.ActiveReports.Line
    Private Line121 As DataDynamics.ActiveReports.Line
    Private Line122 As DataDynamics.ActiveReports.Line
    Private Line123 As DataDynamics.ActiveReports.Line
    Private Line124 As DataDynamics.ActiveReports.Line
    Private Line125 As DataDynamics.ActiveReports.Line
    Private Line126 As DataDynamics.ActiveReports.Line
    Private Line128 As DataDynamics.ActiveReports.Line
    Private lblHZ14 As DataDynamics.ActiveReports.Label
    Private Line127 As DataDynamics.ActiveReports.Line
    Private Line33 As DataDynamics.ActiveReports.Line
    Private Line36 As DataDynamics.ActiveReports.Line
    Private Line34 As DataDynamics.ActiveReports.Line
    Private Line37 As DataDynamics.ActiveReports.Line
    Private Line40 As DataDynamics.ActiveReports.Line
    Private Line192 As DataDynamics.ActiveReports.Line
    Private Line193 As DataDynamics.ActiveReports.Line
    Private Line43 As DataDynamics.ActiveReports.Line
    Private Line41 As DataDynamics.ActiveReports.Line
    Private lblDSiire03 As DataDynamics.ActiveReports.Label
    Private lblDUriage03 As DataDynamics.ActiveReports.Label
    Private lblDHenpin03 As DataDynamics.ActiveReports.Label
    Private lblDZaiko03 As DataDynamics.ActiveReports.Label
    Private lblDSyouka03 As DataDynamics.ActiveReports.Label
    Private lblDSyoukaP03 As DataDynamics.ActiveReports.Label
    Private lblDKaisyu03 As DataDynamics.ActiveReports.Label
    Private lblDSori03 As DataDynamics.ActiveReports.Label
    Private lblDSiire02 As DataDynamics.ActiveReports.Label
    Private lblDUriage02 As DataDynamics.ActiveReports.Label
    Private lblDHenpin02 As DataDynamics.ActiveReports.Label
    Private lblDZaiko02 As DataDynamics.ActiveReports.Label
    Private lblDSyouka02 As DataDynamics.ActiveReports.Label
    Private lblDSyoukaP02 As DataDynamics.ActiveReports.Label
    Private lblDKaisyu02 As DataDynamics.ActiveReports.Label
    Private lblDSori02 As DataDynamics.ActiveReports.Label
    Private lblDSiire01 As DataDynamics.ActiveReports.Label
    Private lblDUriage01 As DataDynamics.ActiveReports.Label
    Private lblDHenpin01 As DataDynamics.ActiveReports.Label
    Private lblDZaiko01 As DataDynamics.ActiveReports.Label
    Private lblDSyouka01 As DataDynamics.ActiveReports.Label
    Private lblDSyoukaP01 As DataDynamics.ActiveReports.Label
    Private lblDKaisyu01 As DataDynamics.ActiveReports.Label
    Private lblDSori01 As DataDynamics.ActiveReports.Label
    Private Line191 As DataDynamics.ActiveReports.Line
    Private Line190 As DataDynamics.ActiveReports.Line
    Private Line189 As DataDynamics.ActiveReports.Line
    Private Line42 As DataDynamics.ActiveReports.Line
    Private Line38 As DataDynamics.ActiveReports.Line
    Private Line39 As DataDynamics.ActiveReports.Line
    Private Line194 As DataDynamics.ActiveReports.Line
    Private Line200 As DataDynamics.ActiveReports.Line
    Private Line201 As DataDynamics.ActiveReports.Line
    Private lblPTenpo1 As DataDynamics.ActiveReports.Label
    Private lblPTenpo2 As DataDynamics.ActiveReports.Label
    Private lblPTenpo3 As DataDynamics.ActiveReports.Label
    Private lblPTenpo4 As DataDynamics.ActiveReports.Label
    Private lblPUkin1 As DataDynamics.ActiveReports.Label
    Private lblPUkin2 As DataDynamics.ActiveReports.Label
    Private lblPUkin3 As DataDynamics.ActiveReports.Label
    Private lblPUkin4 As DataDynamics.ActiveReports.Label
    Private Line198 As DataDynamics.ActiveReports.Line
    Private Line197 As DataDynamics.ActiveReports.Line
    Private Line196 As DataDynamics.ActiveReports.Line
    Private Line199 As DataDynamics.ActiveReports.Line
    Private Line195 As DataDynamics.ActiveReports.Line
    Private Line202 As DataDynamics.ActiveReports.Line
    Private Line35 As DataDynamics.ActiveReports.Line
    Private Line203 As DataDynamics.ActiveReports.Line
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Line5 As DataDynamics.ActiveReports.Line
    Private lblCNAME As DataDynamics.ActiveReports.Label
    Private lbl_Ato As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Detail_Format writes the row's rate here, or leaves it blank.
    ''' </summary>
    Private lblSyoka As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Detail_Format writes the row's days figure here, or leaves it blank.
    ''' </summary>
    Private lblSyokaDay As DataDynamics.ActiveReports.Label
    Private lbl_Naka As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Parsed by Detail_Format as the row's total stock before the "Ｂ品" stock is taken off.
    ''' </summary>
    Private lblZAI99 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Parsed by Detail_Format as the sales figure for the days calculation.
    ''' </summary>
    Private lblURI99 As DataDynamics.ActiveReports.Label
    Private lbl_Mae As DataDynamics.ActiveReports.Label
    Private lblSNAME As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Parsed by Detail_Format as the purchase count, the first term of the purchase side.
    ''' </summary>
    Private lblSIR As DataDynamics.ActiveReports.Label
    Private lblIU01 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Parsed by Detail_Format when lblHT01 reads "Ｂ品". SubHead_Tenpo_Set hides it when there is no
    ''' first store.
    ''' </summary>
    Private lblIZ01 As DataDynamics.ActiveReports.Label
    Private lblIU02 As DataDynamics.ActiveReports.Label
    Private lblIZ02 As DataDynamics.ActiveReports.Label
    Private lblIU03 As DataDynamics.ActiveReports.Label
    Private lblIZ03 As DataDynamics.ActiveReports.Label
    Private lblIU04 As DataDynamics.ActiveReports.Label
    Private lblIZ04 As DataDynamics.ActiveReports.Label
    Private lblIU05 As DataDynamics.ActiveReports.Label
    Private lblIZ05 As DataDynamics.ActiveReports.Label
    Private lblIU06 As DataDynamics.ActiveReports.Label
    Private lblIZ06 As DataDynamics.ActiveReports.Label
    Private lblIU07 As DataDynamics.ActiveReports.Label
    Private lblIZ07 As DataDynamics.ActiveReports.Label
    Private lblIU08 As DataDynamics.ActiveReports.Label
    Private lblIZ08 As DataDynamics.ActiveReports.Label
    Private lblIU09 As DataDynamics.ActiveReports.Label
    Private lblIZ09 As DataDynamics.ActiveReports.Label
    Private lblIU10 As DataDynamics.ActiveReports.Label
    Private lblIZ10 As DataDynamics.ActiveReports.Label
    Private lblIU11 As DataDynamics.ActiveReports.Label
    Private lblIZ11 As DataDynamics.ActiveReports.Label
    Private lblIU12 As DataDynamics.ActiveReports.Label
    Private lblIZ12 As DataDynamics.ActiveReports.Label
    Private lblIU13 As DataDynamics.ActiveReports.Label
    Private lblIZ13 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Parsed by Detail_Format as the sales count for the rate.
    ''' </summary>
    Private lblURI As DataDynamics.ActiveReports.Label
    Private Line3 As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' Parsed by Detail_Format and added into the purchase side.
    ''' </summary>
    Private lblHEN As DataDynamics.ActiveReports.Label
    Private Line4 As DataDynamics.ActiveReports.Line
    Private Line6 As DataDynamics.ActiveReports.Line
    Private Line50 As DataDynamics.ActiveReports.Line
    Private Line51 As DataDynamics.ActiveReports.Line
    Private Line52 As DataDynamics.ActiveReports.Line
    Private Line55 As DataDynamics.ActiveReports.Line
    Private Line63 As DataDynamics.ActiveReports.Line
    Private Line64 As DataDynamics.ActiveReports.Line
    Private Line65 As DataDynamics.ActiveReports.Line
    Private Line66 As DataDynamics.ActiveReports.Line
    Private Line67 As DataDynamics.ActiveReports.Line
    Private Line68 As DataDynamics.ActiveReports.Line
    Private Line69 As DataDynamics.ActiveReports.Line
    Private Line70 As DataDynamics.ActiveReports.Line
    Private Line71 As DataDynamics.ActiveReports.Line
    Private Line72 As DataDynamics.ActiveReports.Line
    Private Line73 As DataDynamics.ActiveReports.Line
    Private Line74 As DataDynamics.ActiveReports.Line
    Private Line75 As DataDynamics.ActiveReports.Line
    Private Line76 As DataDynamics.ActiveReports.Line
    Private Line77 As DataDynamics.ActiveReports.Line
    Private Line78 As DataDynamics.ActiveReports.Line
    Private Line79 As DataDynamics.ActiveReports.Line
    Private Line80 As DataDynamics.ActiveReports.Line
    Private Line81 As DataDynamics.ActiveReports.Line
    Private Line82 As DataDynamics.ActiveReports.Line
    Private Line83 As DataDynamics.ActiveReports.Line
    Private Line84 As DataDynamics.ActiveReports.Line
    Private Line85 As DataDynamics.ActiveReports.Line
    Private Line86 As DataDynamics.ActiveReports.Line
    Private Line87 As DataDynamics.ActiveReports.Line
    Private Line88 As DataDynamics.ActiveReports.Line
    Private Line89 As DataDynamics.ActiveReports.Line
    Private Line90 As DataDynamics.ActiveReports.Line
    Private Line91 As DataDynamics.ActiveReports.Line
    Private Line92 As DataDynamics.ActiveReports.Line
    Private Line129 As DataDynamics.ActiveReports.Line
    Private Line93 As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' Parsed by Detail_Format and added into the purchase side.
    ''' </summary>
    Private lblFuri As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Parsed only in a statement whose result is replaced before use.
    ''' </summary>
    Private lblBZaiko As DataDynamics.ActiveReports.Label
    Private lbl_GTotal As DataDynamics.ActiveReports.Label
    Private glblSyokaDay As DataDynamics.ActiveReports.Label
    Private GlblSyoka As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' GrpF1_Format parses this box as the group's sales for the rate.
    ''' </summary>
    Private GtxtURI As DataDynamics.ActiveReports.TextBox
    Private TxtZAI02 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' GrpF1_Format reads this box when column 1 is "Ｂ品". SubHead_Tenpo_Set sets its visibility.
    ''' </summary>
    Private TxtZAI01 As DataDynamics.ActiveReports.TextBox
    Private txtURI02 As DataDynamics.ActiveReports.TextBox
    Private txtURI03 As DataDynamics.ActiveReports.TextBox
    Private TxtZAI03 As DataDynamics.ActiveReports.TextBox
    Private txtURI04 As DataDynamics.ActiveReports.TextBox
    Private TxtZAI04 As DataDynamics.ActiveReports.TextBox
    Private txtURI05 As DataDynamics.ActiveReports.TextBox
    Private TxtZAI05 As DataDynamics.ActiveReports.TextBox
    Private txtURI06 As DataDynamics.ActiveReports.TextBox
    Private TxtZAI06 As DataDynamics.ActiveReports.TextBox
    Private txtURI07 As DataDynamics.ActiveReports.TextBox
    Private TxtZAI07 As DataDynamics.ActiveReports.TextBox
    Private txtURI08 As DataDynamics.ActiveReports.TextBox
    Private TxtZAI08 As DataDynamics.ActiveReports.TextBox
    Private txtURI09 As DataDynamics.ActiveReports.TextBox
    Private TxtZAI09 As DataDynamics.ActiveReports.TextBox
    Private txtURI10 As DataDynamics.ActiveReports.TextBox
    Private TxtZAI10 As DataDynamics.ActiveReports.TextBox
    Private txtURI11 As DataDynamics.ActiveReports.TextBox
    Private TxtZAI11 As DataDynamics.ActiveReports.TextBox
    Private txtURI12 As DataDynamics.ActiveReports.TextBox
    Private TxtZAI12 As DataDynamics.ActiveReports.TextBox
    Private txtURI13 As DataDynamics.ActiveReports.TextBox
    Private TxtZAI13 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' GrpF1_Format reads this box as the group's sales for the days figure.
    ''' </summary>
    Private TextBox29 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' GrpF1_Format reads this box as the group's total stock.
    ''' </summary>
    Private gtxtZAI99 As DataDynamics.ActiveReports.TextBox
    Private Label54 As DataDynamics.ActiveReports.Label
    Private txtURI01 As DataDynamics.ActiveReports.TextBox
    Private TextBox As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' GrpF1_Format reads this box as the group's purchase count.
    ''' </summary>
    Private GtxtSIR As DataDynamics.ActiveReports.TextBox
    Private GtxtHEN As DataDynamics.ActiveReports.TextBox
    Private Line As DataDynamics.ActiveReports.Line
    Private Line44 As DataDynamics.ActiveReports.Line
    Private Line59 As DataDynamics.ActiveReports.Line
    Private Line60 As DataDynamics.ActiveReports.Line
    Private Line61 As DataDynamics.ActiveReports.Line
    Private Line62 As DataDynamics.ActiveReports.Line
    Private Line22 As DataDynamics.ActiveReports.Line
    Private Line23 As DataDynamics.ActiveReports.Line
    Private Line24 As DataDynamics.ActiveReports.Line
    Private Line25 As DataDynamics.ActiveReports.Line
    Private Line26 As DataDynamics.ActiveReports.Line
    Private Line27 As DataDynamics.ActiveReports.Line
    Private Line28 As DataDynamics.ActiveReports.Line
    Private Line29 As DataDynamics.ActiveReports.Line
    Private Line30 As DataDynamics.ActiveReports.Line
    Private Line31 As DataDynamics.ActiveReports.Line
    Private Line130 As DataDynamics.ActiveReports.Line
    Private Line131 As DataDynamics.ActiveReports.Line
    Private Line132 As DataDynamics.ActiveReports.Line
    Private Line133 As DataDynamics.ActiveReports.Line
    Private Line134 As DataDynamics.ActiveReports.Line
    Private Line135 As DataDynamics.ActiveReports.Line
    Private Line136 As DataDynamics.ActiveReports.Line
    Private Line137 As DataDynamics.ActiveReports.Line
    Private Line138 As DataDynamics.ActiveReports.Line
    Private Line139 As DataDynamics.ActiveReports.Line
    Private Line140 As DataDynamics.ActiveReports.Line
    Private Line141 As DataDynamics.ActiveReports.Line
    Private Line142 As DataDynamics.ActiveReports.Line
    Private Line143 As DataDynamics.ActiveReports.Line
    Private Line144 As DataDynamics.ActiveReports.Line
    Private Line145 As DataDynamics.ActiveReports.Line
    Private Line57 As DataDynamics.ActiveReports.Line
    Private Line58 As DataDynamics.ActiveReports.Line
    Private Line179 As DataDynamics.ActiveReports.Line
    Private Line180 As DataDynamics.ActiveReports.Line
    Private Line184 As DataDynamics.ActiveReports.Line
    Private Line186 As DataDynamics.ActiveReports.Line
    Private Line94 As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' GrpF1_Format adds this box into the group's purchase side.
    ''' </summary>
    Private GtxtFuri As DataDynamics.ActiveReports.TextBox
    Private GtxtBZaiko As DataDynamics.ActiveReports.TextBox
    Private rlblsyokaDay As DataDynamics.ActiveReports.Label
    Private RlblSyoka As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' ReportFooter_Format reads this box as the report's sales for the rate.
    ''' </summary>
    Private RtxtURI As DataDynamics.ActiveReports.TextBox
    Private gTxtZAI02 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Lives in ReportFooter despite its g prefix. ReportFooter_Format reads it when column 1 is
    ''' "Ｂ品".
    ''' </summary>
    Private gTxtZAI01 As DataDynamics.ActiveReports.TextBox
    Private gtxtURI02 As DataDynamics.ActiveReports.TextBox
    Private gtxtURI03 As DataDynamics.ActiveReports.TextBox
    Private gTxtZAI03 As DataDynamics.ActiveReports.TextBox
    Private gtxtURI04 As DataDynamics.ActiveReports.TextBox
    Private gTxtZAI04 As DataDynamics.ActiveReports.TextBox
    Private gtxtURI05 As DataDynamics.ActiveReports.TextBox
    Private gTxtZAI05 As DataDynamics.ActiveReports.TextBox
    Private gtxtURI06 As DataDynamics.ActiveReports.TextBox
    Private gTxtZAI06 As DataDynamics.ActiveReports.TextBox
    Private gtxtURI07 As DataDynamics.ActiveReports.TextBox
    Private gTxtZAI07 As DataDynamics.ActiveReports.TextBox
    Private gtxtURI08 As DataDynamics.ActiveReports.TextBox
    Private gTxtZAI08 As DataDynamics.ActiveReports.TextBox
    Private gtxtURI09 As DataDynamics.ActiveReports.TextBox
    Private gTxtZAI09 As DataDynamics.ActiveReports.TextBox
    Private gtxtURI10 As DataDynamics.ActiveReports.TextBox
    Private gTxtZAI10 As DataDynamics.ActiveReports.TextBox
    Private gtxtURI11 As DataDynamics.ActiveReports.TextBox
    Private gTxtZAI11 As DataDynamics.ActiveReports.TextBox
    Private gtxtURI12 As DataDynamics.ActiveReports.TextBox
    Private gTxtZAI12 As DataDynamics.ActiveReports.TextBox
    Private gtxtURI13 As DataDynamics.ActiveReports.TextBox
    Private gTxtZAI13 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' ReportFooter_Format reads this box as the report's sales for the days figure.
    ''' </summary>
    Private TextBox28 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' ReportFooter_Format reads this box as the report's total stock.
    ''' </summary>
    Private rtxtZAI99 As DataDynamics.ActiveReports.TextBox
    Private Label15 As DataDynamics.ActiveReports.Label
    Private gtxtURI01 As DataDynamics.ActiveReports.TextBox
    Private TextBox33 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' ReportFooter_Format reads this box as the report's purchase count.
    ''' </summary>
    Private RtxtSIR As DataDynamics.ActiveReports.TextBox
    Private RtxtHEN As DataDynamics.ActiveReports.TextBox
    Private Line146 As DataDynamics.ActiveReports.Line
    Private Line147 As DataDynamics.ActiveReports.Line
    Private Line148 As DataDynamics.ActiveReports.Line
    Private Line149 As DataDynamics.ActiveReports.Line
    Private Line150 As DataDynamics.ActiveReports.Line
    Private Line151 As DataDynamics.ActiveReports.Line
    Private Line152 As DataDynamics.ActiveReports.Line
    Private Line153 As DataDynamics.ActiveReports.Line
    Private Line154 As DataDynamics.ActiveReports.Line
    Private Line155 As DataDynamics.ActiveReports.Line
    Private Line156 As DataDynamics.ActiveReports.Line
    Private Line157 As DataDynamics.ActiveReports.Line
    Private Line158 As DataDynamics.ActiveReports.Line
    Private Line159 As DataDynamics.ActiveReports.Line
    Private Line160 As DataDynamics.ActiveReports.Line
    Private Line161 As DataDynamics.ActiveReports.Line
    Private Line162 As DataDynamics.ActiveReports.Line
    Private Line163 As DataDynamics.ActiveReports.Line
    Private Line164 As DataDynamics.ActiveReports.Line
    Private Line165 As DataDynamics.ActiveReports.Line
    Private Line166 As DataDynamics.ActiveReports.Line
    Private Line167 As DataDynamics.ActiveReports.Line
    Private Line168 As DataDynamics.ActiveReports.Line
    Private Line169 As DataDynamics.ActiveReports.Line
    Private Line170 As DataDynamics.ActiveReports.Line
    Private Line171 As DataDynamics.ActiveReports.Line
    Private Line172 As DataDynamics.ActiveReports.Line
    Private Line173 As DataDynamics.ActiveReports.Line
    Private Line174 As DataDynamics.ActiveReports.Line
    Private Line175 As DataDynamics.ActiveReports.Line
    Private Line176 As DataDynamics.ActiveReports.Line
    Private Line177 As DataDynamics.ActiveReports.Line
    Private Line178 As DataDynamics.ActiveReports.Line
    Private Line181 As DataDynamics.ActiveReports.Line
    Private Line182 As DataDynamics.ActiveReports.Line
    Private Line183 As DataDynamics.ActiveReports.Line
    Private Line185 As DataDynamics.ActiveReports.Line
    Private Line187 As DataDynamics.ActiveReports.Line
    Private Line112 As DataDynamics.ActiveReports.Line
    Private Line188 As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' ReportFooter_Format adds this box into the report's purchase side.
    ''' </summary>
    Private RtxtFuri As DataDynamics.ActiveReports.TextBox
    Private RtxtBzaiko As DataDynamics.ActiveReports.TextBox

    ''' <summary>
    ''' Assigns every section field first and then every control field, because each control is
    ''' fetched through its section field. Any Format handler that touches a control depends on this
    ''' having run.
    ''' </summary>
    Public Sub InitializeReport()
        ' The layout is an embedded resource found by this name. Renaming the namespace or the
        ' .rpx file without changing this string makes loading fail.
        LoadLayout(Me.GetType, "LP2546.RptLP2546_Out.rpx")
        ' Sections are looked up by name, so the section names in the layout must match these
        ' strings.
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        ' The CType casts throw if a section name in the layout belongs to a different section
        ' type.
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GrpH1 = CType(Me.Sections("GrpH1"), DataDynamics.ActiveReports.GroupHeader)
        Me.GrpH2 = CType(Me.Sections("GrpH2"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GrpF2 = CType(Me.Sections("GrpF2"), DataDynamics.ActiveReports.GroupFooter)
        Me.GrpF1 = CType(Me.Sections("GrpF1"), DataDynamics.ActiveReports.GroupFooter)
        ' PageFooter and ReportHeader are assigned, but none of their controls are fetched here.
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' Each control is taken by its position in its section's Controls collection. Adding,
        ' removing or reordering controls in the layout shifts these indexes. A Label index that
        ' lands on a Line throws on the cast, while two controls of the same type swap places
        ' without any error.
        Me.txtHead = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.TextBox)
        ' PageHeader controls take indexes 0 to 16. The last one, index 16, is Line2.
        Me.Label1 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
        Me.txtPage = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        Me.Label14 = CType(Me.PageHeader.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblDate_S = CType(Me.PageHeader.Controls(13), DataDynamics.ActiveReports.Label)
        Me.Label19 = CType(Me.PageHeader.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblDate_E = CType(Me.PageHeader.Controls(15), DataDynamics.ActiveReports.Label)
        Me.Line2 = CType(Me.PageHeader.Controls(16), DataDynamics.ActiveReports.Line)
        ' Indexes restart at 0 for each section. GrpH1 runs from 0 to 204, the largest section
        ' fetched here.
        Me.lblHU14 = CType(Me.GrpH1.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label8 = CType(Me.GrpH1.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label61 = CType(Me.GrpH1.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblDSori04 = CType(Me.GrpH1.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblDKaisyu04 = CType(Me.GrpH1.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblDSyouka04 = CType(Me.GrpH1.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblDZaiko04 = CType(Me.GrpH1.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblDHenpin04 = CType(Me.GrpH1.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblDUriage04 = CType(Me.GrpH1.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblDSiire04 = CType(Me.GrpH1.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblDSyoukaP04 = CType(Me.GrpH1.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label25 = CType(Me.GrpH1.Controls(11), DataDynamics.ActiveReports.Label)
        Me.Label26 = CType(Me.GrpH1.Controls(12), DataDynamics.ActiveReports.Label)
        Me.Label27 = CType(Me.GrpH1.Controls(13), DataDynamics.ActiveReports.Label)
        Me.Label28 = CType(Me.GrpH1.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblSiireNM = CType(Me.GrpH1.Controls(15), DataDynamics.ActiveReports.Label)
        Me.Label13 = CType(Me.GrpH1.Controls(16), DataDynamics.ActiveReports.Label)
        ' lblHMAKER at index 17 is one of the controls the handlers rely on, so a layout edit that
        ' moves it breaks the header lookup.
        Me.lblHMAKER = CType(Me.GrpH1.Controls(17), DataDynamics.ActiveReports.Label)
        Me.Label37 = CType(Me.GrpH1.Controls(18), DataDynamics.ActiveReports.Label)
        Me.Label38 = CType(Me.GrpH1.Controls(19), DataDynamics.ActiveReports.Label)
        Me.Label39 = CType(Me.GrpH1.Controls(20), DataDynamics.ActiveReports.Label)
        Me.Label40 = CType(Me.GrpH1.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lblHU01 = CType(Me.GrpH1.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lblHZ01 = CType(Me.GrpH1.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lblHU02 = CType(Me.GrpH1.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lblHZ02 = CType(Me.GrpH1.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lblHU03 = CType(Me.GrpH1.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lblHZ03 = CType(Me.GrpH1.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lblHU04 = CType(Me.GrpH1.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lblHZ04 = CType(Me.GrpH1.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lblHU05 = CType(Me.GrpH1.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lblHZ05 = CType(Me.GrpH1.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lblHU06 = CType(Me.GrpH1.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lblHZ06 = CType(Me.GrpH1.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lblHU07 = CType(Me.GrpH1.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lblHZ07 = CType(Me.GrpH1.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lblHU08 = CType(Me.GrpH1.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lblHZ08 = CType(Me.GrpH1.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lblHU09 = CType(Me.GrpH1.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lblHZ09 = CType(Me.GrpH1.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lblHU10 = CType(Me.GrpH1.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lblHZ10 = CType(Me.GrpH1.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lblHU11 = CType(Me.GrpH1.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lblHZ11 = CType(Me.GrpH1.Controls(43), DataDynamics.ActiveReports.Label)
        Me.lblHU12 = CType(Me.GrpH1.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lblHZ12 = CType(Me.GrpH1.Controls(45), DataDynamics.ActiveReports.Label)
        Me.lblHU13 = CType(Me.GrpH1.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lblHZ13 = CType(Me.GrpH1.Controls(47), DataDynamics.ActiveReports.Label)
        ' The thirteen headings sit at indexes 48 to 60. lblHT14, at 61, is assigned but never
        ' written by SubHead_Tenpo_Set.
        Me.lblHT01 = CType(Me.GrpH1.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lblHT02 = CType(Me.GrpH1.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lblHT03 = CType(Me.GrpH1.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lblHT04 = CType(Me.GrpH1.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lblHT05 = CType(Me.GrpH1.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lblHT06 = CType(Me.GrpH1.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lblHT07 = CType(Me.GrpH1.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lblHT08 = CType(Me.GrpH1.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lblHT09 = CType(Me.GrpH1.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lblHT10 = CType(Me.GrpH1.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lblHT11 = CType(Me.GrpH1.Controls(58), DataDynamics.ActiveReports.Label)
        Me.lblHT12 = CType(Me.GrpH1.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lblHT13 = CType(Me.GrpH1.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lblHT14 = CType(Me.GrpH1.Controls(61), DataDynamics.ActiveReports.Label)
        Me.Label87 = CType(Me.GrpH1.Controls(62), DataDynamics.ActiveReports.Label)
        Me.Label88 = CType(Me.GrpH1.Controls(63), DataDynamics.ActiveReports.Label)
        Me.Label90 = CType(Me.GrpH1.Controls(64), DataDynamics.ActiveReports.Label)
        ' A field named Label is assigned here like any other. It is not read by any handler in
        ' this class.
        Me.Label = CType(Me.GrpH1.Controls(65), DataDynamics.ActiveReports.Label)
        Me.Label9 = CType(Me.GrpH1.Controls(66), DataDynamics.ActiveReports.Label)
        ' lblHHINBAN and lblHNAME are at 67 and 68 and are used by FetchData, GrpH1_Format and
        ' Detail_Format.
        Me.lblHHINBAN = CType(Me.GrpH1.Controls(67), DataDynamics.ActiveReports.Label)
        Me.lblHNAME = CType(Me.GrpH1.Controls(68), DataDynamics.ActiveReports.Label)
        Me.Label10 = CType(Me.GrpH1.Controls(69), DataDynamics.ActiveReports.Label)
        Me.Label11 = CType(Me.GrpH1.Controls(70), DataDynamics.ActiveReports.Label)
        Me.Label12 = CType(Me.GrpH1.Controls(71), DataDynamics.ActiveReports.Label)
        Me.lblHDATE = CType(Me.GrpH1.Controls(72), DataDynamics.ActiveReports.Label)
        Me.lblSDATE = CType(Me.GrpH1.Controls(73), DataDynamics.ActiveReports.Label)
        Me.lblLDATE = CType(Me.GrpH1.Controls(74), DataDynamics.ActiveReports.Label)
        Me.Label16 = CType(Me.GrpH1.Controls(75), DataDynamics.ActiveReports.Label)
        Me.Label17 = CType(Me.GrpH1.Controls(76), DataDynamics.ActiveReports.Label)
        Me.lblDkinNM = CType(Me.GrpH1.Controls(77), DataDynamics.ActiveReports.Label)
        Me.lblHTENPO = CType(Me.GrpH1.Controls(78), DataDynamics.ActiveReports.Label)
        Me.lblUKIN = CType(Me.GrpH1.Controls(79), DataDynamics.ActiveReports.Label)
        Me.lblDKIN = CType(Me.GrpH1.Controls(80), DataDynamics.ActiveReports.Label)
        Me.Label35 = CType(Me.GrpH1.Controls(81), DataDynamics.ActiveReports.Label)
        Me.Label36 = CType(Me.GrpH1.Controls(82), DataDynamics.ActiveReports.Label)
        Me.Label41 = CType(Me.GrpH1.Controls(83), DataDynamics.ActiveReports.Label)
        Me.Label42 = CType(Me.GrpH1.Controls(84), DataDynamics.ActiveReports.Label)
        Me.Label43 = CType(Me.GrpH1.Controls(85), DataDynamics.ActiveReports.Label)
        Me.Label46 = CType(Me.GrpH1.Controls(86), DataDynamics.ActiveReports.Label)
        Me.Label45 = CType(Me.GrpH1.Controls(87), DataDynamics.ActiveReports.Label)
        Me.Label44 = CType(Me.GrpH1.Controls(88), DataDynamics.ActiveReports.Label)
        Me.Line7 = CType(Me.GrpH1.Controls(89), DataDynamics.ActiveReports.Line)
        Me.Line8 = CType(Me.GrpH1.Controls(90), DataDynamics.ActiveReports.Line)
        Me.Line9 = CType(Me.GrpH1.Controls(91), DataDynamics.ActiveReports.Line)
        Me.Line10 = CType(Me.GrpH1.Controls(92), DataDynamics.ActiveReports.Line)
        Me.Line11 = CType(Me.GrpH1.Controls(93), DataDynamics.ActiveReports.Line)
        Me.Line12 = CType(Me.GrpH1.Controls(94), DataDynamics.ActiveReports.Line)
        Me.Line13 = CType(Me.GrpH1.Controls(95), DataDynamics.ActiveReports.Line)
        Me.Line14 = CType(Me.GrpH1.Controls(96), DataDynamics.ActiveReports.Line)
        Me.Line15 = CType(Me.GrpH1.Controls(97), DataDynamics.ActiveReports.Line)
        Me.Line16 = CType(Me.GrpH1.Controls(98), DataDynamics.ActiveReports.Line)
        Me.Line17 = CType(Me.GrpH1.Controls(99), DataDynamics.ActiveReports.Line)
        Me.Line18 = CType(Me.GrpH1.Controls(100), DataDynamics.ActiveReports.Line)
        Me.Line19 = CType(Me.GrpH1.Controls(101), DataDynamics.ActiveReports.Line)
        Me.Line20 = CType(Me.GrpH1.Controls(102), DataDynamics.ActiveReports.Line)
        Me.Line21 = CType(Me.GrpH1.Controls(103), DataDynamics.ActiveReports.Line)
        Me.Line32 = CType(Me.GrpH1.Controls(104), DataDynamics.ActiveReports.Line)
        Me.Line45 = CType(Me.GrpH1.Controls(105), DataDynamics.ActiveReports.Line)
        Me.Line46 = CType(Me.GrpH1.Controls(106), DataDynamics.ActiveReports.Line)
        Me.Line47 = CType(Me.GrpH1.Controls(107), DataDynamics.ActiveReports.Line)
        Me.Line48 = CType(Me.GrpH1.Controls(108), DataDynamics.ActiveReports.Line)
        Me.Line49 = CType(Me.GrpH1.Controls(109), DataDynamics.ActiveReports.Line)
        Me.Line53 = CType(Me.GrpH1.Controls(110), DataDynamics.ActiveReports.Line)
        Me.Line54 = CType(Me.GrpH1.Controls(111), DataDynamics.ActiveReports.Line)
        Me.Line56 = CType(Me.GrpH1.Controls(112), DataDynamics.ActiveReports.Line)
        Me.Line95 = CType(Me.GrpH1.Controls(113), DataDynamics.ActiveReports.Line)
        Me.Line96 = CType(Me.GrpH1.Controls(114), DataDynamics.ActiveReports.Line)
        Me.Line97 = CType(Me.GrpH1.Controls(115), DataDynamics.ActiveReports.Line)
        Me.Line98 = CType(Me.GrpH1.Controls(116), DataDynamics.ActiveReports.Line)
        Me.Line99 = CType(Me.GrpH1.Controls(117), DataDynamics.ActiveReports.Line)
        Me.Line100 = CType(Me.GrpH1.Controls(118), DataDynamics.ActiveReports.Line)
        Me.Line101 = CType(Me.GrpH1.Controls(119), DataDynamics.ActiveReports.Line)
        Me.Line102 = CType(Me.GrpH1.Controls(120), DataDynamics.ActiveReports.Line)
        Me.Line103 = CType(Me.GrpH1.Controls(121), DataDynamics.ActiveReports.Line)
        Me.Line104 = CType(Me.GrpH1.Controls(122), DataDynamics.ActiveReports.Line)
        Me.Line105 = CType(Me.GrpH1.Controls(123), DataDynamics.ActiveReports.Line)
        Me.Line106 = CType(Me.GrpH1.Controls(124), DataDynamics.ActiveReports.Line)
        Me.Line107 = CType(Me.GrpH1.Controls(125), DataDynamics.ActiveReports.Line)
        Me.Line108 = CType(Me.GrpH1.Controls(126), DataDynamics.ActiveReports.Line)
        Me.Line109 = CType(Me.GrpH1.Controls(127), DataDynamics.ActiveReports.Line)
        Me.Line110 = CType(Me.GrpH1.Controls(128), DataDynamics.ActiveReports.Line)
        Me.Line111 = CType(Me.GrpH1.Controls(129), DataDynamics.ActiveReports.Line)
        Me.Line113 = CType(Me.GrpH1.Controls(130), DataDynamics.ActiveReports.Line)
        Me.Line114 = CType(Me.GrpH1.Controls(131), DataDynamics.ActiveReports.Line)
        Me.Line115 = CType(Me.GrpH1.Controls(132), DataDynamics.ActiveReports.Line)
        Me.Line116 = CType(Me.GrpH1.Controls(133), DataDynamics.ActiveReports.Line)
        Me.Line117 = CType(Me.GrpH1.Controls(134), DataDynamics.ActiveReports.Line)
        Me.Line118 = CType(Me.GrpH1.Controls(135), DataDynamics.ActiveReports.Line)
        Me.Line119 = CType(Me.GrpH1.Controls(136), DataDynamics.ActiveReports.Line)
        Me.Line120 = CType(Me.GrpH1.Controls(137), DataDynamics.ActiveReports.Line)
        Me.Line121 = CType(Me.GrpH1.Controls(138), DataDynamics.ActiveReports.Line)
        Me.Line122 = CType(Me.GrpH1.Controls(139), DataDynamics.ActiveReports.Line)
        Me.Line123 = CType(Me.GrpH1.Controls(140), DataDynamics.ActiveReports.Line)
        Me.Line124 = CType(Me.GrpH1.Controls(141), DataDynamics.ActiveReports.Line)
        Me.Line125 = CType(Me.GrpH1.Controls(142), DataDynamics.ActiveReports.Line)
        Me.Line126 = CType(Me.GrpH1.Controls(143), DataDynamics.ActiveReports.Line)
        Me.Line128 = CType(Me.GrpH1.Controls(144), DataDynamics.ActiveReports.Line)
        ' A Label sits at index 145 among the GrpH1 lines, so the casts on either side are Line
        ' and this one must stay a Label.
        Me.lblHZ14 = CType(Me.GrpH1.Controls(145), DataDynamics.ActiveReports.Label)
        Me.Line127 = CType(Me.GrpH1.Controls(146), DataDynamics.ActiveReports.Line)
        Me.Line33 = CType(Me.GrpH1.Controls(147), DataDynamics.ActiveReports.Line)
        Me.Line36 = CType(Me.GrpH1.Controls(148), DataDynamics.ActiveReports.Line)
        Me.Line34 = CType(Me.GrpH1.Controls(149), DataDynamics.ActiveReports.Line)
        Me.Line37 = CType(Me.GrpH1.Controls(150), DataDynamics.ActiveReports.Line)
        Me.Line40 = CType(Me.GrpH1.Controls(151), DataDynamics.ActiveReports.Line)
        Me.Line192 = CType(Me.GrpH1.Controls(152), DataDynamics.ActiveReports.Line)
        Me.Line193 = CType(Me.GrpH1.Controls(153), DataDynamics.ActiveReports.Line)
        Me.Line43 = CType(Me.GrpH1.Controls(154), DataDynamics.ActiveReports.Line)
        Me.Line41 = CType(Me.GrpH1.Controls(155), DataDynamics.ActiveReports.Line)
        Me.lblDSiire03 = CType(Me.GrpH1.Controls(156), DataDynamics.ActiveReports.Label)
        Me.lblDUriage03 = CType(Me.GrpH1.Controls(157), DataDynamics.ActiveReports.Label)
        Me.lblDHenpin03 = CType(Me.GrpH1.Controls(158), DataDynamics.ActiveReports.Label)
        Me.lblDZaiko03 = CType(Me.GrpH1.Controls(159), DataDynamics.ActiveReports.Label)
        Me.lblDSyouka03 = CType(Me.GrpH1.Controls(160), DataDynamics.ActiveReports.Label)
        Me.lblDSyoukaP03 = CType(Me.GrpH1.Controls(161), DataDynamics.ActiveReports.Label)
        Me.lblDKaisyu03 = CType(Me.GrpH1.Controls(162), DataDynamics.ActiveReports.Label)
        Me.lblDSori03 = CType(Me.GrpH1.Controls(163), DataDynamics.ActiveReports.Label)
        Me.lblDSiire02 = CType(Me.GrpH1.Controls(164), DataDynamics.ActiveReports.Label)
        Me.lblDUriage02 = CType(Me.GrpH1.Controls(165), DataDynamics.ActiveReports.Label)
        Me.lblDHenpin02 = CType(Me.GrpH1.Controls(166), DataDynamics.ActiveReports.Label)
        Me.lblDZaiko02 = CType(Me.GrpH1.Controls(167), DataDynamics.ActiveReports.Label)
        Me.lblDSyouka02 = CType(Me.GrpH1.Controls(168), DataDynamics.ActiveReports.Label)
        Me.lblDSyoukaP02 = CType(Me.GrpH1.Controls(169), DataDynamics.ActiveReports.Label)
        Me.lblDKaisyu02 = CType(Me.GrpH1.Controls(170), DataDynamics.ActiveReports.Label)
        Me.lblDSori02 = CType(Me.GrpH1.Controls(171), DataDynamics.ActiveReports.Label)
        Me.lblDSiire01 = CType(Me.GrpH1.Controls(172), DataDynamics.ActiveReports.Label)
        Me.lblDUriage01 = CType(Me.GrpH1.Controls(173), DataDynamics.ActiveReports.Label)
        Me.lblDHenpin01 = CType(Me.GrpH1.Controls(174), DataDynamics.ActiveReports.Label)
        Me.lblDZaiko01 = CType(Me.GrpH1.Controls(175), DataDynamics.ActiveReports.Label)
        Me.lblDSyouka01 = CType(Me.GrpH1.Controls(176), DataDynamics.ActiveReports.Label)
        Me.lblDSyoukaP01 = CType(Me.GrpH1.Controls(177), DataDynamics.ActiveReports.Label)
        Me.lblDKaisyu01 = CType(Me.GrpH1.Controls(178), DataDynamics.ActiveReports.Label)
        Me.lblDSori01 = CType(Me.GrpH1.Controls(179), DataDynamics.ActiveReports.Label)
        Me.Line191 = CType(Me.GrpH1.Controls(180), DataDynamics.ActiveReports.Line)
        Me.Line190 = CType(Me.GrpH1.Controls(181), DataDynamics.ActiveReports.Line)
        Me.Line189 = CType(Me.GrpH1.Controls(182), DataDynamics.ActiveReports.Line)
        Me.Line42 = CType(Me.GrpH1.Controls(183), DataDynamics.ActiveReports.Line)
        Me.Line38 = CType(Me.GrpH1.Controls(184), DataDynamics.ActiveReports.Line)
        Me.Line39 = CType(Me.GrpH1.Controls(185), DataDynamics.ActiveReports.Line)
        Me.Line194 = CType(Me.GrpH1.Controls(186), DataDynamics.ActiveReports.Line)
        Me.Line200 = CType(Me.GrpH1.Controls(187), DataDynamics.ActiveReports.Line)
        Me.Line201 = CType(Me.GrpH1.Controls(188), DataDynamics.ActiveReports.Line)
        Me.lblPTenpo1 = CType(Me.GrpH1.Controls(189), DataDynamics.ActiveReports.Label)
        Me.lblPTenpo2 = CType(Me.GrpH1.Controls(190), DataDynamics.ActiveReports.Label)
        Me.lblPTenpo3 = CType(Me.GrpH1.Controls(191), DataDynamics.ActiveReports.Label)
        Me.lblPTenpo4 = CType(Me.GrpH1.Controls(192), DataDynamics.ActiveReports.Label)
        Me.lblPUkin1 = CType(Me.GrpH1.Controls(193), DataDynamics.ActiveReports.Label)
        Me.lblPUkin2 = CType(Me.GrpH1.Controls(194), DataDynamics.ActiveReports.Label)
        Me.lblPUkin3 = CType(Me.GrpH1.Controls(195), DataDynamics.ActiveReports.Label)
        Me.lblPUkin4 = CType(Me.GrpH1.Controls(196), DataDynamics.ActiveReports.Label)
        Me.Line198 = CType(Me.GrpH1.Controls(197), DataDynamics.ActiveReports.Line)
        Me.Line197 = CType(Me.GrpH1.Controls(198), DataDynamics.ActiveReports.Line)
        Me.Line196 = CType(Me.GrpH1.Controls(199), DataDynamics.ActiveReports.Line)
        Me.Line199 = CType(Me.GrpH1.Controls(200), DataDynamics.ActiveReports.Line)
        Me.Line195 = CType(Me.GrpH1.Controls(201), DataDynamics.ActiveReports.Line)
        Me.Line202 = CType(Me.GrpH1.Controls(202), DataDynamics.ActiveReports.Line)
        Me.Line35 = CType(Me.GrpH1.Controls(203), DataDynamics.ActiveReports.Line)
        Me.Line203 = CType(Me.GrpH1.Controls(204), DataDynamics.ActiveReports.Line)
        ' GrpH2 has three controls: two lines and lblCNAME.
        Me.Line1 = CType(Me.GrpH2.Controls(0), DataDynamics.ActiveReports.Line)
        Me.Line5 = CType(Me.GrpH2.Controls(1), DataDynamics.ActiveReports.Line)
        Me.lblCNAME = CType(Me.GrpH2.Controls(2), DataDynamics.ActiveReports.Label)
        ' Detail controls run from 0 to 78. The labels read by Detail_Format include lblZAI99 at
        ' 4, lblURI99 at 5, lblSIR at 9, lblURI at 36, lblHEN at 38 and lblFuri at 77.
        Me.lbl_Ato = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblSyoka = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblSyokaDay = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lbl_Naka = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblZAI99 = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblURI99 = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lbl_Mae = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblSNAME = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblSIR = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblIU01 = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblIZ01 = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblIU02 = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblIZ02 = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblIU03 = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblIZ03 = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lblIU04 = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblIZ04 = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblIU05 = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblIZ05 = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblIU06 = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lblIZ06 = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lblIU07 = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lblIZ07 = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lblIU08 = CType(Me.Detail.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lblIZ08 = CType(Me.Detail.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lblIU09 = CType(Me.Detail.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lblIZ09 = CType(Me.Detail.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lblIU10 = CType(Me.Detail.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lblIZ10 = CType(Me.Detail.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lblIU11 = CType(Me.Detail.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lblIZ11 = CType(Me.Detail.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lblIU12 = CType(Me.Detail.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lblIZ12 = CType(Me.Detail.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lblIU13 = CType(Me.Detail.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lblIZ13 = CType(Me.Detail.Controls(35), DataDynamics.ActiveReports.Label)
        ' lblURI at 36 is followed by a Line at 37 and lblHEN at 38. A shift by one here would
        ' make a Label cast land on a Line and throw.
        Me.lblURI = CType(Me.Detail.Controls(36), DataDynamics.ActiveReports.Label)
        Me.Line3 = CType(Me.Detail.Controls(37), DataDynamics.ActiveReports.Line)
        Me.lblHEN = CType(Me.Detail.Controls(38), DataDynamics.ActiveReports.Label)
        Me.Line4 = CType(Me.Detail.Controls(39), DataDynamics.ActiveReports.Line)
        Me.Line6 = CType(Me.Detail.Controls(40), DataDynamics.ActiveReports.Line)
        Me.Line50 = CType(Me.Detail.Controls(41), DataDynamics.ActiveReports.Line)
        Me.Line51 = CType(Me.Detail.Controls(42), DataDynamics.ActiveReports.Line)
        Me.Line52 = CType(Me.Detail.Controls(43), DataDynamics.ActiveReports.Line)
        Me.Line55 = CType(Me.Detail.Controls(44), DataDynamics.ActiveReports.Line)
        Me.Line63 = CType(Me.Detail.Controls(45), DataDynamics.ActiveReports.Line)
        Me.Line64 = CType(Me.Detail.Controls(46), DataDynamics.ActiveReports.Line)
        Me.Line65 = CType(Me.Detail.Controls(47), DataDynamics.ActiveReports.Line)
        Me.Line66 = CType(Me.Detail.Controls(48), DataDynamics.ActiveReports.Line)
        Me.Line67 = CType(Me.Detail.Controls(49), DataDynamics.ActiveReports.Line)
        Me.Line68 = CType(Me.Detail.Controls(50), DataDynamics.ActiveReports.Line)
        Me.Line69 = CType(Me.Detail.Controls(51), DataDynamics.ActiveReports.Line)
        Me.Line70 = CType(Me.Detail.Controls(52), DataDynamics.ActiveReports.Line)
        Me.Line71 = CType(Me.Detail.Controls(53), DataDynamics.ActiveReports.Line)
        Me.Line72 = CType(Me.Detail.Controls(54), DataDynamics.ActiveReports.Line)
        Me.Line73 = CType(Me.Detail.Controls(55), DataDynamics.ActiveReports.Line)
        Me.Line74 = CType(Me.Detail.Controls(56), DataDynamics.ActiveReports.Line)
        Me.Line75 = CType(Me.Detail.Controls(57), DataDynamics.ActiveReports.Line)
        Me.Line76 = CType(Me.Detail.Controls(58), DataDynamics.ActiveReports.Line)
        Me.Line77 = CType(Me.Detail.Controls(59), DataDynamics.ActiveReports.Line)
        Me.Line78 = CType(Me.Detail.Controls(60), DataDynamics.ActiveReports.Line)
        Me.Line79 = CType(Me.Detail.Controls(61), DataDynamics.ActiveReports.Line)
        Me.Line80 = CType(Me.Detail.Controls(62), DataDynamics.ActiveReports.Line)
        Me.Line81 = CType(Me.Detail.Controls(63), DataDynamics.ActiveReports.Line)
        Me.Line82 = CType(Me.Detail.Controls(64), DataDynamics.ActiveReports.Line)
        Me.Line83 = CType(Me.Detail.Controls(65), DataDynamics.ActiveReports.Line)
        Me.Line84 = CType(Me.Detail.Controls(66), DataDynamics.ActiveReports.Line)
        Me.Line85 = CType(Me.Detail.Controls(67), DataDynamics.ActiveReports.Line)
        Me.Line86 = CType(Me.Detail.Controls(68), DataDynamics.ActiveReports.Line)
        Me.Line87 = CType(Me.Detail.Controls(69), DataDynamics.ActiveReports.Line)
        Me.Line88 = CType(Me.Detail.Controls(70), DataDynamics.ActiveReports.Line)
        Me.Line89 = CType(Me.Detail.Controls(71), DataDynamics.ActiveReports.Line)
        Me.Line90 = CType(Me.Detail.Controls(72), DataDynamics.ActiveReports.Line)
        Me.Line91 = CType(Me.Detail.Controls(73), DataDynamics.ActiveReports.Line)
        Me.Line92 = CType(Me.Detail.Controls(74), DataDynamics.ActiveReports.Line)
        Me.Line129 = CType(Me.Detail.Controls(75), DataDynamics.ActiveReports.Line)
        Me.Line93 = CType(Me.Detail.Controls(76), DataDynamics.ActiveReports.Line)
        ' lblFuri and lblBZaiko are the last two Detail controls, at 77 and 78.
        Me.lblFuri = CType(Me.Detail.Controls(77), DataDynamics.ActiveReports.Label)
        Me.lblBZaiko = CType(Me.Detail.Controls(78), DataDynamics.ActiveReports.Label)
        ' GrpF1 controls run from 0 to 76.
        Me.lbl_GTotal = CType(Me.GrpF1.Controls(0), DataDynamics.ActiveReports.Label)
        Me.glblSyokaDay = CType(Me.GrpF1.Controls(1), DataDynamics.ActiveReports.Label)
        Me.GlblSyoka = CType(Me.GrpF1.Controls(2), DataDynamics.ActiveReports.Label)
        Me.GtxtURI = CType(Me.GrpF1.Controls(3), DataDynamics.ActiveReports.TextBox)
        ' In GrpF1 the numbering does not follow the names: index 4 is TxtZAI02 and index 5 is
        ' TxtZAI01. Controls must be matched by index, not by name order.
        Me.TxtZAI02 = CType(Me.GrpF1.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.TxtZAI01 = CType(Me.GrpF1.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtURI02 = CType(Me.GrpF1.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtURI03 = CType(Me.GrpF1.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.TxtZAI03 = CType(Me.GrpF1.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtURI04 = CType(Me.GrpF1.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.TxtZAI04 = CType(Me.GrpF1.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtURI05 = CType(Me.GrpF1.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.TxtZAI05 = CType(Me.GrpF1.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtURI06 = CType(Me.GrpF1.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.TxtZAI06 = CType(Me.GrpF1.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtURI07 = CType(Me.GrpF1.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.TxtZAI07 = CType(Me.GrpF1.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtURI08 = CType(Me.GrpF1.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.TxtZAI08 = CType(Me.GrpF1.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.txtURI09 = CType(Me.GrpF1.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.TxtZAI09 = CType(Me.GrpF1.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txtURI10 = CType(Me.GrpF1.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.TxtZAI10 = CType(Me.GrpF1.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.txtURI11 = CType(Me.GrpF1.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.TxtZAI11 = CType(Me.GrpF1.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.txtURI12 = CType(Me.GrpF1.Controls(25), DataDynamics.ActiveReports.TextBox)
        Me.TxtZAI12 = CType(Me.GrpF1.Controls(26), DataDynamics.ActiveReports.TextBox)
        Me.txtURI13 = CType(Me.GrpF1.Controls(27), DataDynamics.ActiveReports.TextBox)
        Me.TxtZAI13 = CType(Me.GrpF1.Controls(28), DataDynamics.ActiveReports.TextBox)
        ' TextBox29 and gtxtZAI99 at 29 and 30 feed GrpF1_Format's days figure.
        Me.TextBox29 = CType(Me.GrpF1.Controls(29), DataDynamics.ActiveReports.TextBox)
        Me.gtxtZAI99 = CType(Me.GrpF1.Controls(30), DataDynamics.ActiveReports.TextBox)
        Me.Label54 = CType(Me.GrpF1.Controls(31), DataDynamics.ActiveReports.Label)
        Me.txtURI01 = CType(Me.GrpF1.Controls(32), DataDynamics.ActiveReports.TextBox)
        Me.TextBox = CType(Me.GrpF1.Controls(33), DataDynamics.ActiveReports.TextBox)
        ' GtxtSIR and GtxtHEN at 34 and 35 feed the group's purchase side.
        Me.GtxtSIR = CType(Me.GrpF1.Controls(34), DataDynamics.ActiveReports.TextBox)
        Me.GtxtHEN = CType(Me.GrpF1.Controls(35), DataDynamics.ActiveReports.TextBox)
        Me.Line = CType(Me.GrpF1.Controls(36), DataDynamics.ActiveReports.Line)
        Me.Line44 = CType(Me.GrpF1.Controls(37), DataDynamics.ActiveReports.Line)
        Me.Line59 = CType(Me.GrpF1.Controls(38), DataDynamics.ActiveReports.Line)
        Me.Line60 = CType(Me.GrpF1.Controls(39), DataDynamics.ActiveReports.Line)
        Me.Line61 = CType(Me.GrpF1.Controls(40), DataDynamics.ActiveReports.Line)
        Me.Line62 = CType(Me.GrpF1.Controls(41), DataDynamics.ActiveReports.Line)
        Me.Line22 = CType(Me.GrpF1.Controls(42), DataDynamics.ActiveReports.Line)
        Me.Line23 = CType(Me.GrpF1.Controls(43), DataDynamics.ActiveReports.Line)
        Me.Line24 = CType(Me.GrpF1.Controls(44), DataDynamics.ActiveReports.Line)
        Me.Line25 = CType(Me.GrpF1.Controls(45), DataDynamics.ActiveReports.Line)
        Me.Line26 = CType(Me.GrpF1.Controls(46), DataDynamics.ActiveReports.Line)
        Me.Line27 = CType(Me.GrpF1.Controls(47), DataDynamics.ActiveReports.Line)
        Me.Line28 = CType(Me.GrpF1.Controls(48), DataDynamics.ActiveReports.Line)
        Me.Line29 = CType(Me.GrpF1.Controls(49), DataDynamics.ActiveReports.Line)
        Me.Line30 = CType(Me.GrpF1.Controls(50), DataDynamics.ActiveReports.Line)
        Me.Line31 = CType(Me.GrpF1.Controls(51), DataDynamics.ActiveReports.Line)
        Me.Line130 = CType(Me.GrpF1.Controls(52), DataDynamics.ActiveReports.Line)
        Me.Line131 = CType(Me.GrpF1.Controls(53), DataDynamics.ActiveReports.Line)
        Me.Line132 = CType(Me.GrpF1.Controls(54), DataDynamics.ActiveReports.Line)
        Me.Line133 = CType(Me.GrpF1.Controls(55), DataDynamics.ActiveReports.Line)
        Me.Line134 = CType(Me.GrpF1.Controls(56), DataDynamics.ActiveReports.Line)
        Me.Line135 = CType(Me.GrpF1.Controls(57), DataDynamics.ActiveReports.Line)
        Me.Line136 = CType(Me.GrpF1.Controls(58), DataDynamics.ActiveReports.Line)
        Me.Line137 = CType(Me.GrpF1.Controls(59), DataDynamics.ActiveReports.Line)
        Me.Line138 = CType(Me.GrpF1.Controls(60), DataDynamics.ActiveReports.Line)
        Me.Line139 = CType(Me.GrpF1.Controls(61), DataDynamics.ActiveReports.Line)
        Me.Line140 = CType(Me.GrpF1.Controls(62), DataDynamics.ActiveReports.Line)
        Me.Line141 = CType(Me.GrpF1.Controls(63), DataDynamics.ActiveReports.Line)
        Me.Line142 = CType(Me.GrpF1.Controls(64), DataDynamics.ActiveReports.Line)
        Me.Line143 = CType(Me.GrpF1.Controls(65), DataDynamics.ActiveReports.Line)
        Me.Line144 = CType(Me.GrpF1.Controls(66), DataDynamics.ActiveReports.Line)
        Me.Line145 = CType(Me.GrpF1.Controls(67), DataDynamics.ActiveReports.Line)
        Me.Line57 = CType(Me.GrpF1.Controls(68), DataDynamics.ActiveReports.Line)
        Me.Line58 = CType(Me.GrpF1.Controls(69), DataDynamics.ActiveReports.Line)
        Me.Line179 = CType(Me.GrpF1.Controls(70), DataDynamics.ActiveReports.Line)
        Me.Line180 = CType(Me.GrpF1.Controls(71), DataDynamics.ActiveReports.Line)
        Me.Line184 = CType(Me.GrpF1.Controls(72), DataDynamics.ActiveReports.Line)
        Me.Line186 = CType(Me.GrpF1.Controls(73), DataDynamics.ActiveReports.Line)
        Me.Line94 = CType(Me.GrpF1.Controls(74), DataDynamics.ActiveReports.Line)
        ' GtxtFuri at 75 is the third term of the group's purchase side.
        Me.GtxtFuri = CType(Me.GrpF1.Controls(75), DataDynamics.ActiveReports.TextBox)
        Me.GtxtBZaiko = CType(Me.GrpF1.Controls(76), DataDynamics.ActiveReports.TextBox)
        ' ReportFooter controls run from 0 to 76, and the two result labels come first.
        Me.rlblsyokaDay = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.Label)
        Me.RlblSyoka = CType(Me.ReportFooter.Controls(1), DataDynamics.ActiveReports.Label)
        Me.RtxtURI = CType(Me.ReportFooter.Controls(2), DataDynamics.ActiveReports.TextBox)
        ' As in GrpF1, index 3 holds the column 2 box and index 4 the column 1 box.
        Me.gTxtZAI02 = CType(Me.ReportFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.gTxtZAI01 = CType(Me.ReportFooter.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.gtxtURI02 = CType(Me.ReportFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.gtxtURI03 = CType(Me.ReportFooter.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.gTxtZAI03 = CType(Me.ReportFooter.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.gtxtURI04 = CType(Me.ReportFooter.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.gTxtZAI04 = CType(Me.ReportFooter.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.gtxtURI05 = CType(Me.ReportFooter.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.gTxtZAI05 = CType(Me.ReportFooter.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.gtxtURI06 = CType(Me.ReportFooter.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.gTxtZAI06 = CType(Me.ReportFooter.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.gtxtURI07 = CType(Me.ReportFooter.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.gTxtZAI07 = CType(Me.ReportFooter.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.gtxtURI08 = CType(Me.ReportFooter.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.gTxtZAI08 = CType(Me.ReportFooter.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.gtxtURI09 = CType(Me.ReportFooter.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.gTxtZAI09 = CType(Me.ReportFooter.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.gtxtURI10 = CType(Me.ReportFooter.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.gTxtZAI10 = CType(Me.ReportFooter.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.gtxtURI11 = CType(Me.ReportFooter.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.gTxtZAI11 = CType(Me.ReportFooter.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.gtxtURI12 = CType(Me.ReportFooter.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.gTxtZAI12 = CType(Me.ReportFooter.Controls(25), DataDynamics.ActiveReports.TextBox)
        Me.gtxtURI13 = CType(Me.ReportFooter.Controls(26), DataDynamics.ActiveReports.TextBox)
        Me.gTxtZAI13 = CType(Me.ReportFooter.Controls(27), DataDynamics.ActiveReports.TextBox)
        ' TextBox28 and rtxtZAI99 at 28 and 29 feed ReportFooter_Format's days figure.
        Me.TextBox28 = CType(Me.ReportFooter.Controls(28), DataDynamics.ActiveReports.TextBox)
        Me.rtxtZAI99 = CType(Me.ReportFooter.Controls(29), DataDynamics.ActiveReports.TextBox)
        Me.Label15 = CType(Me.ReportFooter.Controls(30), DataDynamics.ActiveReports.Label)
        Me.gtxtURI01 = CType(Me.ReportFooter.Controls(31), DataDynamics.ActiveReports.TextBox)
        Me.TextBox33 = CType(Me.ReportFooter.Controls(32), DataDynamics.ActiveReports.TextBox)
        ' RtxtSIR and RtxtHEN at 33 and 34 feed the report's purchase side.
        Me.RtxtSIR = CType(Me.ReportFooter.Controls(33), DataDynamics.ActiveReports.TextBox)
        Me.RtxtHEN = CType(Me.ReportFooter.Controls(34), DataDynamics.ActiveReports.TextBox)
        Me.Line146 = CType(Me.ReportFooter.Controls(35), DataDynamics.ActiveReports.Line)
        Me.Line147 = CType(Me.ReportFooter.Controls(36), DataDynamics.ActiveReports.Line)
        Me.Line148 = CType(Me.ReportFooter.Controls(37), DataDynamics.ActiveReports.Line)
        Me.Line149 = CType(Me.ReportFooter.Controls(38), DataDynamics.ActiveReports.Line)
        Me.Line150 = CType(Me.ReportFooter.Controls(39), DataDynamics.ActiveReports.Line)
        Me.Line151 = CType(Me.ReportFooter.Controls(40), DataDynamics.ActiveReports.Line)
        Me.Line152 = CType(Me.ReportFooter.Controls(41), DataDynamics.ActiveReports.Line)
        Me.Line153 = CType(Me.ReportFooter.Controls(42), DataDynamics.ActiveReports.Line)
        Me.Line154 = CType(Me.ReportFooter.Controls(43), DataDynamics.ActiveReports.Line)
        Me.Line155 = CType(Me.ReportFooter.Controls(44), DataDynamics.ActiveReports.Line)
        Me.Line156 = CType(Me.ReportFooter.Controls(45), DataDynamics.ActiveReports.Line)
        Me.Line157 = CType(Me.ReportFooter.Controls(46), DataDynamics.ActiveReports.Line)
        Me.Line158 = CType(Me.ReportFooter.Controls(47), DataDynamics.ActiveReports.Line)
        Me.Line159 = CType(Me.ReportFooter.Controls(48), DataDynamics.ActiveReports.Line)
        Me.Line160 = CType(Me.ReportFooter.Controls(49), DataDynamics.ActiveReports.Line)
        Me.Line161 = CType(Me.ReportFooter.Controls(50), DataDynamics.ActiveReports.Line)
        Me.Line162 = CType(Me.ReportFooter.Controls(51), DataDynamics.ActiveReports.Line)
        Me.Line163 = CType(Me.ReportFooter.Controls(52), DataDynamics.ActiveReports.Line)
        Me.Line164 = CType(Me.ReportFooter.Controls(53), DataDynamics.ActiveReports.Line)
        Me.Line165 = CType(Me.ReportFooter.Controls(54), DataDynamics.ActiveReports.Line)
        Me.Line166 = CType(Me.ReportFooter.Controls(55), DataDynamics.ActiveReports.Line)
        Me.Line167 = CType(Me.ReportFooter.Controls(56), DataDynamics.ActiveReports.Line)
        Me.Line168 = CType(Me.ReportFooter.Controls(57), DataDynamics.ActiveReports.Line)
        Me.Line169 = CType(Me.ReportFooter.Controls(58), DataDynamics.ActiveReports.Line)
        Me.Line170 = CType(Me.ReportFooter.Controls(59), DataDynamics.ActiveReports.Line)
        Me.Line171 = CType(Me.ReportFooter.Controls(60), DataDynamics.ActiveReports.Line)
        Me.Line172 = CType(Me.ReportFooter.Controls(61), DataDynamics.ActiveReports.Line)
        Me.Line173 = CType(Me.ReportFooter.Controls(62), DataDynamics.ActiveReports.Line)
        Me.Line174 = CType(Me.ReportFooter.Controls(63), DataDynamics.ActiveReports.Line)
        Me.Line175 = CType(Me.ReportFooter.Controls(64), DataDynamics.ActiveReports.Line)
        Me.Line176 = CType(Me.ReportFooter.Controls(65), DataDynamics.ActiveReports.Line)
        Me.Line177 = CType(Me.ReportFooter.Controls(66), DataDynamics.ActiveReports.Line)
        Me.Line178 = CType(Me.ReportFooter.Controls(67), DataDynamics.ActiveReports.Line)
        Me.Line181 = CType(Me.ReportFooter.Controls(68), DataDynamics.ActiveReports.Line)
        Me.Line182 = CType(Me.ReportFooter.Controls(69), DataDynamics.ActiveReports.Line)
        Me.Line183 = CType(Me.ReportFooter.Controls(70), DataDynamics.ActiveReports.Line)
        Me.Line185 = CType(Me.ReportFooter.Controls(71), DataDynamics.ActiveReports.Line)
        Me.Line187 = CType(Me.ReportFooter.Controls(72), DataDynamics.ActiveReports.Line)
        Me.Line112 = CType(Me.ReportFooter.Controls(73), DataDynamics.ActiveReports.Line)
        Me.Line188 = CType(Me.ReportFooter.Controls(74), DataDynamics.ActiveReports.Line)
        ' RtxtFuri at 75 completes the report's purchase side.
        Me.RtxtFuri = CType(Me.ReportFooter.Controls(75), DataDynamics.ActiveReports.TextBox)
        Me.RtxtBzaiko = CType(Me.ReportFooter.Controls(76), DataDynamics.ActiveReports.TextBox)
    End Sub
#End Region

    ''' <summary>
    ''' Sets up to 13 store columns from gdtbTenpo in row order. Row n names column n and makes that
    ''' column's header, detail and footer controls visible. Columns without a store keep an empty
    ''' heading and stay hidden. Column n's heading is tested together with lblIZnn, TxtZAInn and
    ''' gTxtZAInn in the Format handlers, so gdtbTenpo must list stores in the same order as the
    ''' figures behind those controls.
    ''' </summary>
    Private Sub SubHead_Tenpo_Set()
        ' r is both the gdtbTenpo row index and the Select Case selector, so row 0 fills column
        ' 01.
        Dim r As Integer
        ' Holds the current gdtbTenpo row while its name is copied into a heading.
        Dim drTenpoR As DataRow
        'docNo14181   No.06
        lblHT01.Text = "" : lblHT02.Text = "" : lblHT03.Text = "" : lblHT04.Text = "" : lblHT05.Text = ""
        ' All thirteen headings are blanked first, so a column with no store never matches "Ｂ品" in
        ' the Format handlers.
        lblHT06.Text = "" : lblHT07.Text = "" : lblHT08.Text = "" : lblHT09.Text = "" : lblHT10.Text = ""
        ' Column 14's controls, lblHT14, lblHU14 and lblHZ14, are not touched here and keep the
        ' layout's settings.
        lblHT11.Text = "" : lblHT12.Text = "" : lblHT13.Text = ""
        ' The GrpH1 sub-headings for all thirteen columns start hidden. Only columns with a store
        ' row are shown again below.
        lblHU01.Visible = False : lblHU02.Visible = False : lblHU03.Visible = False : lblHU04.Visible = False : lblHU05.Visible = False
        lblHU06.Visible = False : lblHU07.Visible = False : lblHU08.Visible = False : lblHU09.Visible = False : lblHU10.Visible = False
        lblHU11.Visible = False : lblHU12.Visible = False : lblHU13.Visible = False
        ' The second row of GrpH1 sub-headings is hidden the same way.
        lblHZ01.Visible = False : lblHZ02.Visible = False : lblHZ03.Visible = False : lblHZ04.Visible = False : lblHZ05.Visible = False
        lblHZ06.Visible = False : lblHZ07.Visible = False : lblHZ08.Visible = False : lblHZ09.Visible = False : lblHZ10.Visible = False
        lblHZ11.Visible = False : lblHZ12.Visible = False : lblHZ13.Visible = False
        ' The detail cells of every column start hidden. These lblIU and lblIZ controls belong to
        ' the Detail section.
        lblIU01.Visible = False : lblIU02.Visible = False : lblIU03.Visible = False : lblIU04.Visible = False : lblIU05.Visible = False
        lblIU06.Visible = False : lblIU07.Visible = False : lblIU08.Visible = False : lblIU09.Visible = False : lblIU10.Visible = False
        lblIU11.Visible = False : lblIU12.Visible = False : lblIU13.Visible = False
        ' The detail stock cells start hidden as well. Detail_Format still parses lblIZnn when its
        ' heading reads "Ｂ品", hidden or not.
        lblIZ01.Visible = False : lblIZ02.Visible = False : lblIZ03.Visible = False : lblIZ04.Visible = False : lblIZ05.Visible = False
        lblIZ06.Visible = False : lblIZ07.Visible = False : lblIZ08.Visible = False : lblIZ09.Visible = False : lblIZ10.Visible = False
        lblIZ11.Visible = False : lblIZ12.Visible = False : lblIZ13.Visible = False

        ' GrpF1's per-column sales boxes start hidden.
        txtURI01.Visible = False : txtURI02.Visible = False : txtURI03.Visible = False : txtURI04.Visible = False : txtURI05.Visible = False
        txtURI06.Visible = False : txtURI07.Visible = False : txtURI08.Visible = False : txtURI09.Visible = False : txtURI10.Visible = False
        txtURI11.Visible = False : txtURI12.Visible = False : txtURI13.Visible = False
        ' GrpF1's per-column stock boxes start hidden. GrpF1_Format reads one of them only when
        ' its heading is "Ｂ品".
        TxtZAI01.Visible = False : TxtZAI02.Visible = False : TxtZAI03.Visible = False : TxtZAI04.Visible = False : TxtZAI05.Visible = False
        TxtZAI06.Visible = False : TxtZAI07.Visible = False : TxtZAI08.Visible = False : TxtZAI09.Visible = False : TxtZAI10.Visible = False
        TxtZAI11.Visible = False : TxtZAI12.Visible = False : TxtZAI13.Visible = False
        ' The report footer's per-column sales boxes start hidden.
        gtxtURI01.Visible = False : gtxtURI02.Visible = False : gtxtURI03.Visible = False : gtxtURI04.Visible = False : gtxtURI05.Visible = False
        gtxtURI06.Visible = False : gtxtURI07.Visible = False : gtxtURI08.Visible = False : gtxtURI09.Visible = False : gtxtURI10.Visible = False
        gtxtURI11.Visible = False : gtxtURI12.Visible = False : gtxtURI13.Visible = False
        ' The report footer's per-column stock boxes start hidden, matching the three sections
        ' above.
        gTxtZAI01.Visible = False : gTxtZAI02.Visible = False : gTxtZAI03.Visible = False : gTxtZAI04.Visible = False : gTxtZAI05.Visible = False
        gTxtZAI06.Visible = False : gTxtZAI07.Visible = False : gTxtZAI08.Visible = False : gTxtZAI09.Visible = False : gTxtZAI10.Visible = False
        gTxtZAI11.Visible = False : gTxtZAI12.Visible = False : gTxtZAI13.Visible = False

        ' With an empty gdtbTenpo the loop does nothing and every store column stays hidden and
        ' blank.
        For r = 0 To gdtbTenpo.Rows.Count - 1
            ' Index 13 passes this test but matches no Case, so only the first 13 store rows get a
            ' column. Any further rows are left out.
            If r > 13 Then Exit For
            ' CStr below throws on a DBNull TENPONM, so every store row used here needs a name.
            drTenpoR = gdtbTenpo.Rows(r)
            ' The case number picks the column, so the rows' order in gdtbTenpo decides which
            ' store lands in which column.
            Select Case r
                ' Row 0 fills column 01 in all four places: GrpH1, Detail, GrpF1 and ReportFooter.
                Case 0
                    ' Every "店" is removed from the store name. The "Ｂ品" checks in the Format
                    ' handlers compare against this shortened text.
                    lblHT01.Text = Replace(CStr(drTenpoR("TENPONM")), "店", "")
                    ' Shows column 1's sub-headings in GrpH1 and its two cells in the detail row.
                    lblHU01.Visible = True : lblHZ01.Visible = True : lblIU01.Visible = True : lblIZ01.Visible = True
                    ' Shows column 1's sales and stock boxes in both footers, so the column is
                    ' visible at every level.
                    txtURI01.Visible = True : TxtZAI01.Visible = True : gtxtURI01.Visible = True : gTxtZAI01.Visible = True
                ' Each later Case repeats Case 0 for the next column. The control names must carry
                ' the same two-digit number as the column.
                Case 1
                    lblHT02.Text = Replace(CStr(drTenpoR("TENPONM")), "店", "")
                    lblHU02.Visible = True : lblHZ02.Visible = True : lblIU02.Visible = True : lblIZ02.Visible = True
                    txtURI02.Visible = True : TxtZAI02.Visible = True : gtxtURI02.Visible = True : gTxtZAI02.Visible = True
                Case 2
                    lblHT03.Text = Replace(CStr(drTenpoR("TENPONM")), "店", "")
                    lblHU03.Visible = True : lblHZ03.Visible = True : lblIU03.Visible = True : lblIZ03.Visible = True
                    txtURI03.Visible = True : TxtZAI03.Visible = True : gtxtURI03.Visible = True : gTxtZAI03.Visible = True
                Case 3
                    lblHT04.Text = Replace(CStr(drTenpoR("TENPONM")), "店", "")
                    lblHU04.Visible = True : lblHZ04.Visible = True : lblIU04.Visible = True : lblIZ04.Visible = True
                    txtURI04.Visible = True : TxtZAI04.Visible = True : gtxtURI04.Visible = True : gTxtZAI04.Visible = True
                Case 4
                    lblHT05.Text = Replace(CStr(drTenpoR("TENPONM")), "店", "")
                    lblHU05.Visible = True : lblHZ05.Visible = True : lblIU05.Visible = True : lblIZ05.Visible = True
                    txtURI05.Visible = True : TxtZAI05.Visible = True : gtxtURI05.Visible = True : gTxtZAI05.Visible = True
                Case 5
                    lblHT06.Text = Replace(CStr(drTenpoR("TENPONM")), "店", "")
                    lblHU06.Visible = True : lblHZ06.Visible = True : lblIU06.Visible = True : lblIZ06.Visible = True
                    txtURI06.Visible = True : TxtZAI06.Visible = True : gtxtURI06.Visible = True : gTxtZAI06.Visible = True
                Case 6
                    lblHT07.Text = Replace(CStr(drTenpoR("TENPONM")), "店", "")
                    lblHU07.Visible = True : lblHZ07.Visible = True : lblIU07.Visible = True : lblIZ07.Visible = True
                    txtURI07.Visible = True : TxtZAI07.Visible = True : gtxtURI07.Visible = True : gTxtZAI07.Visible = True
                Case 7
                    lblHT08.Text = Replace(CStr(drTenpoR("TENPONM")), "店", "")
                    lblHU08.Visible = True : lblHZ08.Visible = True : lblIU08.Visible = True : lblIZ08.Visible = True
                    txtURI08.Visible = True : TxtZAI08.Visible = True : gtxtURI08.Visible = True : gTxtZAI08.Visible = True
                Case 8
                    lblHT09.Text = Replace(CStr(drTenpoR("TENPONM")), "店", "")
                    lblHU09.Visible = True : lblHZ09.Visible = True : lblIU09.Visible = True : lblIZ09.Visible = True
                    txtURI09.Visible = True : TxtZAI09.Visible = True : gtxtURI09.Visible = True : gTxtZAI09.Visible = True
                Case 9
                    lblHT10.Text = Replace(CStr(drTenpoR("TENPONM")), "店", "")
                    lblHU10.Visible = True : lblHZ10.Visible = True : lblIU10.Visible = True : lblIZ10.Visible = True
                    txtURI10.Visible = True : TxtZAI10.Visible = True : gtxtURI10.Visible = True : gTxtZAI10.Visible = True
                Case 10
                    lblHT11.Text = Replace(CStr(drTenpoR("TENPONM")), "店", "")
                    lblHU11.Visible = True : lblHZ11.Visible = True : lblIU11.Visible = True : lblIZ11.Visible = True
                    txtURI11.Visible = True : TxtZAI11.Visible = True : gtxtURI11.Visible = True : gTxtZAI11.Visible = True
                Case 11
                    lblHT12.Text = Replace(CStr(drTenpoR("TENPONM")), "店", "")
                    lblHU12.Visible = True : lblHZ12.Visible = True : lblIU12.Visible = True : lblIZ12.Visible = True
                    txtURI12.Visible = True : TxtZAI12.Visible = True : gtxtURI12.Visible = True : gTxtZAI12.Visible = True
                Case 12
                    ' Case 12 fills column 13, the last heading the Format handlers test for "Ｂ品".
                    lblHT13.Text = Replace(CStr(drTenpoR("TENPONM")), "店", "")
                    lblHU13.Visible = True : lblHZ13.Visible = True : lblIU13.Visible = True : lblIZ13.Visible = True
                    txtURI13.Visible = True : TxtZAI13.Visible = True : gtxtURI13.Visible = True : gTxtZAI13.Visible = True
            End Select
        Next
    End Sub
End Class
