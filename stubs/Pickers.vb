' Stand-in for the maker's pick and search dialogs: the store, season, maker and supplier pickers
' (a master's rows in a code range, each with a tick box), the master search behind gFrmMs_Get,
' and the password dialog behind gobjPassWord.
Imports System.Data.OracleClient

Namespace CmnLib

    Public Structure udtTENPO_SET
        Public blnTSEL As Boolean
        Public intCd As Integer
        Public strTNM As String
    End Structure

    Public Structure udtSEL_SET
        Public blnSEL As Boolean
        Public intCd As Integer
        Public strNM As String
    End Structure

    ''' <summary>Lists the rows of one master with tick boxes. Enter or OK confirms (mblnOutFlag),
    ''' Esc or cancel leaves mblnOutFlag False. The rows of the last opening are kept while the
    ''' caller's count still holds them.</summary>
    Public MustInherit Class FrmSelect
        Inherits Form

        Public gobjcommDB As clsCommDB
        Public mcnnMate As OracleConnection
        Public mstr名称 As String = ""
        Public mblnOutFlag As Boolean

        Protected ReadOnly mlstRows As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True, .Font = New Font(FontFamily.GenericSansSerif, 12)}
        Protected ReadOnly mlstCd As New List(Of Integer)

        Public Sub New()
            Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
            Dim btnOK As New Button With {.Text = "確定", .DialogResult = DialogResult.OK}
            Dim btnCancel As New Button With {.Text = "取消", .DialogResult = DialogResult.Cancel}
            pnl.Controls.AddRange(New Control() {btnCancel, btnOK})
            Controls.Add(mlstRows)
            Controls.Add(pnl)
            AcceptButton = btnOK
            CancelButton = btnCancel
            StartPosition = FormStartPosition.CenterScreen
            Size = New Size(420, 480)
        End Sub

        ''' <summary>Puts the caller's kept rows, or those read from the master, into the list.</summary>
        Protected MustOverride Sub subRead()
        ''' <summary>Hands the rows and ticks back to the caller's members.</summary>
        Protected MustOverride Sub subWrite()

        Protected Sub subAdd(ByVal intCd As Integer, ByVal strNM As String, ByVal blnSEL As Boolean)
            mlstCd.Add(intCd)
            mlstRows.Items.Add(Format(intCd, "000000") & "  " & strNM, blnSEL)
        End Sub

        Protected Sub subSelect(ByVal strTable As String, ByVal intFrom As Integer, ByVal intTo As Integer)
            Using cmd As New OracleCommand("SELECT CD, NM FROM " & strTable & " WHERE KAISYA = :K AND CD BETWEEN :F AND :T ORDER BY CD", mcnnMate)
                cmd.Parameters.Add(New OracleParameter("K", CInt(gobjcommDB.Xml初期設定.Xml会社)))
                cmd.Parameters.Add(New OracleParameter("F", intFrom))
                cmd.Parameters.Add(New OracleParameter("T", intTo))
                Using drd As OracleDataReader = cmd.ExecuteReader()
                    While drd.Read()
                        subAdd(CInt(drd("CD")), CStr(drd("NM")), False)
                    End While
                End Using
            End Using
        End Sub

        Protected Sub subAddAll(ByVal udtSET() As udtSEL_SET, ByVal intMax As Integer)
            For intI As Integer = 0 To intMax - 1
                subAdd(udtSET(intI).intCd, udtSET(intI).strNM, udtSET(intI).blnSEL)
            Next
        End Sub

        Protected Function FncWriteAll(ByRef udtSET() As udtSEL_SET) As Integer
            ReDim udtSET(mlstCd.Count - 1)
            For intI As Integer = 0 To mlstCd.Count - 1
                udtSET(intI).intCd = mlstCd(intI)
                udtSET(intI).strNM = FncNM(intI)
                udtSET(intI).blnSEL = mlstRows.GetItemChecked(intI)
            Next
            Return mlstCd.Count
        End Function

        Protected Function FncNM(ByVal intI As Integer) As String
            Return CStr(mlstRows.Items(intI)).Substring(8)
        End Function

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not Visible Then Exit Sub
            Text = mstr名称 & "選択"
            mblnOutFlag = False
            mlstCd.Clear()
            mlstRows.Items.Clear()
            subRead()
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            If DialogResult = DialogResult.OK Then
                subWrite()
                mblnOutFlag = True
            End If
        End Sub
    End Class

    Public Class FrmSelect店舗
        Inherits FrmSelect
        Public mint店舗選択 As Integer
        Public mintTenpo_S As Integer
        Public mintTenpo_E As Integer
        Public mintTenpo_Max As Integer
        Public mudtTENPO_SET(-1) As udtTENPO_SET

        Protected Overrides Sub subRead()
            If mintTenpo_Max = 0 Then subSelect("TENPO", mintTenpo_S, mintTenpo_E)
            For intI As Integer = 0 To mintTenpo_Max - 1
                subAdd(mudtTENPO_SET(intI).intCd, mudtTENPO_SET(intI).strTNM, mudtTENPO_SET(intI).blnTSEL)
            Next
        End Sub

        Protected Overrides Sub subWrite()
            mintTenpo_Max = mlstCd.Count
            ReDim mudtTENPO_SET(mintTenpo_Max - 1)
            For intI As Integer = 0 To mintTenpo_Max - 1
                mudtTENPO_SET(intI).intCd = mlstCd(intI)
                mudtTENPO_SET(intI).strTNM = FncNM(intI)
                mudtTENPO_SET(intI).blnTSEL = mlstRows.GetItemChecked(intI)
            Next
        End Sub
    End Class

    Public Class FrmSelect季節
        Inherits FrmSelect
        Public mint季節選択 As Integer
        Public mintKisetu_S As Integer
        Public mintKisetu_E As Integer
        Public mintKisetu_Max As Integer
        Public mudtKISETU_SET(-1) As udtSEL_SET

        Protected Overrides Sub subRead()
            If mintKisetu_Max = 0 Then subSelect("KISETU", mintKisetu_S, mintKisetu_E)
            subAddAll(mudtKISETU_SET, mintKisetu_Max)
        End Sub

        Protected Overrides Sub subWrite()
            mintKisetu_Max = FncWriteAll(mudtKISETU_SET)
        End Sub
    End Class

    Public Class FrmSelectメーカー
        Inherits FrmSelect
        Public mintメーカー選択 As Integer
        Public mintmaker_S As Integer
        Public mintmaker_E As Integer
        Public mintmaker_Max As Integer
        Public mudtmaker_SET(-1) As udtSEL_SET

        Protected Overrides Sub subRead()
            If mintmaker_Max = 0 Then subSelect("MAKER", mintmaker_S, mintmaker_E)
            subAddAll(mudtmaker_SET, mintmaker_Max)
        End Sub

        Protected Overrides Sub subWrite()
            mintmaker_Max = FncWriteAll(mudtmaker_SET)
        End Sub
    End Class

    Public Class FrmSelect仕入先
        Inherits FrmSelect
        Public mint仕入先選択 As Integer
        Public mintSiire_S As Integer
        Public mintSiire_E As Integer
        Public mintSiire_Max As Integer
        Public mudtSiire_SET(-1) As udtSEL_SET

        Protected Overrides Sub subRead()
            If mintSiire_Max = 0 Then subSelect("SIIRE", mintSiire_S, mintSiire_E)
            subAddAll(mudtSiire_SET, mintSiire_Max)
        End Sub

        Protected Overrides Sub subWrite()
            mintSiire_Max = FncWriteAll(mudtSiire_SET)
        End Sub
    End Class

    ''' <summary>Master search: master 30 lists the company's product numbers (HINBAN) with their
    ''' names. Enter or a double click returns the code in mstrOutCD with mblnOutFlag.</summary>
    Public Class FrmMs_Get
        Inherits Form

        Public mcnnMate As OracleConnection
        Public mobjCmn As clsCommDB
        Public mblnInCond1_Flag As Boolean
        Public mstrInCond1_Name As String = ""
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        Public mblnInCond2_Flag As Boolean
        Public mstrInCond2_Name As String = ""
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long
        Public mintInMaster As Integer
        Public mintInKaisya As Integer
        Public mblnOutFlag As Boolean
        Public mstrOutCD As String = ""

        Private ReadOnly mlstRows As New ListBox With {.Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 11)}
        Private ReadOnly mlstCd As New List(Of String)

        Public Sub New()
            Controls.Add(mlstRows)
            KeyPreview = True
            StartPosition = FormStartPosition.CenterScreen
            Size = New Size(520, 480)
            AddHandler mlstRows.DoubleClick, Sub() subChoose()
        End Sub

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not Visible Then Exit Sub
            Text = "品番検索"
            mblnOutFlag = False
            mstrOutCD = ""
            mlstCd.Clear()
            mlstRows.Items.Clear()
            If mintInMaster <> 30 Then Exit Sub
            Using cmd As New OracleCommand("SELECT HINBAN, MIN(NM) AS NM FROM HINBAN WHERE KAISYA = :K GROUP BY HINBAN ORDER BY HINBAN", mcnnMate)
                cmd.Parameters.Add(New OracleParameter("K", mintInKaisya))
                Using drd As OracleDataReader = cmd.ExecuteReader()
                    While drd.Read()
                        mlstCd.Add(CStr(drd("HINBAN")))
                        mlstRows.Items.Add(CStr(drd("HINBAN")).PadRight(16) & CStr(drd("NM")))
                    End While
                End Using
            End Using
            If mlstRows.Items.Count > 0 Then mlstRows.SelectedIndex = 0
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Enter Then subChoose()
            If e.KeyCode = Keys.Escape Then Close()
        End Sub

        Private Sub subChoose()
            If mlstRows.SelectedIndex < 0 Then Exit Sub
            mstrOutCD = mlstCd(mlstRows.SelectedIndex)
            mblnOutFlag = True
            Close()
        End Sub
    End Class

    ''' <summary>Asks for the administrator password; the number typed is left in mintPassWord
    ''' (0 when cancelled or not a number).</summary>
    Public Class FrmPassWord
        Inherits Form

        Public mintPassWord As Integer
        Private ReadOnly mtxtPass As New TextBox With {.UseSystemPasswordChar = True, .Dock = DockStyle.Top}

        Public Sub New()
            Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
            Controls.Add(mtxtPass)
            Controls.Add(btnOK)
            AcceptButton = btnOK
            Text = "パスワード"
            StartPosition = FormStartPosition.CenterScreen
            Size = New Size(260, 110)
        End Sub

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not Visible Then Exit Sub
            mtxtPass.Text = ""
            mintPassWord = 0
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            If DialogResult = DialogResult.OK Then Integer.TryParse(mtxtPass.Text, mintPassWord)
        End Sub
    End Class

End Namespace
