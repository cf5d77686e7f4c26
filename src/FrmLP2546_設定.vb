' Sets up a header and a function-key panel offering F1 終了, F3 中止 and F12 実行, then asks for a
' password once the form is shown and closes the form if the password does not match. Presses of
' F1–F12 go to CntFP, which raises cntFkey_Down back here; only F1 acts, by closing the form.
Option Strict Off
Option Explicit On


Imports System.Math
Public Class FrmLP2546_設定
    ''' <summary>
    ''' Slots 1 to 24 receive each function key's enabled state after setup; slot 0 is never filled.
    ''' </summary>
    Private Fkey(24) As Boolean
    Private Const F終了 As Integer = 1
    Private Const F中止 As Integer = 3
    Private Const F実行 As Integer = 12

    Private Sub FrmLP2546_設定_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        CntHP.mcntHP_Init()      'ヘッダーパネルのクリア
        CntFP.mcntFP_Init()      'ファンクションパネルのクリア

        CntHP.mcntHP_NAME(0) = gHeaderTitle

        CntHP.mcntHP_Disp()      '画面表示

        'FP設定
        CntFP.mcntFPintF_FUNC(0) = True

        CntFP.mcntFPintF_FUNC(F終了) = True
        CntFP.mcntFPstrL_NAME(F終了) = ("F1")
        CntFP.mcntFPstrB_NAME(F終了) = "終了"
        CntFP.mcntFPcolBColor(F終了) = System.Drawing.Color.LightCoral
        CntFP.mcntFPcolFColor(F終了) = System.Drawing.Color.Black

        CntFP.mcntFPintF_FUNC(F中止) = True
        CntFP.mcntFPstrL_NAME(F中止) = ("F3")
        CntFP.mcntFPstrB_NAME(F中止) = "中止"
        CntFP.mcntFPcolBColor(F中止) = System.Drawing.Color.LightPink
        CntFP.mcntFPcolFColor(F中止) = System.Drawing.Color.Red

        CntFP.mcntFPintF_FUNC(F実行) = True
        CntFP.mcntFPstrL_NAME(F実行) = ("F12")
        CntFP.mcntFPstrB_NAME(F実行) = "実行"
        CntFP.mcntFPcolBColor(F実行) = System.Drawing.Color.WhiteSmoke
        CntFP.mcntFPcolFColor(F実行) = System.Drawing.Color.DarkGreen

        'Fキーの状態保存
        For i As Integer = 1 To 24
            Fkey(i) = CntFP.mcntFPintF_FUNC(i)
        Next

        CntFP.cntsubFP_Disp(1)        'ファンクションパネルの画面表示

        ' The password check runs only after the panels are drawn, so the form is already visible
        ' behind the dialog.
        Call sub処理開始()

    End Sub

    Private Sub FrmLP2546_設定_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim intKeyNo As Integer

        If e.KeyCode >= System.Windows.Forms.Keys.F1 And e.KeyCode <= System.Windows.Forms.Keys.F12 Then
            ' Maps F1–F12 to 1–12; for example, F12 gives 12, which matches F実行.
            intKeyNo = e.KeyCode - System.Windows.Forms.Keys.F1 + 1
            CntFP.cntFkey_Down_Chk(intKeyNo)
        End If

    End Sub

    ''' <summary>
    ''' F3 and F12 pass through without any action and other keys exit, so only F1 has an effect.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        '************** start of 第３版　'01/11/29
        If e = F終了 Then
            Me.Close()
            Exit Sub
        ElseIf e = F中止 Then
        ElseIf e = F実行 Then
        Else
            Exit Sub
        End If
        '************** End of 第３版　'01/11/29

    End Sub

    Private Sub sub処理開始()
        ' ********************************************************************************
        '   機能       : 処理開始
        '   機能説明   : 
        '   備考       : パスワード確認
        ' ********************************************************************************

        '**************************
        gobjPassWord.ShowDialog()
        ' The number entered in the password dialog must equal gintIniSuperPassWord; otherwise a
        ' message is shown and the form closes from inside its Shown handler.
        If gobjPassWord.mintPassWord <> gintIniSuperPassWord Then
            MsgBox("パスワードが違います。処理を終了します。")
            Close()
            Exit Sub
        End If

    End Sub

End Class
