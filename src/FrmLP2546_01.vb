' Defines the column layouts of the form's four in-memory DataTables, handles date picks from a
' calendar popup, and copies the stores ticked on another form into the summary form's filter. The
' calendar callback routes each picked date by its tag into one of two date text boxes, then moves
' focus onward. Each table-setup method adds columns, sets non-null defaults and sets the primary
' key. Rows are added elsewhere, so each table's setup must run first, and only once per table
' instance. The store routine reads the selection from gFrm店舗選択 and writes a compact list of store
' codes onto gFrm集計明細.
Imports System.Data
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Partial Public Class FrmLP2546
    Inherits System.Windows.Forms.Form

#Region "サブルーティン"

    '----------------------------------------------------------------------
    ' Form Event
    '----------------------------------------------------------------------

    Private Sub mclMCalender_Get(ByVal dtmOutdate As Date, ByVal mintTAG As Integer)
        ' The tag tells which box the picked date belongs to: 5 is the start box txt売上期間F and 6 is
        ' the end box txt売上期間T. Any other tag is ignored, and no box changes.
        Select Case mintTAG
            Case 5
                ' The date is written as a four-digit year, two-digit month and two-digit day,
                ' separated by slashes, so both boxes always hold the same fixed-width text form.
                txt売上期間F.Text = Format(dtmOutdate, "yyyy/MM/dd")
                ' When the copy flag of item entry 3 is 1, the end box is filled with the same
                ' start date, so a single-day range needs only one pick. Any other flag value
                ' leaves the end box as it was.
                If gudt項目Data(3).mintCopyFlag = 1 Then
                    txt売上期間T.Text = txt売上期間F.Text
                End If
                ' Focus is set on the box first so that ActiveControl is that box.
                ' SelectNextControl then moves forward in tab order from it, counting only tab
                ' stops, looking inside containers and wrapping at the end. Without the Focus
                ' call, the move would start from whatever control had focus when the popup
                ' closed.
                txt売上期間F.Focus()

                '次項目へ
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

            Case 6
                ' Picking the end date never changes the start box, so a range whose end comes
                ' before its start can be entered here.
                txt売上期間T.Text = Format(dtmOutdate, "yyyy/MM/dd")
                txt売上期間T.Focus()

                '次項目へ
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

        End Select
    End Sub

    '----------------------------------------------------------------------
    ' Data Set
    '----------------------------------------------------------------------

    Private Sub subMainDataTable_Set()
        ' Four slots hold the columns of the composite key MAKER, HINBAN, COLONO, SIZENO. The key
        ' order matters, because Rows.Find takes the key values in this order.
        Dim wPKey(3) As DataColumn

        ' Clear removes rows only and leaves the columns in place. Columns.Add throws if a column
        ' name already exists, so this method can run only against a table that has no columns
        ' yet.
        gdtbMain.Clear()

        '主キー
        wPKey(0) = gdtbMain.Columns.Add("MAKER", GetType(Integer))
        wPKey(1) = gdtbMain.Columns.Add("HINBAN", GetType(String))
        wPKey(2) = gdtbMain.Columns.Add("COLONO", GetType(Integer))
        wPKey(3) = gdtbMain.Columns.Add("SIZENO", GetType(Integer))

        ' With these defaults, a row made by NewRow starts with zero or an empty string instead of
        ' DBNull. Sums and formatting then need no null checks for columns that were never set.
        gdtbMain.Columns("MAKER").DefaultValue = 0
        gdtbMain.Columns("HINBAN").DefaultValue = ""
        gdtbMain.Columns("COLONO").DefaultValue = 0
        gdtbMain.Columns("SIZENO").DefaultValue = 0

        ' Setting PrimaryKey adds a unique constraint over the four columns and makes them
        ' non-null. Adding a second row with the same maker, item number, colour and size throws a
        ' ConstraintException.
        gdtbMain.PrimaryKey = wPKey

        gdtbMain.Columns.Add("CNAME", GetType(String))
        gdtbMain.Columns("CNAME").DefaultValue = ""
        gdtbMain.Columns.Add("SNAME", GetType(String))
        gdtbMain.Columns("SNAME").DefaultValue = ""

        ' HATYU and SIIRE are Decimal, while HENPIN, FURI and BZAIKO are Integer. Values written
        ' into the Integer columns are converted to whole numbers by the DataTable.
        gdtbMain.Columns.Add("HATYU", GetType(Decimal))
        gdtbMain.Columns("HATYU").DefaultValue = 0
        gdtbMain.Columns.Add("SIIRE", GetType(Decimal))
        gdtbMain.Columns("SIIRE").DefaultValue = 0
        gdtbMain.Columns.Add("HENPIN", GetType(Integer))
        gdtbMain.Columns("HENPIN").DefaultValue = 0
        gdtbMain.Columns.Add("FURI", GetType(Integer))
        gdtbMain.Columns("FURI").DefaultValue = 0
        gdtbMain.Columns.Add("BZAIKO", GetType(Integer))
        gdtbMain.Columns("BZAIKO").DefaultValue = 0

        ' There are thirteen numbered ZAI/URI pairs, 01 through 13, plus a separate pair numbered
        ' 99. That makes 28 Decimal columns, all defaulting to 0. Code that builds these names
        ' from a number must pad it to two digits, so 1 becomes ZAI01.
        gdtbMain.Columns.Add("ZAI01", GetType(Decimal))
        gdtbMain.Columns("ZAI01").DefaultValue = 0
        gdtbMain.Columns.Add("URI01", GetType(Decimal))
        gdtbMain.Columns("URI01").DefaultValue = 0
        gdtbMain.Columns.Add("ZAI02", GetType(Decimal))
        gdtbMain.Columns("ZAI02").DefaultValue = 0
        gdtbMain.Columns.Add("URI02", GetType(Decimal))
        gdtbMain.Columns("URI02").DefaultValue = 0
        gdtbMain.Columns.Add("ZAI03", GetType(Decimal))
        gdtbMain.Columns("ZAI03").DefaultValue = 0
        gdtbMain.Columns.Add("URI03", GetType(Decimal))
        gdtbMain.Columns("URI03").DefaultValue = 0
        gdtbMain.Columns.Add("ZAI04", GetType(Decimal))
        gdtbMain.Columns("ZAI04").DefaultValue = 0
        gdtbMain.Columns.Add("URI04", GetType(Decimal))
        gdtbMain.Columns("URI04").DefaultValue = 0
        gdtbMain.Columns.Add("ZAI05", GetType(Decimal))
        gdtbMain.Columns("ZAI05").DefaultValue = 0
        gdtbMain.Columns.Add("URI05", GetType(Decimal))
        gdtbMain.Columns("URI05").DefaultValue = 0
        gdtbMain.Columns.Add("ZAI06", GetType(Decimal))
        gdtbMain.Columns("ZAI06").DefaultValue = 0
        gdtbMain.Columns.Add("URI06", GetType(Decimal))
        gdtbMain.Columns("URI06").DefaultValue = 0
        gdtbMain.Columns.Add("ZAI07", GetType(Decimal))
        gdtbMain.Columns("ZAI07").DefaultValue = 0
        gdtbMain.Columns.Add("URI07", GetType(Decimal))
        gdtbMain.Columns("URI07").DefaultValue = 0
        gdtbMain.Columns.Add("ZAI08", GetType(Decimal))
        gdtbMain.Columns("ZAI08").DefaultValue = 0
        gdtbMain.Columns.Add("URI08", GetType(Decimal))
        gdtbMain.Columns("URI08").DefaultValue = 0
        gdtbMain.Columns.Add("ZAI09", GetType(Decimal))
        gdtbMain.Columns("ZAI09").DefaultValue = 0
        gdtbMain.Columns.Add("URI09", GetType(Decimal))
        gdtbMain.Columns("URI09").DefaultValue = 0
        gdtbMain.Columns.Add("ZAI10", GetType(Decimal))
        gdtbMain.Columns("ZAI10").DefaultValue = 0
        gdtbMain.Columns.Add("URI10", GetType(Decimal))
        gdtbMain.Columns("URI10").DefaultValue = 0
        gdtbMain.Columns.Add("ZAI11", GetType(Decimal))
        gdtbMain.Columns("ZAI11").DefaultValue = 0
        gdtbMain.Columns.Add("URI11", GetType(Decimal))
        gdtbMain.Columns("URI11").DefaultValue = 0
        gdtbMain.Columns.Add("ZAI12", GetType(Decimal))
        gdtbMain.Columns("ZAI12").DefaultValue = 0
        gdtbMain.Columns.Add("URI12", GetType(Decimal))
        gdtbMain.Columns("URI12").DefaultValue = 0
        gdtbMain.Columns.Add("ZAI13", GetType(Decimal))
        gdtbMain.Columns("ZAI13").DefaultValue = 0
        gdtbMain.Columns.Add("URI13", GetType(Decimal))
        gdtbMain.Columns("URI13").DefaultValue = 0
        gdtbMain.Columns.Add("ZAI99", GetType(Decimal))
        gdtbMain.Columns("ZAI99").DefaultValue = 0
        gdtbMain.Columns.Add("URI99", GetType(Decimal))
        gdtbMain.Columns("URI99").DefaultValue = 0

        ' SYOUKA, SYOUKAD, ZAIKO and SORTNO are Integer here. The same-named SYOUKA and ZAIKO
        ' columns of gdtbHinban are Decimal, so copying between the tables rounds any fraction.
        gdtbMain.Columns.Add("ALLURIAGE", GetType(Decimal))
        gdtbMain.Columns("ALLURIAGE").DefaultValue = 0
        gdtbMain.Columns.Add("ALLUKOSU", GetType(Decimal))
        gdtbMain.Columns("ALLUKOSU").DefaultValue = 0
        gdtbMain.Columns.Add("SYOUKA", GetType(Integer))
        gdtbMain.Columns("SYOUKA").DefaultValue = 0
        gdtbMain.Columns.Add("URIAGE", GetType(Decimal))
        gdtbMain.Columns("URIAGE").DefaultValue = 0
        gdtbMain.Columns.Add("SYOUKAD", GetType(Integer))
        gdtbMain.Columns("SYOUKAD").DefaultValue = 0
        gdtbMain.Columns.Add("ZAIKO", GetType(Integer))
        gdtbMain.Columns("ZAIKO").DefaultValue = 0
        gdtbMain.Columns.Add("SORTNO", GetType(Integer))
        gdtbMain.Columns("SORTNO").DefaultValue = 0

    End Sub

    ''' <summary>
    ''' Lays out gdtbHinban, one row per maker and item number. It carries four numbered slot groups
    ''' (names, amounts, flags and detail figures) alongside the single-value totals.
    ''' </summary>
    Private Sub subHinbanDataTable_Set()
        Dim wPKey(1) As DataColumn

        gdtbHinban.Clear()

        '主キー
        wPKey(0) = gdtbHinban.Columns.Add("MAKER", GetType(Integer))
        ' The key MAKER plus HINBAN is the same as the first two key columns of gdtbMain. One
        ' gdtbHinban row therefore matches every colour and size row of gdtbMain for that item.
        wPKey(1) = gdtbHinban.Columns.Add("HINBAN", GetType(String))

        gdtbHinban.Columns("MAKER").DefaultValue = 0
        gdtbHinban.Columns("HINBAN").DefaultValue = ""

        gdtbHinban.PrimaryKey = wPKey

        gdtbHinban.Columns.Add("HNAME", GetType(String))
        gdtbHinban.Columns("HNAME").DefaultValue = ""
        gdtbHinban.Columns.Add("SINAME", GetType(String))
        gdtbHinban.Columns("SINAME").DefaultValue = ""

        gdtbHinban.Columns.Add("HDATE", GetType(Integer))
        gdtbHinban.Columns("HDATE").DefaultValue = 0
        gdtbHinban.Columns.Add("HTENPO", GetType(String))
        gdtbHinban.Columns("HTENPO").DefaultValue = ""
        gdtbHinban.Columns.Add("SDATE", GetType(Integer))
        gdtbHinban.Columns("SDATE").DefaultValue = 0
        gdtbHinban.Columns.Add("LDATE", GetType(Integer))
        gdtbHinban.Columns("LDATE").DefaultValue = 0
        gdtbHinban.Columns.Add("UDATE", GetType(Integer))
        gdtbHinban.Columns("UDATE").DefaultValue = 0
        gdtbHinban.Columns.Add("ZKOSU", GetType(Decimal))
        gdtbHinban.Columns("ZKOSU").DefaultValue = 0
        gdtbHinban.Columns.Add("DKIN", GetType(Decimal))
        gdtbHinban.Columns("DKIN").DefaultValue = 0
        gdtbHinban.Columns.Add("UKIN", GetType(Decimal))
        gdtbHinban.Columns("UKIN").DefaultValue = 0
        gdtbHinban.Columns.Add("SIIRE", GetType(Decimal))
        gdtbHinban.Columns("SIIRE").DefaultValue = 0
        gdtbHinban.Columns.Add("URIAGE", GetType(Decimal))
        gdtbHinban.Columns("URIAGE").DefaultValue = 0
        gdtbHinban.Columns.Add("HENPIN", GetType(Decimal))
        gdtbHinban.Columns("HENPIN").DefaultValue = 0
        gdtbHinban.Columns.Add("ZAIKO", GetType(Decimal))
        gdtbHinban.Columns("ZAIKO").DefaultValue = 0
        gdtbHinban.Columns.Add("SYOUKA", GetType(Decimal))
        gdtbHinban.Columns("SYOUKA").DefaultValue = 0
        gdtbHinban.Columns.Add("SDKEI", GetType(Decimal))
        gdtbHinban.Columns("SDKEI").DefaultValue = 0
        gdtbHinban.Columns.Add("URKEI", GetType(Decimal))
        gdtbHinban.Columns("URKEI").DefaultValue = 0
        gdtbHinban.Columns.Add("KAISYU", GetType(Decimal))
        gdtbHinban.Columns("KAISYU").DefaultValue = 0
        gdtbHinban.Columns.Add("SORI", GetType(Decimal))
        gdtbHinban.Columns("SORI").DefaultValue = 0
        ' Slots 1 to 4 each pair a TENPONM name with an Integer UKIN amount. The Decimal UKIN
        ' column above is a separate field from these numbered ones.
        gdtbHinban.Columns.Add("TENPONM1", GetType(String))
        gdtbHinban.Columns("TENPONM1").DefaultValue = ""
        gdtbHinban.Columns.Add("UKIN1", GetType(Integer))
        gdtbHinban.Columns("UKIN1").DefaultValue = 0
        gdtbHinban.Columns.Add("TENPONM2", GetType(String))
        gdtbHinban.Columns("TENPONM2").DefaultValue = ""
        gdtbHinban.Columns.Add("UKIN2", GetType(Integer))
        gdtbHinban.Columns("UKIN2").DefaultValue = 0
        gdtbHinban.Columns.Add("TENPONM3", GetType(String))
        gdtbHinban.Columns("TENPONM3").DefaultValue = ""
        gdtbHinban.Columns.Add("UKIN3", GetType(Integer))
        gdtbHinban.Columns("UKIN3").DefaultValue = 0
        gdtbHinban.Columns.Add("TENPONM4", GetType(String))
        gdtbHinban.Columns("TENPONM4").DefaultValue = ""
        gdtbHinban.Columns.Add("UKIN4", GetType(Integer))
        gdtbHinban.Columns("UKIN4").DefaultValue = 0

        ' The four Boolean FLAG columns default to False, so a new row has every flag cleared
        ' until code sets it.
        gdtbHinban.Columns.Add("FLAG1", GetType(Boolean))
        gdtbHinban.Columns("FLAG1").DefaultValue = False
        gdtbHinban.Columns.Add("FLAG2", GetType(Boolean))
        gdtbHinban.Columns("FLAG2").DefaultValue = False
        gdtbHinban.Columns.Add("FLAG3", GetType(Boolean))
        gdtbHinban.Columns("FLAG3").DefaultValue = False
        gdtbHinban.Columns.Add("FLAG4", GetType(Boolean))
        gdtbHinban.Columns("FLAG4").DefaultValue = False

        ' Each slot 1 to 4 has the same eight Decimal columns, DSIIRE, DURIAGE, DHENPIN, DZAIKO,
        ' DSYOUKA, DSYOUKAP, DKAISYU and DSORI, added slot by slot. That gives 32 columns whose
        ' names differ only in their trailing digit.
        gdtbHinban.Columns.Add("DSIIRE1", GetType(Decimal))
        gdtbHinban.Columns("DSIIRE1").DefaultValue = 0
        gdtbHinban.Columns.Add("DURIAGE1", GetType(Decimal))
        gdtbHinban.Columns("DURIAGE1").DefaultValue = 0
        gdtbHinban.Columns.Add("DHENPIN1", GetType(Decimal))
        gdtbHinban.Columns("DHENPIN1").DefaultValue = 0
        gdtbHinban.Columns.Add("DZAIKO1", GetType(Decimal))
        gdtbHinban.Columns("DZAIKO1").DefaultValue = 0
        gdtbHinban.Columns.Add("DSYOUKA1", GetType(Decimal))
        gdtbHinban.Columns("DSYOUKA1").DefaultValue = 0
        gdtbHinban.Columns.Add("DSYOUKAP1", GetType(Decimal))
        gdtbHinban.Columns("DSYOUKAP1").DefaultValue = 0
        gdtbHinban.Columns.Add("DKAISYU1", GetType(Decimal))
        gdtbHinban.Columns("DKAISYU1").DefaultValue = 0
        gdtbHinban.Columns.Add("DSORI1", GetType(Decimal))
        gdtbHinban.Columns("DSORI1").DefaultValue = 0
        gdtbHinban.Columns.Add("DSIIRE2", GetType(Decimal))
        gdtbHinban.Columns("DSIIRE2").DefaultValue = 0
        gdtbHinban.Columns.Add("DURIAGE2", GetType(Decimal))
        gdtbHinban.Columns("DURIAGE2").DefaultValue = 0
        gdtbHinban.Columns.Add("DHENPIN2", GetType(Decimal))
        gdtbHinban.Columns("DHENPIN2").DefaultValue = 0
        gdtbHinban.Columns.Add("DZAIKO2", GetType(Decimal))
        gdtbHinban.Columns("DZAIKO2").DefaultValue = 0
        gdtbHinban.Columns.Add("DSYOUKA2", GetType(Decimal))
        gdtbHinban.Columns("DSYOUKA2").DefaultValue = 0
        gdtbHinban.Columns.Add("DSYOUKAP2", GetType(Decimal))
        gdtbHinban.Columns("DSYOUKAP2").DefaultValue = 0
        gdtbHinban.Columns.Add("DKAISYU2", GetType(Decimal))
        gdtbHinban.Columns("DKAISYU2").DefaultValue = 0
        gdtbHinban.Columns.Add("DSORI2", GetType(Decimal))
        gdtbHinban.Columns("DSORI2").DefaultValue = 0
        gdtbHinban.Columns.Add("DSIIRE3", GetType(Decimal))
        gdtbHinban.Columns("DSIIRE3").DefaultValue = 0
        gdtbHinban.Columns.Add("DURIAGE3", GetType(Decimal))
        gdtbHinban.Columns("DURIAGE3").DefaultValue = 0
        gdtbHinban.Columns.Add("DHENPIN3", GetType(Decimal))
        gdtbHinban.Columns("DHENPIN3").DefaultValue = 0
        gdtbHinban.Columns.Add("DZAIKO3", GetType(Decimal))
        gdtbHinban.Columns("DZAIKO3").DefaultValue = 0
        gdtbHinban.Columns.Add("DSYOUKA3", GetType(Decimal))
        gdtbHinban.Columns("DSYOUKA3").DefaultValue = 0
        gdtbHinban.Columns.Add("DSYOUKAP3", GetType(Decimal))
        gdtbHinban.Columns("DSYOUKAP3").DefaultValue = 0
        gdtbHinban.Columns.Add("DKAISYU3", GetType(Decimal))
        gdtbHinban.Columns("DKAISYU3").DefaultValue = 0
        gdtbHinban.Columns.Add("DSORI3", GetType(Decimal))
        gdtbHinban.Columns("DSORI3").DefaultValue = 0
        gdtbHinban.Columns.Add("DSIIRE4", GetType(Decimal))
        gdtbHinban.Columns("DSIIRE4").DefaultValue = 0
        gdtbHinban.Columns.Add("DURIAGE4", GetType(Decimal))
        gdtbHinban.Columns("DURIAGE4").DefaultValue = 0
        gdtbHinban.Columns.Add("DHENPIN4", GetType(Decimal))
        gdtbHinban.Columns("DHENPIN4").DefaultValue = 0
        gdtbHinban.Columns.Add("DZAIKO4", GetType(Decimal))
        gdtbHinban.Columns("DZAIKO4").DefaultValue = 0
        gdtbHinban.Columns.Add("DSYOUKA4", GetType(Decimal))
        gdtbHinban.Columns("DSYOUKA4").DefaultValue = 0
        gdtbHinban.Columns.Add("DSYOUKAP4", GetType(Decimal))
        gdtbHinban.Columns("DSYOUKAP4").DefaultValue = 0
        gdtbHinban.Columns.Add("DKAISYU4", GetType(Decimal))
        gdtbHinban.Columns("DKAISYU4").DefaultValue = 0
        gdtbHinban.Columns.Add("DSORI4", GetType(Decimal))
        gdtbHinban.Columns("DSORI4").DefaultValue = 0
        ' The A-prefixed SIIRE and URIAGE pairs follow the same 1-to-4 numbering as the slot
        ' groups above.
        gdtbHinban.Columns.Add("ASIIRE1", GetType(Decimal))
        gdtbHinban.Columns("ASIIRE1").DefaultValue = 0
        gdtbHinban.Columns.Add("AURIAGE1", GetType(Decimal))
        gdtbHinban.Columns("AURIAGE1").DefaultValue = 0
        gdtbHinban.Columns.Add("ASIIRE2", GetType(Decimal))
        gdtbHinban.Columns("ASIIRE2").DefaultValue = 0
        gdtbHinban.Columns.Add("AURIAGE2", GetType(Decimal))
        gdtbHinban.Columns("AURIAGE2").DefaultValue = 0
        gdtbHinban.Columns.Add("ASIIRE3", GetType(Decimal))
        gdtbHinban.Columns("ASIIRE3").DefaultValue = 0
        gdtbHinban.Columns.Add("AURIAGE3", GetType(Decimal))
        gdtbHinban.Columns("AURIAGE3").DefaultValue = 0
        gdtbHinban.Columns.Add("ASIIRE4", GetType(Decimal))
        gdtbHinban.Columns("ASIIRE4").DefaultValue = 0
        gdtbHinban.Columns.Add("AURIAGE4", GetType(Decimal))
        gdtbHinban.Columns("AURIAGE4").DefaultValue = 0

        ' PURIAGE1 to 4 and ZDKEI1 to 4 complete the per-slot Decimal columns, all defaulting to
        ' 0.
        gdtbHinban.Columns.Add("PURIAGE1", GetType(Decimal))
        gdtbHinban.Columns("PURIAGE1").DefaultValue = 0
        gdtbHinban.Columns.Add("PURIAGE2", GetType(Decimal))
        gdtbHinban.Columns("PURIAGE2").DefaultValue = 0
        gdtbHinban.Columns.Add("PURIAGE3", GetType(Decimal))
        gdtbHinban.Columns("PURIAGE3").DefaultValue = 0
        gdtbHinban.Columns.Add("PURIAGE4", GetType(Decimal))
        gdtbHinban.Columns("PURIAGE4").DefaultValue = 0
        gdtbHinban.Columns.Add("ZDKEI1", GetType(Decimal))
        gdtbHinban.Columns("ZDKEI1").DefaultValue = 0
        gdtbHinban.Columns.Add("ZDKEI2", GetType(Decimal))
        gdtbHinban.Columns("ZDKEI2").DefaultValue = 0
        gdtbHinban.Columns.Add("ZDKEI3", GetType(Decimal))
        gdtbHinban.Columns("ZDKEI3").DefaultValue = 0
        gdtbHinban.Columns.Add("ZDKEI4", GetType(Decimal))
        gdtbHinban.Columns("ZDKEI4").DefaultValue = 0
    End Sub

    ''' <summary>
    ''' Lays out gdtbTenpo with a single-column key TENPOCD, plus a name and an Integer NO. Adding a
    ''' store code twice throws a ConstraintException.
    ''' </summary>
    Private Sub subTenpoDataTable_Set()
        Dim wPKey(0) As DataColumn

        gdtbTenpo.Clear()

        '主キー
        wPKey(0) = gdtbTenpo.Columns.Add("TENPOCD", GetType(Integer))
        gdtbTenpo.Columns("TENPOCD").DefaultValue = 0

        gdtbTenpo.PrimaryKey = wPKey

        gdtbTenpo.Columns.Add("TENPONM", GetType(String))
        gdtbTenpo.Columns("TENPONM").DefaultValue = ""

        gdtbTenpo.Columns.Add("NO", GetType(Integer))
        gdtbTenpo.Columns("NO").DefaultValue = 0


    End Sub

    ''' <summary>
    ''' Lays out gdtbSyohn, keyed on TENPO plus JAN. HINBAN and MAKER are plain columns here, not
    ''' key columns, so many JAN rows may point to the same maker and item.
    ''' </summary>
    Private Sub subSyohnDataTable_Set()

        Dim wPKey(1) As DataColumn

        gdtbSyohn.Clear()

        '主キーﾌｨｰﾙﾄﾞ
        wPKey(0) = gdtbSyohn.Columns.Add("TENPO", GetType(Integer))
        gdtbSyohn.Columns.Item("TENPO").DefaultValue = 0
        ' JAN is Long so the column can hold values above the Int32 limit of 2,147,483,647. The
        ' Integer 0 default is converted to Long by the column.
        wPKey(1) = gdtbSyohn.Columns.Add("JAN", GetType(Long))
        gdtbSyohn.Columns.Item("JAN").DefaultValue = 0

        gdtbSyohn.PrimaryKey = wPKey

        gdtbSyohn.Columns.Add("HINBAN", GetType(String))
        gdtbSyohn.Columns.Item("HINBAN").DefaultValue = ""

        gdtbSyohn.Columns.Add("MAKER", GetType(Integer))
        gdtbSyohn.Columns.Item("MAKER").DefaultValue = 0
        gdtbSyohn.Columns.Add("DKIN", GetType(Integer))
        gdtbSyohn.Columns.Item("DKIN").DefaultValue = 0

    End Sub
    '----------------------------------------------------------------------
    ' Function
    '----------------------------------------------------------------------
    '処理内容：店舗範囲（＊）の項目を抽出条件の配列に移す
    '　　　　　（店舗フリー選択（抽出））
    '摘要　　：
    '----------------------------------------------------------------------
    Private Sub sub店舗_範囲_To_集計()
        Dim intTenpo_IDX As Integer
        Dim intCnt As Integer
        Dim intTEnpo_MAX As Integer

        ' Only the first mintTenpo_Max entries of the selection form's array are scanned. Entries
        ' past that count are ignored even if they are marked.
        intTEnpo_MAX = gFrm店舗選択.mintTenpo_Max

        '選択時
        If gudt検索条件.intTenpo_Sel <> 0 Then
            ' Nothing on gFrm集計明細 is touched when intTenpo_Sel is 0, so values set by an earlier
            ' call stay as they were.
            With gFrm集計明細
                ' The index starts at -1 so that the first selected store increments it to 0, the
                ' first array slot.
                intCnt = -1

                ' Entry 3 of gPara基本 gets its where-flag set whenever a selection mode is on, even
                ' if no store ends up ticked.
                .gPara基本(3).blnWhereFlag = True

                ' ReDim to upper bound -1 leaves an empty array. Together with the count reset,
                ' this drops any list left from an earlier run before the new one is built.
                ReDim .mudtTENPO_SET(-1)
                .mintTENPO_Free_MAX = 0
                .mblnTenpoFree = True

                ' Only entries whose blnTSEL is True are copied, in their original order, so the
                ' result is a packed list with no gaps. For example, with a maximum of 5 and
                ' entries 1 and 3 ticked, the array becomes the codes of those two entries and the
                ' count becomes 2.
                For intTenpo_IDX = 0 To intTEnpo_MAX - 1
                    If gFrm店舗選択.mudtTENPO_SET(intTenpo_IDX).blnTSEL = True Then

                        intCnt = intCnt + 1

                        ' The count is kept equal to the array length after each append. If
                        ' nothing is ticked, the count stays 0 and the array stays empty.
                        .mintTENPO_Free_MAX = intCnt + 1
                        ' Preserve keeps the codes already copied while the array grows by one
                        ' element for the new code.
                        ReDim Preserve .mudtTENPO_SET(intCnt)
                        .mudtTENPO_SET(intCnt) = gFrm店舗選択.mudtTENPO_SET(intTenpo_IDX).intCd

                    End If

                Next intTenpo_IDX
            End With
        End If

    End Sub

#End Region

End Class
