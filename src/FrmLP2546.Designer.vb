Partial Class FrmLP2546
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel
        Me.CntHP = New cntHaedPanel.cntHeadPanel
        Me.lblPrinter = New System.Windows.Forms.Label
        Me.lblPrnTitle = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt売上期間F = New NnsTextBox.NnsTextBox
        Me.lbl売上期間 = New System.Windows.Forms.Label
        Me.lbl品番 = New System.Windows.Forms.Label
        Me.lbl選択件数_店舗 = New System.Windows.Forms.Label
        Me.btn選択_店舗 = New System.Windows.Forms.Button
        Me.lbl店舗 = New System.Windows.Forms.Label
        Me.txt売上期間T = New NnsTextBox.NnsTextBox
        Me.lbl選択件数_季節 = New System.Windows.Forms.Label
        Me.btn選択_季節 = New System.Windows.Forms.Button
        Me.lbl季節 = New System.Windows.Forms.Label
        Me.lbl選択件数_メーカー = New System.Windows.Forms.Label
        Me.btn選択_メーカー = New System.Windows.Forms.Button
        Me.lblメーカー = New System.Windows.Forms.Label
        Me.txt品番T = New NnsTextBox.NnsTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt品番F = New NnsTextBox.NnsTextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbn_すべて = New System.Windows.Forms.RadioButton
        Me.rbn_在庫なし = New System.Windows.Forms.RadioButton
        Me.rbn_在庫あり = New System.Windows.Forms.RadioButton
        Me.lbl出力対象 = New System.Windows.Forms.Label
        Me.lbl選択件数_仕入先 = New System.Windows.Forms.Label
        Me.btn選択_仕入先 = New System.Windows.Forms.Button
        Me.lbl仕入先 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 616)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1012, 100)
        Me.CntFP.TabIndex = 4
        Me.CntFP.TabStop = False
        '
        'CntHP
        '
        Me.CntHP.Location = New System.Drawing.Point(0, -4)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1012, 96)
        Me.CntHP.TabIndex = 0
        Me.CntHP.TabStop = False
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblPrinter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrinter.Location = New System.Drawing.Point(68, 44)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(192, 16)
        Me.lblPrinter.TabIndex = 28
        Me.lblPrinter.Text = "NonPrinterName"
        '
        'lblPrnTitle
        '
        Me.lblPrnTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblPrnTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPrnTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrnTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrnTitle.Location = New System.Drawing.Point(8, 44)
        Me.lblPrnTitle.Name = "lblPrnTitle"
        Me.lblPrnTitle.Size = New System.Drawing.Size(68, 16)
        Me.lblPrnTitle.TabIndex = 29
        Me.lblPrnTitle.Text = "ﾌﾟﾘﾝﾀｰ:"
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Location = New System.Drawing.Point(580, 200)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(25, 27)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "～"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt売上期間F
        '
        Me.txt売上期間F.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt売上期間F.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt売上期間F.Location = New System.Drawing.Point(412, 196)
        Me.txt売上期間F.MaxLength = 10
        Me.txt売上期間F.Name = "txt売上期間F"
        Me.txt売上期間F.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.半角のみ
        Me.txt売上期間F.NnsDecimal = 0
        Me.txt売上期間F.NnsDefault = ""
        Me.txt売上期間F.NnsErrValue = False
        Me.txt売上期間F.NnsExitCheck = True
        Me.txt売上期間F.NnsFormat = "0000/00/00"
        Me.txt売上期間F.NnsMaxByte = 32767
        Me.txt売上期間F.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txt売上期間F.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt売上期間F.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DATE_TIME
        Me.txt売上期間F.NnsMsg = "入力の日付が正しくありません"
        Me.txt売上期間F.NnsNextFocus = True
        Me.txt売上期間F.NnsOnlyChar = ""
        Me.txt売上期間F.NnsSelAll = True
        Me.txt売上期間F.Nnsﾏｲﾅｽ = False
        Me.txt売上期間F.Size = New System.Drawing.Size(162, 31)
        Me.txt売上期間F.TabIndex = 1
        Me.txt売上期間F.Tag = "9"
        Me.txt売上期間F.Text = "9999/99/99"
        Me.txt売上期間F.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl売上期間
        '
        Me.lbl売上期間.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl売上期間.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl売上期間.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl売上期間.Location = New System.Drawing.Point(202, 196)
        Me.lbl売上期間.Name = "lbl売上期間"
        Me.lbl売上期間.Size = New System.Drawing.Size(206, 31)
        Me.lbl売上期間.TabIndex = 3
        Me.lbl売上期間.Text = "売上期間:"
        Me.lbl売上期間.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl品番
        '
        Me.lbl品番.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl品番.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl品番.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl品番.Location = New System.Drawing.Point(202, 240)
        Me.lbl品番.Name = "lbl品番"
        Me.lbl品番.Size = New System.Drawing.Size(206, 31)
        Me.lbl品番.TabIndex = 40
        Me.lbl品番.Text = "品番:"
        Me.lbl品番.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl選択件数_店舗
        '
        Me.lbl選択件数_店舗.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl選択件数_店舗.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl選択件数_店舗.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl選択件数_店舗.Location = New System.Drawing.Point(523, 147)
        Me.lbl選択件数_店舗.Name = "lbl選択件数_店舗"
        Me.lbl選択件数_店舗.Size = New System.Drawing.Size(121, 31)
        Me.lbl選択件数_店舗.TabIndex = 1
        Me.lbl選択件数_店舗.Text = "999件"
        Me.lbl選択件数_店舗.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn選択_店舗
        '
        Me.btn選択_店舗.BackColor = System.Drawing.SystemColors.Control
        Me.btn選択_店舗.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn選択_店舗.Location = New System.Drawing.Point(412, 147)
        Me.btn選択_店舗.Name = "btn選択_店舗"
        Me.btn選択_店舗.Size = New System.Drawing.Size(107, 31)
        Me.btn選択_店舗.TabIndex = 0
        Me.btn選択_店舗.Tag = "8"
        Me.btn選択_店舗.Text = "選択"
        Me.btn選択_店舗.UseVisualStyleBackColor = False
        '
        'lbl店舗
        '
        Me.lbl店舗.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl店舗.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl店舗.Location = New System.Drawing.Point(202, 147)
        Me.lbl店舗.Name = "lbl店舗"
        Me.lbl店舗.Size = New System.Drawing.Size(206, 31)
        Me.lbl店舗.TabIndex = 0
        Me.lbl店舗.Text = "店舗:"
        Me.lbl店舗.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt売上期間T
        '
        Me.txt売上期間T.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt売上期間T.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt売上期間T.Location = New System.Drawing.Point(609, 196)
        Me.txt売上期間T.MaxLength = 10
        Me.txt売上期間T.Name = "txt売上期間T"
        Me.txt売上期間T.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.半角のみ
        Me.txt売上期間T.NnsDecimal = 0
        Me.txt売上期間T.NnsDefault = ""
        Me.txt売上期間T.NnsErrValue = False
        Me.txt売上期間T.NnsExitCheck = True
        Me.txt売上期間T.NnsFormat = "0000/00/00"
        Me.txt売上期間T.NnsMaxByte = 32767
        Me.txt売上期間T.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txt売上期間T.NnsMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txt売上期間T.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DATE_TIME
        Me.txt売上期間T.NnsMsg = "入力の日付が正しくありません"
        Me.txt売上期間T.NnsNextFocus = True
        Me.txt売上期間T.NnsOnlyChar = ""
        Me.txt売上期間T.NnsSelAll = True
        Me.txt売上期間T.Nnsﾏｲﾅｽ = False
        Me.txt売上期間T.Size = New System.Drawing.Size(162, 31)
        Me.txt売上期間T.TabIndex = 2
        Me.txt売上期間T.Tag = "9"
        Me.txt売上期間T.Text = "9999/99/99"
        Me.txt売上期間T.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl選択件数_季節
        '
        Me.lbl選択件数_季節.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl選択件数_季節.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl選択件数_季節.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl選択件数_季節.Location = New System.Drawing.Point(524, 288)
        Me.lbl選択件数_季節.Name = "lbl選択件数_季節"
        Me.lbl選択件数_季節.Size = New System.Drawing.Size(121, 31)
        Me.lbl選択件数_季節.TabIndex = 36
        Me.lbl選択件数_季節.Text = "999件"
        Me.lbl選択件数_季節.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn選択_季節
        '
        Me.btn選択_季節.BackColor = System.Drawing.SystemColors.Control
        Me.btn選択_季節.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn選択_季節.Location = New System.Drawing.Point(412, 288)
        Me.btn選択_季節.Name = "btn選択_季節"
        Me.btn選択_季節.Size = New System.Drawing.Size(107, 31)
        Me.btn選択_季節.TabIndex = 5
        Me.btn選択_季節.Tag = "19"
        Me.btn選択_季節.Text = "選択"
        Me.btn選択_季節.UseVisualStyleBackColor = False
        '
        'lbl季節
        '
        Me.lbl季節.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl季節.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl季節.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl季節.Location = New System.Drawing.Point(202, 288)
        Me.lbl季節.Name = "lbl季節"
        Me.lbl季節.Size = New System.Drawing.Size(206, 31)
        Me.lbl季節.TabIndex = 34
        Me.lbl季節.Text = "シーズン:"
        Me.lbl季節.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl選択件数_メーカー
        '
        Me.lbl選択件数_メーカー.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl選択件数_メーカー.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl選択件数_メーカー.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl選択件数_メーカー.Location = New System.Drawing.Point(520, 392)
        Me.lbl選択件数_メーカー.Name = "lbl選択件数_メーカー"
        Me.lbl選択件数_メーカー.Size = New System.Drawing.Size(121, 31)
        Me.lbl選択件数_メーカー.TabIndex = 39
        Me.lbl選択件数_メーカー.Text = "999件"
        Me.lbl選択件数_メーカー.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn選択_メーカー
        '
        Me.btn選択_メーカー.BackColor = System.Drawing.SystemColors.Control
        Me.btn選択_メーカー.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn選択_メーカー.Location = New System.Drawing.Point(408, 392)
        Me.btn選択_メーカー.Name = "btn選択_メーカー"
        Me.btn選択_メーカー.Size = New System.Drawing.Size(107, 31)
        Me.btn選択_メーカー.TabIndex = 6
        Me.btn選択_メーカー.Tag = "8"
        Me.btn選択_メーカー.Text = "選択"
        Me.btn選択_メーカー.UseVisualStyleBackColor = False
        '
        'lblメーカー
        '
        Me.lblメーカー.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblメーカー.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblメーカー.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblメーカー.Location = New System.Drawing.Point(198, 392)
        Me.lblメーカー.Name = "lblメーカー"
        Me.lblメーカー.Size = New System.Drawing.Size(206, 31)
        Me.lblメーカー.TabIndex = 37
        Me.lblメーカー.Text = "メーカー:"
        Me.lblメーカー.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt品番T
        '
        Me.txt品番T.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt品番T.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt品番T.Location = New System.Drawing.Point(656, 240)
        Me.txt品番T.MaxLength = 15
        Me.txt品番T.Name = "txt品番T"
        Me.txt品番T.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.半角のみ
        Me.txt品番T.NnsDecimal = 0
        Me.txt品番T.NnsDefault = ""
        Me.txt品番T.NnsErrValue = False
        Me.txt品番T.NnsExitCheck = True
        Me.txt品番T.NnsFormat = ""
        Me.txt品番T.NnsMaxByte = 15
        Me.txt品番T.NnsMaxValue = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.txt品番T.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt品番T.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角英数
        Me.txt品番T.NnsMsg = ""
        Me.txt品番T.NnsNextFocus = True
        Me.txt品番T.NnsOnlyChar = ""
        Me.txt品番T.NnsSelAll = True
        Me.txt品番T.Nnsﾏｲﾅｽ = False
        Me.txt品番T.Size = New System.Drawing.Size(213, 31)
        Me.txt品番T.TabIndex = 4
        Me.txt品番T.Tag = "9"
        Me.txt品番T.Text = "zzzzzzzzzzzzzzz"
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Location = New System.Drawing.Point(628, 244)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 27)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "～"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt品番F
        '
        Me.txt品番F.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt品番F.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt品番F.Location = New System.Drawing.Point(412, 240)
        Me.txt品番F.MaxLength = 15
        Me.txt品番F.Name = "txt品番F"
        Me.txt品番F.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.半角のみ
        Me.txt品番F.NnsDecimal = 0
        Me.txt品番F.NnsDefault = ""
        Me.txt品番F.NnsErrValue = False
        Me.txt品番F.NnsExitCheck = True
        Me.txt品番F.NnsFormat = ""
        Me.txt品番F.NnsMaxByte = 15
        Me.txt品番F.NnsMaxValue = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.txt品番F.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt品番F.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角英数
        Me.txt品番F.NnsMsg = ""
        Me.txt品番F.NnsNextFocus = True
        Me.txt品番F.NnsOnlyChar = ""
        Me.txt品番F.NnsSelAll = True
        Me.txt品番F.Nnsﾏｲﾅｽ = False
        Me.txt品番F.Size = New System.Drawing.Size(213, 31)
        Me.txt品番F.TabIndex = 3
        Me.txt品番F.Tag = "9"
        Me.txt品番F.Text = "zzzzzzzzzzzzzzz"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbn_すべて)
        Me.GroupBox1.Controls.Add(Me.rbn_在庫なし)
        Me.GroupBox1.Controls.Add(Me.rbn_在庫あり)
        Me.GroupBox1.Location = New System.Drawing.Point(408, 440)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(483, 48)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'rbn_すべて
        '
        Me.rbn_すべて.AutoSize = True
        Me.rbn_すべて.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rbn_すべて.Location = New System.Drawing.Point(344, 16)
        Me.rbn_すべて.Name = "rbn_すべて"
        Me.rbn_すべて.Size = New System.Drawing.Size(97, 25)
        Me.rbn_すべて.TabIndex = 2
        Me.rbn_すべて.Text = "すべて"
        Me.rbn_すべて.UseVisualStyleBackColor = True
        '
        'rbn_在庫なし
        '
        Me.rbn_在庫なし.AutoSize = True
        Me.rbn_在庫なし.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rbn_在庫なし.Location = New System.Drawing.Point(184, 16)
        Me.rbn_在庫なし.Name = "rbn_在庫なし"
        Me.rbn_在庫なし.Size = New System.Drawing.Size(120, 25)
        Me.rbn_在庫なし.TabIndex = 1
        Me.rbn_在庫なし.Text = "在庫なし"
        Me.rbn_在庫なし.UseVisualStyleBackColor = True
        '
        'rbn_在庫あり
        '
        Me.rbn_在庫あり.AutoSize = True
        Me.rbn_在庫あり.Checked = True
        Me.rbn_在庫あり.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rbn_在庫あり.Location = New System.Drawing.Point(32, 16)
        Me.rbn_在庫あり.Name = "rbn_在庫あり"
        Me.rbn_在庫あり.Size = New System.Drawing.Size(120, 25)
        Me.rbn_在庫あり.TabIndex = 0
        Me.rbn_在庫あり.TabStop = True
        Me.rbn_在庫あり.Text = "在庫あり"
        Me.rbn_在庫あり.UseVisualStyleBackColor = True
        '
        'lbl出力対象
        '
        Me.lbl出力対象.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl出力対象.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl出力対象.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl出力対象.Location = New System.Drawing.Point(200, 448)
        Me.lbl出力対象.Name = "lbl出力対象"
        Me.lbl出力対象.Size = New System.Drawing.Size(206, 31)
        Me.lbl出力対象.TabIndex = 44
        Me.lbl出力対象.Text = "出力対象:"
        Me.lbl出力対象.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl選択件数_仕入先
        '
        Me.lbl選択件数_仕入先.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl選択件数_仕入先.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl選択件数_仕入先.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl選択件数_仕入先.Location = New System.Drawing.Point(522, 336)
        Me.lbl選択件数_仕入先.Name = "lbl選択件数_仕入先"
        Me.lbl選択件数_仕入先.Size = New System.Drawing.Size(121, 31)
        Me.lbl選択件数_仕入先.TabIndex = 47
        Me.lbl選択件数_仕入先.Text = "999件"
        Me.lbl選択件数_仕入先.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn選択_仕入先
        '
        Me.btn選択_仕入先.BackColor = System.Drawing.SystemColors.Control
        Me.btn選択_仕入先.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn選択_仕入先.Location = New System.Drawing.Point(410, 336)
        Me.btn選択_仕入先.Name = "btn選択_仕入先"
        Me.btn選択_仕入先.Size = New System.Drawing.Size(107, 31)
        Me.btn選択_仕入先.TabIndex = 45
        Me.btn選択_仕入先.Tag = "8"
        Me.btn選択_仕入先.Text = "選択"
        Me.btn選択_仕入先.UseVisualStyleBackColor = False
        '
        'lbl仕入先
        '
        Me.lbl仕入先.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl仕入先.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl仕入先.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl仕入先.Location = New System.Drawing.Point(200, 336)
        Me.lbl仕入先.Name = "lbl仕入先"
        Me.lbl仕入先.Size = New System.Drawing.Size(206, 31)
        Me.lbl仕入先.TabIndex = 46
        Me.lbl仕入先.Text = "仕入先:"
        Me.lbl仕入先.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrmLP2546
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1013, 713)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl選択件数_仕入先)
        Me.Controls.Add(Me.btn選択_仕入先)
        Me.Controls.Add(Me.lbl仕入先)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lbl出力対象)
        Me.Controls.Add(Me.txt品番T)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt品番F)
        Me.Controls.Add(Me.lbl選択件数_メーカー)
        Me.Controls.Add(Me.btn選択_メーカー)
        Me.Controls.Add(Me.lblメーカー)
        Me.Controls.Add(Me.lbl選択件数_季節)
        Me.Controls.Add(Me.btn選択_季節)
        Me.Controls.Add(Me.lbl季節)
        Me.Controls.Add(Me.txt売上期間T)
        Me.Controls.Add(Me.lbl選択件数_店舗)
        Me.Controls.Add(Me.btn選択_店舗)
        Me.Controls.Add(Me.lbl店舗)
        Me.Controls.Add(Me.lbl品番)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt売上期間F)
        Me.Controls.Add(Me.lbl売上期間)
        Me.Controls.Add(Me.lblPrinter)
        Me.Controls.Add(Me.lblPrnTitle)
        Me.Controls.Add(Me.CntHP)
        Me.Controls.Add(Me.CntFP)
        Me.KeyPreview = True
        Me.Name = "FrmLP2546"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "MT2540ファーストセラー"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
