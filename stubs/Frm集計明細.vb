' Stand-in for the maker's aggregation engine Frm集計明細: a dialog that the caller fills, shows and
' reads back. It computes from the ledgers (HACYU orders, SITZM stock in and out, URTZM sales) one
' row per store and JAN of SYOHN that passes the filters, ordered by the group keys, shows its
' progress and closes itself; Esc cancels (gblnCancel).
Imports System.Data.OracleClient

Namespace Frm集計明細

    Public Class clsPara基本
        Public blnWhereFlag As Boolean
        Public lngFrom As Long
        Public lngTo As Long
        ''' <summary>Sort order among the keys; -1 leaves the key out.</summary>
        Public intGroup As Integer = -1
    End Class

    Public Class clsPara取得
        Public blnGetFlag As Boolean
        ''' <summary>Sign with which the item counts in the stock (TOT1_*); 0 leaves it out.</summary>
        Public intTotal41 As Integer
    End Class

    Public Class clsPara明細
        Public blnGetFlag As Boolean
    End Class

    Public Class mFrm集計明細
        Inherits Form

        Public gcnnMate As OracleConnection
        Public gintDataTableNo As Integer
        Public gintBaraType As Integer
        Public gblnFrmDisp As Boolean
        Public gblnCancel As Boolean
        ''' <summary>1 date, 3 store, 7 supplier, 8 maker, 10 stock date, 26 品番, 27 colour,
        ''' 28 size, 29 season.</summary>
        Public gPara基本 As List(Of clsPara基本)
        Public gPara取得 As List(Of clsPara取得)
        Public gPara明細 As List(Of clsPara明細)
        Public gstrHINBANFrom As String = ""
        Public gstrHINBANTo As String = ""
        Public mblnTenpoFree As Boolean
        Public mudtTENPO_SET() As Integer
        Public mintTENPO_Free_MAX As Integer
        Public mblnMakerFree As Boolean
        Public mudtMAKER_SET() As Integer
        Public mintMAKER_Free_MAX As Integer
        Public mblnSiireFree As Boolean
        Public mudtSIIRE_SET() As Integer
        Public mintSIIRE_Free_MAX As Integer
        Public mblnKisetuFree As Boolean
        Public mudtKISETU_SET() As Integer
        Public mintKISETU_Free_MAX As Integer
        Public gudtOutTable_1 As New DataTable

        Private ReadOnly mpgbBar As New ProgressBar With {.Dock = DockStyle.Bottom}
        Private mblnEsc As Boolean
        Private WithEvents mtmrStart As New Timer With {.Interval = 1}

        ''' <summary>Column of SYOHN S behind each gPara基本 index used as a filter or group key.</summary>
        Private Shared ReadOnly mdicKey As New Dictionary(Of Integer, String) From {
            {1, "S.UDATE"}, {3, "S.TENPO"}, {7, "S.SIIRE"}, {8, "S.MAKER"}, {10, "S.UDATE"},
            {26, "S.HINBAN"}, {27, "S.COLONO"}, {28, "S.SIZENO"}, {29, "S.KISETU"}}

        ''' <summary>Stock items 1 and 7 to 12 of gPara取得: ledger, kinds and the sign of KOSU.</summary>
        Private Shared ReadOnly mdicStock As New Dictionary(Of Integer, String) From {
            {1, "SITZM:1,11,12:1"}, {7, "SITZM:3:1"}, {8, "SITZM:4:1"}, {9, "SITZM:5:1"},
            {10, "SITZM:6:1"}, {11, "URTZM:1,2:1"}, {12, "SITZM:2:-1"}}

        Public Sub New()
            Controls.Add(New Label With {.Text = "集計中・・・ (Esc で中止)", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
            Controls.Add(mpgbBar)
            Text = "集計"
            KeyPreview = True
            StartPosition = FormStartPosition.CenterScreen
            Size = New Size(320, 120)
            subPara_new()
        End Sub

        ''' <summary>Puts every setting back to its start.</summary>
        Public Sub subPara_new()
            gPara基本 = New List(Of clsPara基本)
            gPara取得 = New List(Of clsPara取得)
            gPara明細 = New List(Of clsPara明細)
            For intI As Integer = 0 To 99
                gPara基本.Add(New clsPara基本)
                gPara取得.Add(New clsPara取得)
                gPara明細.Add(New clsPara明細)
            Next
            gstrHINBANFrom = ""
            gstrHINBANTo = ""
            mblnTenpoFree = False : mudtTENPO_SET = New Integer() {} : mintTENPO_Free_MAX = 0
            mblnMakerFree = False : mudtMAKER_SET = New Integer() {} : mintMAKER_Free_MAX = 0
            mblnSiireFree = False : mudtSIIRE_SET = New Integer() {} : mintSIIRE_Free_MAX = 0
            mblnKisetuFree = False : mudtKISETU_SET = New Integer() {} : mintKISETU_Free_MAX = 0
            gblnCancel = False
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Escape Then mblnEsc = True
        End Sub

        ''' <summary>Starts the computation once the dialog shows.</summary>
        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then mtmrStart.Start()
        End Sub

        Private Sub sub集計() Handles mtmrStart.Tick
            mtmrStart.Stop()
            mblnEsc = False
            gblnCancel = False
            Try
                Dim dtb As DataTable = Fnc集計()
                mpgbBar.Maximum = Math.Max(dtb.Rows.Count, 1)
                For intI As Integer = 0 To dtb.Rows.Count - 1
                    mpgbBar.Value = intI + 1
                    If intI Mod 50 = 0 Then Application.DoEvents()
                    If mblnEsc Then Exit For
                Next
                Application.DoEvents()
                gblnCancel = mblnEsc
                gudtOutTable_1 = dtb
            Catch ex As Exception
                gblnCancel = True
            Finally
                Close()
            End Try
        End Sub

        Private Function FncIn(ByVal strColumn As String, ByVal strName As String, ByVal intCodes() As Integer, ByVal intMax As Integer, ByVal cmd As OracleCommand) As String
            Dim lstName As New List(Of String)
            For intI As Integer = 0 To intMax - 1
                lstName.Add(":" & strName & intI)
                cmd.Parameters.Add(New OracleParameter(strName & intI, intCodes(intI)))
            Next
            If lstName.Count = 0 Then Return " AND 1 = 0"
            Return " AND " & strColumn & " IN (" & String.Join(",", lstName) & ")"
        End Function

        ''' <summary>Sum of a ledger's KOSU (or another column) for the row's store and JAN.</summary>
        Private Shared Function FncSum(ByVal strLedger As String, ByVal strKubn As String, ByVal strColumn As String, ByVal strDate As String) As String
            Return "IFNULL((SELECT SUM(L." & strColumn & ") FROM " & strLedger & " L WHERE L.KAISYA = S.KAISYA AND L.TENPO = S.TENPO AND L.JAN = S.CD" &
                   " AND L.DELDATE = 0 AND L.KUBN IN (" & strKubn & ")" & strDate & "), 0)"
        End Function

        Private Function Fnc集計() As DataTable
            Dim cmd As New OracleCommand With {.Connection = gcnnMate}
            Dim strDate As String = ""
            If gPara基本(1).blnWhereFlag Then
                strDate = " AND L.S_DATE BETWEEN :DF AND :DT"
                cmd.Parameters.Add(New OracleParameter("DF", gPara基本(1).lngFrom))
                cmd.Parameters.Add(New OracleParameter("DT", gPara基本(1).lngTo))
            End If
            Dim strStock As String = ""
            If gPara基本(1).lngTo > 0 Then
                strStock = " AND L.S_DATE <= :ST"
                cmd.Parameters.Add(New OracleParameter("ST", gPara基本(1).lngTo))
            End If

            Dim strTot As String = "0"
            For Each kvp As KeyValuePair(Of Integer, String) In mdicStock
                Dim intSign As Integer = gPara取得(kvp.Key).intTotal41
                If gPara取得(kvp.Key).blnGetFlag AndAlso intSign <> 0 Then
                    Dim strPart() As String = kvp.Value.Split(":"c)
                    strTot &= " + (" & intSign * CInt(strPart(2)) & ") * " & FncSum(strPart(0), strPart(1), "KOSU", strStock)
                End If
            Next

            Dim strSQL As String = "SELECT S.MAKER AS GMAKER, S.HINBAN AS GHINBAN, S.COLONO AS GCOLOR, S.SIZENO AS GSIZE, S.TENPO AS GTENPO, S.CD AS GSYOHN" &
                ", " & FncSum("HACYU", "1", "KOSU", strDate) & " AS HACYU_S_KOSU" &
                ", " & FncSum("SITZM", "1", "KOSU", strDate) & " AS SIR_KOSU" &
                ", " & FncSum("SITZM", "1", "DKEI", strDate) & " AS SIR_DKEI" &
                ", " & FncSum("SITZM", "2", "KOSU", strDate) & " AS SIR_H_KOSU" &
                ", " & FncSum("SITZM", "2", "DKEI", strDate) & " AS SIR_H_DKEI" &
                ", " & FncSum("SITZM", "12", "KOSU", strDate) & " AS FUR_O_KOSU" &
                ", " & FncSum("SITZM", "12", "DKEI", strDate) & " AS FUR_O_DKEI" &
                ", " & FncSum("SITZM", "11", "KOSU", strDate) & " AS FUR_I_KOSU" &
                ", " & FncSum("SITZM", "11", "DKEI", strDate) & " AS FUR_I_DKEI" &
                ", " & FncSum("URTZM", "1,2", "KOSU", strDate) & " AS URIALL_KOSU" &
                ", " & FncSum("URTZM", "1,2", "URKEI", strDate) & " AS URIALL_URKEI" &
                ", " & strTot & " AS TOT1_KOSU" &
                ", (" & strTot & ") * S.DKIN AS TOT1_DKEI"
            If gPara取得(68).blnGetFlag Then
                strSQL &= ", S.MAKER AS TENPOJAN_COUNT, S.HINBAN AS TENPOJAN_HINBAN, S.DKIN AS TENPOJAN_URKEI"
            End If
            strSQL &= " FROM SYOHN S WHERE S.DELDATE = 0"
            If gPara基本(3).blnWhereFlag AndAlso mblnTenpoFree Then strSQL &= FncIn("S.TENPO", "TP", mudtTENPO_SET, mintTENPO_Free_MAX, cmd)
            If gPara基本(7).blnWhereFlag AndAlso mblnSiireFree Then strSQL &= FncIn("S.SIIRE", "SI", mudtSIIRE_SET, mintSIIRE_Free_MAX, cmd)
            If gPara基本(8).blnWhereFlag AndAlso mblnMakerFree Then strSQL &= FncIn("S.MAKER", "MK", mudtMAKER_SET, mintMAKER_Free_MAX, cmd)
            If gPara基本(29).blnWhereFlag AndAlso mblnKisetuFree Then strSQL &= FncIn("S.KISETU", "KS", mudtKISETU_SET, mintKISETU_Free_MAX, cmd)
            If gPara基本(26).blnWhereFlag Then
                strSQL &= " AND S.HINBAN BETWEEN :HF AND :HT"
                cmd.Parameters.Add(New OracleParameter("HF", gstrHINBANFrom))
                cmd.Parameters.Add(New OracleParameter("HT", gstrHINBANTo))
            End If

            Dim lstOrder As New List(Of KeyValuePair(Of Integer, String))
            For Each kvp As KeyValuePair(Of Integer, String) In mdicKey
                If gPara基本(kvp.Key).intGroup >= 0 Then lstOrder.Add(New KeyValuePair(Of Integer, String)(gPara基本(kvp.Key).intGroup, kvp.Value))
            Next
            lstOrder.Sort(Function(a, b) a.Key.CompareTo(b.Key))
            Dim lstSort As New List(Of String)
            For Each kvp As KeyValuePair(Of Integer, String) In lstOrder
                lstSort.Add(kvp.Value)
            Next
            lstSort.Add("S.TENPO")
            lstSort.Add("S.CD")
            cmd.CommandText = strSQL & " ORDER BY " & String.Join(", ", lstSort)

            Dim dtb As New DataTable
            Using drd As OracleDataReader = cmd.ExecuteReader()
                dtb.Load(drd)
            End Using
            Return dtb
        End Function
    End Class

End Namespace
