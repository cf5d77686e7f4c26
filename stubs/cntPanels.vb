' Stand-in for the maker's panel controls (cntFkeyPanel, cntHaedPanel): the function-key panel with
' its message line and progress bar, and the header panel, with the members the screens use.

Namespace cntFkeyPanel

    ''' <summary>Function keys F1 to F12, and F13 to F24 (Shift) as a second row on the same
    ''' buttons; a message line (mode 5) and a progress bar (mode 6).</summary>
    Public Class cntFkeyPanel
        Inherits UserControl

        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String = ""
        ''' <summary>0: the number of steps, 1: the step reached.</summary>
        Public mcntFPintPbar(1) As Integer

        Public Event cntFkey_Down(ByVal e As Integer)
        Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer)

        Private mintRow As Integer = 1
        Private ReadOnly mbtnKey(12) As Button
        Private ReadOnly mlblMsg As New Label
        Private ReadOnly mpgbBar As New ProgressBar

        Public Sub New()
            For intI As Integer = 1 To 12
                Dim btn As New Button With {.Tag = intI, .TabStop = False, .Font = New Font(FontFamily.GenericSansSerif, 9)}
                AddHandler btn.Click, Sub(sender, e) cntFkey_Down_Chk(CInt(CType(sender, Button).Tag))
                AddHandler btn.MouseEnter, Sub(sender, e) RaiseEvent cntFkey_Mouse(True, CInt(CType(sender, Button).Tag) + (mintRow - 1) * 12)
                AddHandler btn.MouseLeave, Sub(sender, e) RaiseEvent cntFkey_Mouse(False, CInt(CType(sender, Button).Tag) + (mintRow - 1) * 12)
                mbtnKey(intI) = btn
                Controls.Add(btn)
            Next
            mlblMsg.BorderStyle = BorderStyle.Fixed3D
            mlblMsg.TextAlign = ContentAlignment.MiddleLeft
            Controls.Add(mlblMsg)
            Controls.Add(mpgbBar)
            mcntFP_Init()
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If mbtnKey Is Nothing OrElse mbtnKey(12) Is Nothing Then Exit Sub
            Dim intW As Integer = Math.Max(Width \ 12, 1)
            For intI As Integer = 1 To 12
                mbtnKey(intI).SetBounds((intI - 1) * intW, Height - 46, intW - 2, 44)
            Next
            mlblMsg.SetBounds(0, 2, Width * 3 \ 4, 28)
            mpgbBar.SetBounds(Width * 3 \ 4 + 4, 2, Width \ 4 - 8, 28)
        End Sub

        Public Sub mcntFP_Init()
            For intI As Integer = 0 To 24
                mcntFPintF_FUNC(intI) = False
                mcntFPstrL_NAME(intI) = ""
                mcntFPstrB_NAME(intI) = ""
                mcntFPcolBColor(intI) = SystemColors.Control
                mcntFPcolFColor(intI) = SystemColors.ControlText
            Next
            mcntFPstrMsg = ""
        End Sub

        ''' <summary>1: first row of keys, 2: Shift row, 5: message line, 6: progress bar.</summary>
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1, 2
                    mintRow = intMode
                    For intI As Integer = 1 To 12
                        Dim intKey As Integer = intI + (intMode - 1) * 12
                        With mbtnKey(intI)
                            .Text = mcntFPstrL_NAME(intKey) & vbCrLf & mcntFPstrB_NAME(intKey)
                            .Enabled = mcntFPintF_FUNC(intKey)
                            .BackColor = mcntFPcolBColor(intKey)
                            .ForeColor = mcntFPcolFColor(intKey)
                        End With
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    mpgbBar.Maximum = Math.Max(mcntFPintPbar(0), 1)
                    mpgbBar.Value = Math.Max(0, Math.Min(mcntFPintPbar(1), mpgbBar.Maximum))
            End Select
        End Sub

        ''' <summary>Raises cntFkey_Down for an enabled key; while Shift is held, F1 to F12 stand
        ''' for F13 to F24.</summary>
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            If intKey <= 12 AndAlso (ModifierKeys And Keys.Shift) = Keys.Shift Then intKey += 12
            If intKey < 1 OrElse intKey > 24 Then Exit Sub
            If mcntFPintF_FUNC(intKey) Then RaiseEvent cntFkey_Down(intKey)
        End Sub

    End Class

End Namespace

Namespace cntHaedPanel

    ''' <summary>Slot 0 the title, 1 the name, 2 the version, 3 to 10 store, terminal and staff,
    ''' 11 the printer.</summary>
    Public Class cntHeadPanel
        Inherits UserControl

        Public mcntHP_NAME(11) As String
        Private ReadOnly mlblName(11) As Label

        Public Sub New()
            For intI As Integer = 0 To 11
                mlblName(intI) = New Label With {.AutoSize = True}
                Controls.Add(mlblName(intI))
            Next
            mlblName(0).Font = New Font(FontFamily.GenericSansSerif, 18, FontStyle.Bold)
            mlblName(0).Location = New Point(8, 8)
            mlblName(1).Location = New Point(8, 74)
            mlblName(2).Location = New Point(300, 74)
            For intI As Integer = 3 To 9
                mlblName(intI).Location = New Point(420 + (intI - 3) * 80, 12)
            Next
            mlblName(10).Location = New Point(420, 36)
            mlblName(11).Location = New Point(420, 74)
            mcntHP_Init()
        End Sub

        Public Sub mcntHP_Init()
            For intI As Integer = 0 To 11
                mcntHP_NAME(intI) = ""
            Next
        End Sub

        Public Sub mcntHP_Disp()
            For intI As Integer = 0 To 11
                mlblName(intI).Text = mcntHP_NAME(intI)
            Next
        End Sub

    End Class

End Namespace
