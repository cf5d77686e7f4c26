' Stand-in for the maker's input box NnsTextBox: a TextBox with the properties the designer sets.
' Date mode checks a yyyy/MM/dd date on leaving; 半角英数 mode takes half-width letters and digits
' up to NnsMaxByte bytes; Enter moves on; entering selects the text.
Imports System.ComponentModel

Namespace NnsTextBox

    Public Class NnsTextBox
        Inherits TextBox

        Public Enum CHAR_MODE
            半角のみ
            全角のみ
            すべて
        End Enum

        Public Enum USE_MODE
            すべて
            数値
            DATE_TIME
            半角英数
        End Enum

        ''' <summary>Off while a key such as F1 or F3 is pressed, so leaving is not checked.</summary>
        Public Shared NnsExitCheckSh As Boolean = True

        Public Property NnsCharMode As CHAR_MODE
        Public Property NnsDecimal As Integer
        Public Property NnsDefault As String = ""
        Public Property NnsErrValue As Boolean
        Public Property NnsExitCheck As Boolean
        Public Property NnsFormat As String = ""
        Public Property NnsMaxByte As Integer = 32767
        Public Property NnsMaxValue As Decimal
        Public Property NnsMinValue As Decimal
        Public Property NnsMode As USE_MODE
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            MyBase.OnEnter(e)
            If NnsSelAll Then SelectAll()
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Enter AndAlso NnsNextFocus Then
                e.SuppressKeyPress = True
                FindForm()?.SelectNextControl(Me, True, True, True, True)
            End If
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If Char.IsControl(e.KeyChar) Then Exit Sub
            Select Case NnsMode
                Case USE_MODE.半角英数
                    Dim strNew As String = Text.Remove(SelectionStart, SelectionLength).Insert(SelectionStart, e.KeyChar)
                    If Not (e.KeyChar < ChrW(128) AndAlso Char.IsLetterOrDigit(e.KeyChar)) OrElse FncByte(strNew) > NnsMaxByte Then e.Handled = True
                Case USE_MODE.DATE_TIME
                    If Not (Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "/"c) Then e.Handled = True
            End Select
        End Sub

        Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
            MyBase.OnValidating(e)
            If Not (NnsExitCheck AndAlso NnsExitCheckSh) Then Exit Sub
            If NnsMode = USE_MODE.DATE_TIME AndAlso Not FncDateChk() Then
                MsgBox(NnsMsg)
                e.Cancel = True
            End If
        End Sub

        ''' <summary>Eight digits (slashes aside) inside the min-max range that make a real date, or
        ''' 0 where the range allows it.</summary>
        Private Function FncDateChk() As Boolean
            Dim strNum As String = Text.Replace("/", "")
            Dim lngValue As Long
            If strNum.Length <> 8 OrElse Not Long.TryParse(strNum, lngValue) Then Return False
            If lngValue < NnsMinValue OrElse lngValue > NnsMaxValue Then Return False
            If lngValue = 0 Then Return True
            Dim dtm As Date
            If Not Date.TryParseExact(strNum, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, dtm) Then Return False
            Text = dtm.ToString("yyyy/MM/dd")
            Return True
        End Function

        Private Shared Function FncByte(ByVal strText As String) As Integer
            Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strText)
        End Function
    End Class

End Namespace
