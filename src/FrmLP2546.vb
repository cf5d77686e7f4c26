' Defines the form and its startup: Main starts the application on it, and Dispose releases its
' designer components. The controls are declared WithEvents, so handlers can be attached to them
' with Handles clauses, and several come in F and T pairs. The private fields keep state across
' event handlers, including a database-open flag, a file path, a command string, the selected code
' and name, and an open OracleDataReader.
Imports System
Imports System.Data.OracleClient
Imports System.Text
Imports System.Xml.Serialization

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmLP2546
  Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

  '这个项目由 Windows 窗体设计器所必需的
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' Windows Forms needs a single-threaded apartment on the UI thread, for example for the
  ''' clipboard and COM-based dialogs, so the entry point carries STAThread.
  ''' </summary>
  <STAThread()> _
  Public Shared Sub Main()
    ' Application.Run shows the form and runs the message loop, and returns only after the form
    ' closes.
    Application.Run(New FrmLP2546)
  End Sub

  'フォームは dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The components are released only on an explicit Dispose. When disposing is False, the call
    ' comes from finalization, and other managed objects may already have been collected.
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    ' The base call runs on both paths, so the form's own window resources are always released.
    MyBase.Dispose(disposing)
  End Sub

  '注意: 以下的过程是 Windows 窗体设计器所必需的
  '可以使用 Windows 窗体设计器修改它。  
  '不要使用代码编辑器修改它。
  Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
  Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
  Friend WithEvents lblPrinter As System.Windows.Forms.Label
  Friend WithEvents lblPrnTitle As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents txt売上期間F As NnsTextBox.NnsTextBox
  Friend WithEvents lbl売上期間 As System.Windows.Forms.Label
  Friend WithEvents lbl品番 As System.Windows.Forms.Label
  Friend WithEvents lbl選択件数_店舗 As System.Windows.Forms.Label
  Friend WithEvents txt売上期間T As NnsTextBox.NnsTextBox
  Friend WithEvents lbl選択件数_季節 As System.Windows.Forms.Label
  Friend WithEvents lbl季節 As System.Windows.Forms.Label
  Friend WithEvents lbl選択件数_メーカー As System.Windows.Forms.Label
  Friend WithEvents lblメーカー As System.Windows.Forms.Label
  Friend WithEvents txt品番T As NnsTextBox.NnsTextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents txt品番F As NnsTextBox.NnsTextBox
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents rbn_在庫なし As System.Windows.Forms.RadioButton
  Friend WithEvents rbn_在庫あり As System.Windows.Forms.RadioButton
  Friend WithEvents rbn_すべて As System.Windows.Forms.RadioButton
  Friend WithEvents lbl出力対象 As System.Windows.Forms.Label
  Friend WithEvents lbl選択件数_仕入先 As System.Windows.Forms.Label
  Friend WithEvents lbl仕入先 As System.Windows.Forms.Label

#End Region

  Private mblnDBOpen As Boolean

  '単票画面定義ファイル
  Private mstrXml画面定義_File As String

  '単票文字コード

  '単票クラス定義

  'XMLデータ（単票）

  '単票ファンクションキー制御
  Private mblnChk_Cancel As Boolean
  Private mblnERR_On As Boolean

  Private mblnFlgUpKey As Boolean  '前画面フラグ

  '単票コントロール配列の生成と削除用 

  Private mstrCommand As String

  Private mstrCd As String    '選択コード
  Private mstrNm As String    '選択名称

  Private mintHeaderBackColor As Color  'ヘッダー背景色

  Private mdrdMate As OracleDataReader
End Class
