''' <summary>
''' 「sjc.精査第一デザイン.png」の画面クラス
''' </summary>
Partial Public Class DeliveryOptionsForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseSubForm

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim lblPGNM As System.Windows.Forms.Label
        Me.lblUserNM = New System.Windows.Forms.Label
        Me.lblGroup = New System.Windows.Forms.Label
        Me.lblMemberID = New System.Windows.Forms.Label
        Me.grpPrintNo = New System.Windows.Forms.GroupBox
        Me.pnlPrintNo = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.PanelEx
        Me.cmbPrintNo = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.cmbHoreiSbt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.cmbKakitomeSec = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.cmbMotoChakuSbt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.cmbYubinSbt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.LabelEx5 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx4 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx3 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.grpEtc = New System.Windows.Forms.GroupBox
        Me.pnlEtc = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.PanelEx
        Me.txtJuryo = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditNumber
        Me.btnHaitatsuShiteiYMD2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnHaitatsuShiteiYMD1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnTochakuKigenYMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnSyukkaKigenYMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnHassoYoteiYMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.txtHaitatsuShiteiYMD2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
        Me.txtHaitatsuShiteiYMD1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
        Me.txtTochakuKigenYMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
        Me.cmbHaitatsuShiteiZonKbn2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.cmbHaitatsuShiteiZonKbn1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.cmbThickness = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.cmbSizeKbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.txtSyukkaKigenYMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
        Me.txtHassoYoteiYMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
        Me.chkHaitatsuShiteiYMD2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.chkHaitatsuShiteiYMD1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.chkJuryo = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.chkThickness = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.chkSizeKbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.chkTochakuKigenYMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.chkSyukkaKigenYMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.chkHassoYoteiYMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.lblHaitatsuShiteiYMD2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblHaitatsuShiteiYMD1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblJuryoTani = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblJuryo = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblThickness = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblSizeKbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblTochakuKigenYMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblSyukkaKigenYMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblHassoYoteiYMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.chkPrintNo = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.chkEtc = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.btnCancel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnUpdate = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        lblPGNM = New System.Windows.Forms.Label
        Me.grpPrintNo.SuspendLayout()
        Me.pnlPrintNo.SuspendLayout()
        CType(Me.LabelEx5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEtc.SuspendLayout()
        Me.pnlEtc.SuspendLayout()
        CType(Me.txtJuryo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHaitatsuShiteiYMD2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHaitatsuShiteiYMD1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnTochakuKigenYMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSyukkaKigenYMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHassoYoteiYMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaitatsuShiteiYMD2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaitatsuShiteiYMD1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTochakuKigenYMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSyukkaKigenYMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHassoYoteiYMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHaitatsuShiteiYMD2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHaitatsuShiteiYMD1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblJuryoTani, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblJuryo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSizeKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTochakuKigenYMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSyukkaKigenYMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHassoYoteiYMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPGNM
        '
        lblPGNM.AutoSize = True
        lblPGNM.Font = New System.Drawing.Font("MS UI Gothic", 19.0!)
        lblPGNM.Location = New System.Drawing.Point(12, 18)
        lblPGNM.Name = "lblPGNM"
        lblPGNM.Size = New System.Drawing.Size(116, 26)
        lblPGNM.TabIndex = 22
        lblPGNM.Text = "一括変更"
        '
        'lblUserNM
        '
        Me.lblUserNM.AutoSize = True
        Me.lblUserNM.Location = New System.Drawing.Point(19, 87)
        Me.lblUserNM.Name = "lblUserNM"
        Me.lblUserNM.Size = New System.Drawing.Size(51, 12)
        Me.lblUserNM.TabIndex = 25
        Me.lblUserNM.Text = "ユーザー："
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Location = New System.Drawing.Point(19, 70)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(49, 12)
        Me.lblGroup.TabIndex = 24
        Me.lblGroup.Text = "グループ："
        '
        'lblMemberID
        '
        Me.lblMemberID.AutoSize = True
        Me.lblMemberID.Location = New System.Drawing.Point(19, 52)
        Me.lblMemberID.Name = "lblMemberID"
        Me.lblMemberID.Size = New System.Drawing.Size(46, 12)
        Me.lblMemberID.TabIndex = 23
        Me.lblMemberID.Text = "会員ID："
        '
        'grpPrintNo
        '
        Me.grpPrintNo.Controls.Add(Me.pnlPrintNo)
        Me.grpPrintNo.Location = New System.Drawing.Point(58, 116)
        Me.grpPrintNo.Name = "grpPrintNo"
        Me.grpPrintNo.Size = New System.Drawing.Size(598, 174)
        Me.grpPrintNo.TabIndex = 2
        Me.grpPrintNo.TabStop = False
        Me.grpPrintNo.Text = "送り状種別の一括変更"
        '
        'pnlPrintNo
        '
        Me.pnlPrintNo.BackColor = System.Drawing.SystemColors.Control
        Me.pnlPrintNo.Controls.Add(Me.cmbPrintNo)
        Me.pnlPrintNo.Controls.Add(Me.cmbHoreiSbt)
        Me.pnlPrintNo.Controls.Add(Me.cmbKakitomeSec)
        Me.pnlPrintNo.Controls.Add(Me.cmbMotoChakuSbt)
        Me.pnlPrintNo.Controls.Add(Me.cmbYubinSbt)
        Me.pnlPrintNo.Controls.Add(Me.LabelEx5)
        Me.pnlPrintNo.Controls.Add(Me.LabelEx4)
        Me.pnlPrintNo.Controls.Add(Me.LabelEx3)
        Me.pnlPrintNo.Controls.Add(Me.LabelEx2)
        Me.pnlPrintNo.Controls.Add(Me.LabelEx1)
        Me.pnlPrintNo.Location = New System.Drawing.Point(1, 15)
        Me.pnlPrintNo.Name = "pnlPrintNo"
        Me.pnlPrintNo.Size = New System.Drawing.Size(545, 155)
        Me.pnlPrintNo.TabIndex = 2
        '
        'cmbPrintNo
        '
        Me.cmbPrintNo.BackColor = System.Drawing.Color.White
        Me.cmbPrintNo.BgColor = System.Drawing.Color.White
        Me.cmbPrintNo.CanCustomilze = True
        Me.cmbPrintNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrintNo.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbPrintNo.FormattingEnabled = True
        Me.cmbPrintNo.Group = Nothing
        Me.cmbPrintNo.GuideText = Nothing
        Me.cmbPrintNo.IsRequired = False
        Me.cmbPrintNo.KBN_NAME = Nothing
        Me.cmbPrintNo.Location = New System.Drawing.Point(219, 126)
        Me.cmbPrintNo.Name = "cmbPrintNo"
        Me.cmbPrintNo.Size = New System.Drawing.Size(306, 20)
        Me.cmbPrintNo.TabIndex = 5
        Me.cmbPrintNo.Value = ""
        '
        'cmbHoreiSbt
        '
        Me.cmbHoreiSbt.BackColor = System.Drawing.Color.White
        Me.cmbHoreiSbt.BgColor = System.Drawing.Color.White
        Me.cmbHoreiSbt.CanCustomilze = True
        Me.cmbHoreiSbt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHoreiSbt.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbHoreiSbt.FormattingEnabled = True
        Me.cmbHoreiSbt.Group = Nothing
        Me.cmbHoreiSbt.GuideText = Nothing
        Me.cmbHoreiSbt.IsRequired = False
        Me.cmbHoreiSbt.KBN_NAME = "保冷種別"
        Me.cmbHoreiSbt.Location = New System.Drawing.Point(219, 96)
        Me.cmbHoreiSbt.Name = "cmbHoreiSbt"
        Me.cmbHoreiSbt.Size = New System.Drawing.Size(106, 20)
        Me.cmbHoreiSbt.TabIndex = 4
        Me.cmbHoreiSbt.Value = ""
        '
        'cmbKakitomeSec
        '
        Me.cmbKakitomeSec.BackColor = System.Drawing.Color.White
        Me.cmbKakitomeSec.BgColor = System.Drawing.Color.White
        Me.cmbKakitomeSec.CanCustomilze = True
        Me.cmbKakitomeSec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKakitomeSec.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbKakitomeSec.FormattingEnabled = True
        Me.cmbKakitomeSec.Group = Nothing
        Me.cmbKakitomeSec.GuideText = Nothing
        Me.cmbKakitomeSec.IsRequired = False
        Me.cmbKakitomeSec.KBN_NAME = "書留／セキュリティ／特定記録種別                                  "
        Me.cmbKakitomeSec.Location = New System.Drawing.Point(219, 66)
        Me.cmbKakitomeSec.Name = "cmbKakitomeSec"
        Me.cmbKakitomeSec.Size = New System.Drawing.Size(106, 20)
        Me.cmbKakitomeSec.TabIndex = 3
        Me.cmbKakitomeSec.Value = ""
        '
        'cmbMotoChakuSbt
        '
        Me.cmbMotoChakuSbt.BackColor = System.Drawing.Color.White
        Me.cmbMotoChakuSbt.BgColor = System.Drawing.Color.White
        Me.cmbMotoChakuSbt.CanCustomilze = True
        Me.cmbMotoChakuSbt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMotoChakuSbt.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbMotoChakuSbt.FormattingEnabled = True
        Me.cmbMotoChakuSbt.Group = Nothing
        Me.cmbMotoChakuSbt.GuideText = Nothing
        Me.cmbMotoChakuSbt.IsRequired = False
        Me.cmbMotoChakuSbt.KBN_NAME = "元／着払い種別"
        Me.cmbMotoChakuSbt.Location = New System.Drawing.Point(219, 36)
        Me.cmbMotoChakuSbt.Name = "cmbMotoChakuSbt"
        Me.cmbMotoChakuSbt.Size = New System.Drawing.Size(106, 20)
        Me.cmbMotoChakuSbt.TabIndex = 2
        Me.cmbMotoChakuSbt.Value = ""
        '
        'cmbYubinSbt
        '
        Me.cmbYubinSbt.BackColor = System.Drawing.Color.White
        Me.cmbYubinSbt.BgColor = System.Drawing.Color.White
        Me.cmbYubinSbt.CanCustomilze = True
        Me.cmbYubinSbt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYubinSbt.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbYubinSbt.FormattingEnabled = True
        Me.cmbYubinSbt.Group = Nothing
        Me.cmbYubinSbt.GuideText = Nothing
        Me.cmbYubinSbt.IsRequired = False
        Me.cmbYubinSbt.KBN_NAME = "郵便種別"
        Me.cmbYubinSbt.Location = New System.Drawing.Point(219, 6)
        Me.cmbYubinSbt.Name = "cmbYubinSbt"
        Me.cmbYubinSbt.Size = New System.Drawing.Size(106, 20)
        Me.cmbYubinSbt.TabIndex = 1
        Me.cmbYubinSbt.Value = ""
        '
        'LabelEx5
        '
        Me.LabelEx5.AutoSize = True
        Me.LabelEx5.Group = Nothing
        Me.LabelEx5.GuideText = Nothing
        Me.LabelEx5.Location = New System.Drawing.Point(19, 131)
        Me.LabelEx5.Name = "LabelEx5"
        Me.LabelEx5.Size = New System.Drawing.Size(61, 12)
        Me.LabelEx5.TabIndex = 0
        Me.LabelEx5.Text = "送り状種別"
        Me.LabelEx5.Value = "送り状種別"
        '
        'LabelEx4
        '
        Me.LabelEx4.AutoSize = True
        Me.LabelEx4.Group = Nothing
        Me.LabelEx4.GuideText = Nothing
        Me.LabelEx4.Location = New System.Drawing.Point(19, 101)
        Me.LabelEx4.Name = "LabelEx4"
        Me.LabelEx4.Size = New System.Drawing.Size(53, 12)
        Me.LabelEx4.TabIndex = 0
        Me.LabelEx4.Text = "保冷種別"
        Me.LabelEx4.Value = "保冷種別"
        '
        'LabelEx3
        '
        Me.LabelEx3.AutoSize = True
        Me.LabelEx3.Group = Nothing
        Me.LabelEx3.GuideText = Nothing
        Me.LabelEx3.Location = New System.Drawing.Point(19, 71)
        Me.LabelEx3.Name = "LabelEx3"
        Me.LabelEx3.Size = New System.Drawing.Size(92, 12)
        Me.LabelEx3.TabIndex = 0
        Me.LabelEx3.Text = "書留／セキュリティ"
        Me.LabelEx3.Value = "書留／セキュリティ"
        '
        'LabelEx2
        '
        Me.LabelEx2.AutoSize = True
        Me.LabelEx2.Group = Nothing
        Me.LabelEx2.GuideText = Nothing
        Me.LabelEx2.Location = New System.Drawing.Point(19, 41)
        Me.LabelEx2.Name = "LabelEx2"
        Me.LabelEx2.Size = New System.Drawing.Size(65, 12)
        Me.LabelEx2.TabIndex = 0
        Me.LabelEx2.Text = "元／着／代"
        Me.LabelEx2.Value = "元／着／代"
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.Group = Nothing
        Me.LabelEx1.GuideText = Nothing
        Me.LabelEx1.Location = New System.Drawing.Point(19, 11)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(53, 12)
        Me.LabelEx1.TabIndex = 0
        Me.LabelEx1.Text = "郵便種別"
        Me.LabelEx1.Value = "郵便種別"
        '
        'grpEtc
        '
        Me.grpEtc.Controls.Add(Me.pnlEtc)
        Me.grpEtc.Location = New System.Drawing.Point(58, 306)
        Me.grpEtc.Name = "grpEtc"
        Me.grpEtc.Size = New System.Drawing.Size(598, 261)
        Me.grpEtc.TabIndex = 4
        Me.grpEtc.TabStop = False
        Me.grpEtc.Text = "送り状種別以外の一括変更"
        '
        'pnlEtc
        '
        Me.pnlEtc.Controls.Add(Me.txtJuryo)
        Me.pnlEtc.Controls.Add(Me.btnHaitatsuShiteiYMD2)
        Me.pnlEtc.Controls.Add(Me.btnHaitatsuShiteiYMD1)
        Me.pnlEtc.Controls.Add(Me.btnTochakuKigenYMD)
        Me.pnlEtc.Controls.Add(Me.btnSyukkaKigenYMD)
        Me.pnlEtc.Controls.Add(Me.btnHassoYoteiYMD)
        Me.pnlEtc.Controls.Add(Me.txtHaitatsuShiteiYMD2)
        Me.pnlEtc.Controls.Add(Me.txtHaitatsuShiteiYMD1)
        Me.pnlEtc.Controls.Add(Me.txtTochakuKigenYMD)
        Me.pnlEtc.Controls.Add(Me.cmbHaitatsuShiteiZonKbn2)
        Me.pnlEtc.Controls.Add(Me.cmbHaitatsuShiteiZonKbn1)
        Me.pnlEtc.Controls.Add(Me.cmbThickness)
        Me.pnlEtc.Controls.Add(Me.cmbSizeKbn)
        Me.pnlEtc.Controls.Add(Me.txtSyukkaKigenYMD)
        Me.pnlEtc.Controls.Add(Me.txtHassoYoteiYMD)
        Me.pnlEtc.Controls.Add(Me.chkHaitatsuShiteiYMD2)
        Me.pnlEtc.Controls.Add(Me.chkHaitatsuShiteiYMD1)
        Me.pnlEtc.Controls.Add(Me.chkJuryo)
        Me.pnlEtc.Controls.Add(Me.chkThickness)
        Me.pnlEtc.Controls.Add(Me.chkSizeKbn)
        Me.pnlEtc.Controls.Add(Me.chkTochakuKigenYMD)
        Me.pnlEtc.Controls.Add(Me.chkSyukkaKigenYMD)
        Me.pnlEtc.Controls.Add(Me.chkHassoYoteiYMD)
        Me.pnlEtc.Controls.Add(Me.lblHaitatsuShiteiYMD2)
        Me.pnlEtc.Controls.Add(Me.lblHaitatsuShiteiYMD1)
        Me.pnlEtc.Controls.Add(Me.lblJuryoTani)
        Me.pnlEtc.Controls.Add(Me.lblJuryo)
        Me.pnlEtc.Controls.Add(Me.lblThickness)
        Me.pnlEtc.Controls.Add(Me.lblSizeKbn)
        Me.pnlEtc.Controls.Add(Me.lblTochakuKigenYMD)
        Me.pnlEtc.Controls.Add(Me.lblSyukkaKigenYMD)
        Me.pnlEtc.Controls.Add(Me.lblHassoYoteiYMD)
        Me.pnlEtc.Location = New System.Drawing.Point(1, 15)
        Me.pnlEtc.Name = "pnlEtc"
        Me.pnlEtc.Size = New System.Drawing.Size(584, 240)
        Me.pnlEtc.TabIndex = 4
        '
        'txtJuryo
        '
        Me.txtJuryo.AllowMinus = False
        Me.txtJuryo.BackColor = System.Drawing.Color.White
        Me.txtJuryo.BgColor = System.Drawing.Color.White
        Me.txtJuryo.CanCustomilze = True
        Me.txtJuryo.DecMaxValue = CType(999999999999999999, Long)
        Me.txtJuryo.DecMinValue = CType(-999999999999999999, Long)
        Me.txtJuryo.DecPlaces = 2
        Me.txtJuryo.FocusColor = System.Drawing.Color.LightBlue
        Me.txtJuryo.ForeColor = System.Drawing.Color.Black
        Me.txtJuryo.Format = "#,##0"
        Me.txtJuryo.Group = Nothing
        Me.txtJuryo.GuideText = Nothing
        Me.txtJuryo.HighLightText = True
        Me.txtJuryo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJuryo.IsRequired = False
        Me.txtJuryo.LinkLabelControl = Nothing
        Me.txtJuryo.Location = New System.Drawing.Point(292, 158)
        Me.txtJuryo.MaxLength = 5
        Me.txtJuryo.Name = "txtJuryo"
        Me.txtJuryo.Sign = False
        Me.txtJuryo.Size = New System.Drawing.Size(73, 19)
        Me.txtJuryo.TabIndex = 17
        Me.txtJuryo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtJuryo.Value = ""
        '
        'btnHaitatsuShiteiYMD2
        '
        Me.btnHaitatsuShiteiYMD2.Assembly = ""
        Me.btnHaitatsuShiteiYMD2.CanCustomilze = True
        Me.btnHaitatsuShiteiYMD2.Group = Nothing
        Me.btnHaitatsuShiteiYMD2.GuideText = Nothing
        Me.btnHaitatsuShiteiYMD2.Location = New System.Drawing.Point(365, 216)
        Me.btnHaitatsuShiteiYMD2.Method = ""
        Me.btnHaitatsuShiteiYMD2.Name = "btnHaitatsuShiteiYMD2"
        Me.btnHaitatsuShiteiYMD2.Parameter = ""
        Me.btnHaitatsuShiteiYMD2.Size = New System.Drawing.Size(23, 24)
        Me.btnHaitatsuShiteiYMD2.TabIndex = 24
        Me.btnHaitatsuShiteiYMD2.Text = "▼"
        Me.btnHaitatsuShiteiYMD2.UseVisualStyleBackColor = True
        Me.btnHaitatsuShiteiYMD2.Value = Nothing
        '
        'btnHaitatsuShiteiYMD1
        '
        Me.btnHaitatsuShiteiYMD1.Assembly = ""
        Me.btnHaitatsuShiteiYMD1.CanCustomilze = True
        Me.btnHaitatsuShiteiYMD1.Group = Nothing
        Me.btnHaitatsuShiteiYMD1.GuideText = Nothing
        Me.btnHaitatsuShiteiYMD1.Location = New System.Drawing.Point(365, 186)
        Me.btnHaitatsuShiteiYMD1.Method = ""
        Me.btnHaitatsuShiteiYMD1.Name = "btnHaitatsuShiteiYMD1"
        Me.btnHaitatsuShiteiYMD1.Parameter = ""
        Me.btnHaitatsuShiteiYMD1.Size = New System.Drawing.Size(23, 24)
        Me.btnHaitatsuShiteiYMD1.TabIndex = 20
        Me.btnHaitatsuShiteiYMD1.Text = "▼"
        Me.btnHaitatsuShiteiYMD1.UseVisualStyleBackColor = True
        Me.btnHaitatsuShiteiYMD1.Value = Nothing
        '
        'btnTochakuKigenYMD
        '
        Me.btnTochakuKigenYMD.Assembly = ""
        Me.btnTochakuKigenYMD.CanCustomilze = True
        Me.btnTochakuKigenYMD.Group = Nothing
        Me.btnTochakuKigenYMD.GuideText = Nothing
        Me.btnTochakuKigenYMD.Location = New System.Drawing.Point(365, 66)
        Me.btnTochakuKigenYMD.Method = ""
        Me.btnTochakuKigenYMD.Name = "btnTochakuKigenYMD"
        Me.btnTochakuKigenYMD.Parameter = ""
        Me.btnTochakuKigenYMD.Size = New System.Drawing.Size(23, 24)
        Me.btnTochakuKigenYMD.TabIndex = 9
        Me.btnTochakuKigenYMD.Text = "▼"
        Me.btnTochakuKigenYMD.UseVisualStyleBackColor = True
        Me.btnTochakuKigenYMD.Value = Nothing
        '
        'btnSyukkaKigenYMD
        '
        Me.btnSyukkaKigenYMD.Assembly = ""
        Me.btnSyukkaKigenYMD.CanCustomilze = True
        Me.btnSyukkaKigenYMD.Group = Nothing
        Me.btnSyukkaKigenYMD.GuideText = Nothing
        Me.btnSyukkaKigenYMD.Location = New System.Drawing.Point(365, 36)
        Me.btnSyukkaKigenYMD.Method = ""
        Me.btnSyukkaKigenYMD.Name = "btnSyukkaKigenYMD"
        Me.btnSyukkaKigenYMD.Parameter = ""
        Me.btnSyukkaKigenYMD.Size = New System.Drawing.Size(23, 24)
        Me.btnSyukkaKigenYMD.TabIndex = 6
        Me.btnSyukkaKigenYMD.Text = "▼"
        Me.btnSyukkaKigenYMD.UseVisualStyleBackColor = True
        Me.btnSyukkaKigenYMD.Value = Nothing
        '
        'btnHassoYoteiYMD
        '
        Me.btnHassoYoteiYMD.Assembly = ""
        Me.btnHassoYoteiYMD.CanCustomilze = True
        Me.btnHassoYoteiYMD.Group = Nothing
        Me.btnHassoYoteiYMD.GuideText = Nothing
        Me.btnHassoYoteiYMD.Location = New System.Drawing.Point(365, 6)
        Me.btnHassoYoteiYMD.Method = ""
        Me.btnHassoYoteiYMD.Name = "btnHassoYoteiYMD"
        Me.btnHassoYoteiYMD.Parameter = ""
        Me.btnHassoYoteiYMD.Size = New System.Drawing.Size(23, 24)
        Me.btnHassoYoteiYMD.TabIndex = 3
        Me.btnHassoYoteiYMD.Text = "▼"
        Me.btnHassoYoteiYMD.UseVisualStyleBackColor = True
        Me.btnHassoYoteiYMD.Value = Nothing
        '
        'txtHaitatsuShiteiYMD2
        '
        Me.txtHaitatsuShiteiYMD2.BackColor = System.Drawing.Color.White
        Me.txtHaitatsuShiteiYMD2.BgColor = System.Drawing.Color.White
        Me.txtHaitatsuShiteiYMD2.CanCustomilze = True
        Me.txtHaitatsuShiteiYMD2.DateFormat = Z01I01V01.Controls.NH_DateTimeFormat.YYYYMMDD
        Me.txtHaitatsuShiteiYMD2.FocusColor = System.Drawing.Color.LightBlue
        Me.txtHaitatsuShiteiYMD2.Format = Nothing
        Me.txtHaitatsuShiteiYMD2.Group = Nothing
        Me.txtHaitatsuShiteiYMD2.GuideText = Nothing
        Me.txtHaitatsuShiteiYMD2.HighLightText = True
        Me.txtHaitatsuShiteiYMD2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitatsuShiteiYMD2.IsRequired = False
        Me.txtHaitatsuShiteiYMD2.LinkLabelControl = Nothing
        Me.txtHaitatsuShiteiYMD2.Location = New System.Drawing.Point(292, 218)
        Me.txtHaitatsuShiteiYMD2.MaxLength = 8
        Me.txtHaitatsuShiteiYMD2.Name = "txtHaitatsuShiteiYMD2"
        Me.txtHaitatsuShiteiYMD2.Size = New System.Drawing.Size(73, 19)
        Me.txtHaitatsuShiteiYMD2.TabIndex = 23
        Me.txtHaitatsuShiteiYMD2.Value = ""
        '
        'txtHaitatsuShiteiYMD1
        '
        Me.txtHaitatsuShiteiYMD1.BackColor = System.Drawing.Color.White
        Me.txtHaitatsuShiteiYMD1.BgColor = System.Drawing.Color.White
        Me.txtHaitatsuShiteiYMD1.CanCustomilze = True
        Me.txtHaitatsuShiteiYMD1.DateFormat = Z01I01V01.Controls.NH_DateTimeFormat.YYYYMMDD
        Me.txtHaitatsuShiteiYMD1.FocusColor = System.Drawing.Color.LightBlue
        Me.txtHaitatsuShiteiYMD1.Format = Nothing
        Me.txtHaitatsuShiteiYMD1.Group = Nothing
        Me.txtHaitatsuShiteiYMD1.GuideText = Nothing
        Me.txtHaitatsuShiteiYMD1.HighLightText = True
        Me.txtHaitatsuShiteiYMD1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitatsuShiteiYMD1.IsRequired = False
        Me.txtHaitatsuShiteiYMD1.LinkLabelControl = Nothing
        Me.txtHaitatsuShiteiYMD1.Location = New System.Drawing.Point(292, 188)
        Me.txtHaitatsuShiteiYMD1.MaxLength = 8
        Me.txtHaitatsuShiteiYMD1.Name = "txtHaitatsuShiteiYMD1"
        Me.txtHaitatsuShiteiYMD1.Size = New System.Drawing.Size(73, 19)
        Me.txtHaitatsuShiteiYMD1.TabIndex = 19
        Me.txtHaitatsuShiteiYMD1.Value = ""
        '
        'txtTochakuKigenYMD
        '
        Me.txtTochakuKigenYMD.BackColor = System.Drawing.Color.White
        Me.txtTochakuKigenYMD.BgColor = System.Drawing.Color.White
        Me.txtTochakuKigenYMD.CanCustomilze = True
        Me.txtTochakuKigenYMD.DateFormat = Z01I01V01.Controls.NH_DateTimeFormat.YYYYMMDD
        Me.txtTochakuKigenYMD.FocusColor = System.Drawing.Color.LightBlue
        Me.txtTochakuKigenYMD.Format = Nothing
        Me.txtTochakuKigenYMD.Group = Nothing
        Me.txtTochakuKigenYMD.GuideText = Nothing
        Me.txtTochakuKigenYMD.HighLightText = True
        Me.txtTochakuKigenYMD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTochakuKigenYMD.IsRequired = False
        Me.txtTochakuKigenYMD.LinkLabelControl = Nothing
        Me.txtTochakuKigenYMD.Location = New System.Drawing.Point(292, 68)
        Me.txtTochakuKigenYMD.MaxLength = 8
        Me.txtTochakuKigenYMD.Name = "txtTochakuKigenYMD"
        Me.txtTochakuKigenYMD.Size = New System.Drawing.Size(73, 19)
        Me.txtTochakuKigenYMD.TabIndex = 8
        Me.txtTochakuKigenYMD.Value = ""
        '
        'cmbHaitatsuShiteiZonKbn2
        '
        Me.cmbHaitatsuShiteiZonKbn2.BackColor = System.Drawing.Color.White
        Me.cmbHaitatsuShiteiZonKbn2.BgColor = System.Drawing.Color.White
        Me.cmbHaitatsuShiteiZonKbn2.CanCustomilze = True
        Me.cmbHaitatsuShiteiZonKbn2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHaitatsuShiteiZonKbn2.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbHaitatsuShiteiZonKbn2.FormattingEnabled = True
        Me.cmbHaitatsuShiteiZonKbn2.Group = Nothing
        Me.cmbHaitatsuShiteiZonKbn2.GuideText = Nothing
        Me.cmbHaitatsuShiteiZonKbn2.IsRequired = False
        Me.cmbHaitatsuShiteiZonKbn2.KBN_NAME = "配達時間帯区分（郵便）"
        Me.cmbHaitatsuShiteiZonKbn2.Location = New System.Drawing.Point(398, 217)
        Me.cmbHaitatsuShiteiZonKbn2.Name = "cmbHaitatsuShiteiZonKbn2"
        Me.cmbHaitatsuShiteiZonKbn2.Size = New System.Drawing.Size(118, 20)
        Me.cmbHaitatsuShiteiZonKbn2.TabIndex = 25
        Me.cmbHaitatsuShiteiZonKbn2.Value = ""
        '
        'cmbHaitatsuShiteiZonKbn1
        '
        Me.cmbHaitatsuShiteiZonKbn1.BackColor = System.Drawing.Color.White
        Me.cmbHaitatsuShiteiZonKbn1.BgColor = System.Drawing.Color.White
        Me.cmbHaitatsuShiteiZonKbn1.CanCustomilze = True
        Me.cmbHaitatsuShiteiZonKbn1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHaitatsuShiteiZonKbn1.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbHaitatsuShiteiZonKbn1.FormattingEnabled = True
        Me.cmbHaitatsuShiteiZonKbn1.Group = Nothing
        Me.cmbHaitatsuShiteiZonKbn1.GuideText = Nothing
        Me.cmbHaitatsuShiteiZonKbn1.IsRequired = False
        Me.cmbHaitatsuShiteiZonKbn1.KBN_NAME = "配達時間帯区分"
        Me.cmbHaitatsuShiteiZonKbn1.Location = New System.Drawing.Point(398, 187)
        Me.cmbHaitatsuShiteiZonKbn1.Name = "cmbHaitatsuShiteiZonKbn1"
        Me.cmbHaitatsuShiteiZonKbn1.Size = New System.Drawing.Size(118, 20)
        Me.cmbHaitatsuShiteiZonKbn1.TabIndex = 21
        Me.cmbHaitatsuShiteiZonKbn1.Value = ""
        '
        'cmbThickness
        '
        Me.cmbThickness.BackColor = System.Drawing.Color.White
        Me.cmbThickness.BgColor = System.Drawing.Color.White
        Me.cmbThickness.CanCustomilze = True
        Me.cmbThickness.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbThickness.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbThickness.FormattingEnabled = True
        Me.cmbThickness.Group = Nothing
        Me.cmbThickness.GuideText = Nothing
        Me.cmbThickness.IsRequired = False
        Me.cmbThickness.KBN_NAME = "商品厚さ区分"
        Me.cmbThickness.Location = New System.Drawing.Point(292, 127)
        Me.cmbThickness.Name = "cmbThickness"
        Me.cmbThickness.Size = New System.Drawing.Size(118, 20)
        Me.cmbThickness.TabIndex = 13
        Me.cmbThickness.Value = ""
        '
        'cmbSizeKbn
        '
        Me.cmbSizeKbn.BackColor = System.Drawing.Color.White
        Me.cmbSizeKbn.BgColor = System.Drawing.Color.White
        Me.cmbSizeKbn.CanCustomilze = True
        Me.cmbSizeKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSizeKbn.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbSizeKbn.FormattingEnabled = True
        Me.cmbSizeKbn.Group = Nothing
        Me.cmbSizeKbn.GuideText = Nothing
        Me.cmbSizeKbn.IsRequired = False
        Me.cmbSizeKbn.KBN_NAME = Nothing
        Me.cmbSizeKbn.Location = New System.Drawing.Point(292, 97)
        Me.cmbSizeKbn.Name = "cmbSizeKbn"
        Me.cmbSizeKbn.Size = New System.Drawing.Size(118, 20)
        Me.cmbSizeKbn.TabIndex = 11
        Me.cmbSizeKbn.Value = ""
        '
        'txtSyukkaKigenYMD
        '
        Me.txtSyukkaKigenYMD.BackColor = System.Drawing.Color.White
        Me.txtSyukkaKigenYMD.BgColor = System.Drawing.Color.White
        Me.txtSyukkaKigenYMD.CanCustomilze = True
        Me.txtSyukkaKigenYMD.DateFormat = Z01I01V01.Controls.NH_DateTimeFormat.YYYYMMDD
        Me.txtSyukkaKigenYMD.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSyukkaKigenYMD.Format = Nothing
        Me.txtSyukkaKigenYMD.Group = Nothing
        Me.txtSyukkaKigenYMD.GuideText = Nothing
        Me.txtSyukkaKigenYMD.HighLightText = True
        Me.txtSyukkaKigenYMD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSyukkaKigenYMD.IsRequired = False
        Me.txtSyukkaKigenYMD.LinkLabelControl = Nothing
        Me.txtSyukkaKigenYMD.Location = New System.Drawing.Point(292, 38)
        Me.txtSyukkaKigenYMD.MaxLength = 8
        Me.txtSyukkaKigenYMD.Name = "txtSyukkaKigenYMD"
        Me.txtSyukkaKigenYMD.Size = New System.Drawing.Size(73, 19)
        Me.txtSyukkaKigenYMD.TabIndex = 5
        Me.txtSyukkaKigenYMD.Value = ""
        '
        'txtHassoYoteiYMD
        '
        Me.txtHassoYoteiYMD.BackColor = System.Drawing.Color.White
        Me.txtHassoYoteiYMD.BgColor = System.Drawing.Color.White
        Me.txtHassoYoteiYMD.CanCustomilze = True
        Me.txtHassoYoteiYMD.DateFormat = Z01I01V01.Controls.NH_DateTimeFormat.YYYYMMDD
        Me.txtHassoYoteiYMD.FocusColor = System.Drawing.Color.LightBlue
        Me.txtHassoYoteiYMD.Format = Nothing
        Me.txtHassoYoteiYMD.Group = Nothing
        Me.txtHassoYoteiYMD.GuideText = Nothing
        Me.txtHassoYoteiYMD.HighLightText = True
        Me.txtHassoYoteiYMD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHassoYoteiYMD.IsRequired = False
        Me.txtHassoYoteiYMD.LinkLabelControl = Nothing
        Me.txtHassoYoteiYMD.Location = New System.Drawing.Point(292, 8)
        Me.txtHassoYoteiYMD.MaxLength = 8
        Me.txtHassoYoteiYMD.Name = "txtHassoYoteiYMD"
        Me.txtHassoYoteiYMD.Size = New System.Drawing.Size(73, 19)
        Me.txtHassoYoteiYMD.TabIndex = 2
        Me.txtHassoYoteiYMD.Value = ""
        '
        'chkHaitatsuShiteiYMD2
        '
        Me.chkHaitatsuShiteiYMD2.AutoSize = True
        Me.chkHaitatsuShiteiYMD2.CanCustomilze = True
        Me.chkHaitatsuShiteiYMD2.Group = Nothing
        Me.chkHaitatsuShiteiYMD2.GuideText = Nothing
        Me.chkHaitatsuShiteiYMD2.Location = New System.Drawing.Point(19, 221)
        Me.chkHaitatsuShiteiYMD2.Name = "chkHaitatsuShiteiYMD2"
        Me.chkHaitatsuShiteiYMD2.Size = New System.Drawing.Size(224, 16)
        Me.chkHaitatsuShiteiYMD2.TabIndex = 22
        Me.chkHaitatsuShiteiYMD2.Text = "　　配達時間帯指定郵便 配達指定日時"
        Me.chkHaitatsuShiteiYMD2.UseVisualStyleBackColor = True
        Me.chkHaitatsuShiteiYMD2.Value = False
        '
        'chkHaitatsuShiteiYMD1
        '
        Me.chkHaitatsuShiteiYMD1.AutoSize = True
        Me.chkHaitatsuShiteiYMD1.CanCustomilze = True
        Me.chkHaitatsuShiteiYMD1.Group = Nothing
        Me.chkHaitatsuShiteiYMD1.GuideText = Nothing
        Me.chkHaitatsuShiteiYMD1.Location = New System.Drawing.Point(19, 191)
        Me.chkHaitatsuShiteiYMD1.Name = "chkHaitatsuShiteiYMD1"
        Me.chkHaitatsuShiteiYMD1.Size = New System.Drawing.Size(158, 16)
        Me.chkHaitatsuShiteiYMD1.TabIndex = 18
        Me.chkHaitatsuShiteiYMD1.Text = "　　ゆうパック 配達希望日時"
        Me.chkHaitatsuShiteiYMD1.UseVisualStyleBackColor = True
        Me.chkHaitatsuShiteiYMD1.Value = False
        '
        'chkJuryo
        '
        Me.chkJuryo.AutoSize = True
        Me.chkJuryo.CanCustomilze = True
        Me.chkJuryo.Group = Nothing
        Me.chkJuryo.GuideText = Nothing
        Me.chkJuryo.Location = New System.Drawing.Point(19, 161)
        Me.chkJuryo.Name = "chkJuryo"
        Me.chkJuryo.Size = New System.Drawing.Size(116, 16)
        Me.chkJuryo.TabIndex = 16
        Me.chkJuryo.Text = "　　郵便商品 重量"
        Me.chkJuryo.UseVisualStyleBackColor = True
        Me.chkJuryo.Value = False
        '
        'chkThickness
        '
        Me.chkThickness.AutoSize = True
        Me.chkThickness.CanCustomilze = True
        Me.chkThickness.Group = Nothing
        Me.chkThickness.GuideText = Nothing
        Me.chkThickness.Location = New System.Drawing.Point(19, 131)
        Me.chkThickness.Name = "chkThickness"
        Me.chkThickness.Size = New System.Drawing.Size(139, 16)
        Me.chkThickness.TabIndex = 12
        Me.chkThickness.Text = "　　ゆうパケット 厚さ区分"
        Me.chkThickness.UseVisualStyleBackColor = True
        Me.chkThickness.Value = False
        '
        'chkSizeKbn
        '
        Me.chkSizeKbn.AutoSize = True
        Me.chkSizeKbn.CanCustomilze = True
        Me.chkSizeKbn.Group = Nothing
        Me.chkSizeKbn.GuideText = Nothing
        Me.chkSizeKbn.Location = New System.Drawing.Point(19, 101)
        Me.chkSizeKbn.Name = "chkSizeKbn"
        Me.chkSizeKbn.Size = New System.Drawing.Size(115, 16)
        Me.chkSizeKbn.TabIndex = 10
        Me.chkSizeKbn.Text = "　　ゆうパック サイズ"
        Me.chkSizeKbn.UseVisualStyleBackColor = True
        Me.chkSizeKbn.Value = False
        '
        'chkTochakuKigenYMD
        '
        Me.chkTochakuKigenYMD.AutoSize = True
        Me.chkTochakuKigenYMD.CanCustomilze = True
        Me.chkTochakuKigenYMD.Group = Nothing
        Me.chkTochakuKigenYMD.GuideText = Nothing
        Me.chkTochakuKigenYMD.Location = New System.Drawing.Point(19, 71)
        Me.chkTochakuKigenYMD.Name = "chkTochakuKigenYMD"
        Me.chkTochakuKigenYMD.Size = New System.Drawing.Size(100, 16)
        Me.chkTochakuKigenYMD.TabIndex = 7
        Me.chkTochakuKigenYMD.Text = "　　到着期限日"
        Me.chkTochakuKigenYMD.UseVisualStyleBackColor = True
        Me.chkTochakuKigenYMD.Value = False
        '
        'chkSyukkaKigenYMD
        '
        Me.chkSyukkaKigenYMD.AutoSize = True
        Me.chkSyukkaKigenYMD.CanCustomilze = True
        Me.chkSyukkaKigenYMD.Group = Nothing
        Me.chkSyukkaKigenYMD.GuideText = Nothing
        Me.chkSyukkaKigenYMD.Location = New System.Drawing.Point(19, 40)
        Me.chkSyukkaKigenYMD.Name = "chkSyukkaKigenYMD"
        Me.chkSyukkaKigenYMD.Size = New System.Drawing.Size(100, 16)
        Me.chkSyukkaKigenYMD.TabIndex = 4
        Me.chkSyukkaKigenYMD.Text = "　　出荷期限日"
        Me.chkSyukkaKigenYMD.UseVisualStyleBackColor = True
        Me.chkSyukkaKigenYMD.Value = False
        '
        'chkHassoYoteiYMD
        '
        Me.chkHassoYoteiYMD.AutoSize = True
        Me.chkHassoYoteiYMD.CanCustomilze = True
        Me.chkHassoYoteiYMD.Group = Nothing
        Me.chkHassoYoteiYMD.GuideText = Nothing
        Me.chkHassoYoteiYMD.Location = New System.Drawing.Point(19, 10)
        Me.chkHassoYoteiYMD.Name = "chkHassoYoteiYMD"
        Me.chkHassoYoteiYMD.Size = New System.Drawing.Size(100, 16)
        Me.chkHassoYoteiYMD.TabIndex = 1
        Me.chkHassoYoteiYMD.Text = "　　発送予定日"
        Me.chkHassoYoteiYMD.UseVisualStyleBackColor = True
        Me.chkHassoYoteiYMD.Value = False
        '
        'lblHaitatsuShiteiYMD2
        '
        Me.lblHaitatsuShiteiYMD2.AutoSize = True
        Me.lblHaitatsuShiteiYMD2.Group = Nothing
        Me.lblHaitatsuShiteiYMD2.GuideText = Nothing
        Me.lblHaitatsuShiteiYMD2.Location = New System.Drawing.Point(49, 221)
        Me.lblHaitatsuShiteiYMD2.Name = "lblHaitatsuShiteiYMD2"
        Me.lblHaitatsuShiteiYMD2.Size = New System.Drawing.Size(189, 12)
        Me.lblHaitatsuShiteiYMD2.TabIndex = 0
        Me.lblHaitatsuShiteiYMD2.Text = "配達時間帯指定郵便 配達指定日時"
        Me.lblHaitatsuShiteiYMD2.Value = "配達時間帯指定郵便 配達指定日時"
        Me.lblHaitatsuShiteiYMD2.Visible = False
        '
        'lblHaitatsuShiteiYMD1
        '
        Me.lblHaitatsuShiteiYMD1.AutoSize = True
        Me.lblHaitatsuShiteiYMD1.Group = Nothing
        Me.lblHaitatsuShiteiYMD1.GuideText = Nothing
        Me.lblHaitatsuShiteiYMD1.Location = New System.Drawing.Point(49, 191)
        Me.lblHaitatsuShiteiYMD1.Name = "lblHaitatsuShiteiYMD1"
        Me.lblHaitatsuShiteiYMD1.Size = New System.Drawing.Size(123, 12)
        Me.lblHaitatsuShiteiYMD1.TabIndex = 0
        Me.lblHaitatsuShiteiYMD1.Text = "ゆうパック 配達希望日時"
        Me.lblHaitatsuShiteiYMD1.Value = "ゆうパック 配達希望日時"
        Me.lblHaitatsuShiteiYMD1.Visible = False
        '
        'lblJuryoTani
        '
        Me.lblJuryoTani.AutoSize = True
        Me.lblJuryoTani.Group = Nothing
        Me.lblJuryoTani.GuideText = Nothing
        Me.lblJuryoTani.Location = New System.Drawing.Point(369, 165)
        Me.lblJuryoTani.Name = "lblJuryoTani"
        Me.lblJuryoTani.Size = New System.Drawing.Size(11, 12)
        Me.lblJuryoTani.TabIndex = 0
        Me.lblJuryoTani.Text = "g"
        Me.lblJuryoTani.Value = "g"
        '
        'lblJuryo
        '
        Me.lblJuryo.AutoSize = True
        Me.lblJuryo.Group = Nothing
        Me.lblJuryo.GuideText = Nothing
        Me.lblJuryo.Location = New System.Drawing.Point(49, 161)
        Me.lblJuryo.Name = "lblJuryo"
        Me.lblJuryo.Size = New System.Drawing.Size(81, 12)
        Me.lblJuryo.TabIndex = 0
        Me.lblJuryo.Text = "郵便商品 重量"
        Me.lblJuryo.Value = "郵便商品 重量"
        Me.lblJuryo.Visible = False
        '
        'lblThickness
        '
        Me.lblThickness.AutoSize = True
        Me.lblThickness.Group = Nothing
        Me.lblThickness.GuideText = Nothing
        Me.lblThickness.Location = New System.Drawing.Point(49, 131)
        Me.lblThickness.Name = "lblThickness"
        Me.lblThickness.Size = New System.Drawing.Size(104, 12)
        Me.lblThickness.TabIndex = 0
        Me.lblThickness.Text = "ゆうパケット 厚さ区分"
        Me.lblThickness.Value = "ゆうパケット 厚さ区分"
        Me.lblThickness.Visible = False
        '
        'lblSizeKbn
        '
        Me.lblSizeKbn.AutoSize = True
        Me.lblSizeKbn.Group = Nothing
        Me.lblSizeKbn.GuideText = Nothing
        Me.lblSizeKbn.Location = New System.Drawing.Point(49, 101)
        Me.lblSizeKbn.Name = "lblSizeKbn"
        Me.lblSizeKbn.Size = New System.Drawing.Size(80, 12)
        Me.lblSizeKbn.TabIndex = 0
        Me.lblSizeKbn.Text = "ゆうパック サイズ"
        Me.lblSizeKbn.Value = "ゆうパック サイズ"
        Me.lblSizeKbn.Visible = False
        '
        'lblTochakuKigenYMD
        '
        Me.lblTochakuKigenYMD.AutoSize = True
        Me.lblTochakuKigenYMD.Group = Nothing
        Me.lblTochakuKigenYMD.GuideText = Nothing
        Me.lblTochakuKigenYMD.Location = New System.Drawing.Point(49, 71)
        Me.lblTochakuKigenYMD.Name = "lblTochakuKigenYMD"
        Me.lblTochakuKigenYMD.Size = New System.Drawing.Size(65, 12)
        Me.lblTochakuKigenYMD.TabIndex = 0
        Me.lblTochakuKigenYMD.Text = "到着期限日"
        Me.lblTochakuKigenYMD.Value = "到着期限日"
        Me.lblTochakuKigenYMD.Visible = False
        '
        'lblSyukkaKigenYMD
        '
        Me.lblSyukkaKigenYMD.AutoSize = True
        Me.lblSyukkaKigenYMD.Group = Nothing
        Me.lblSyukkaKigenYMD.GuideText = Nothing
        Me.lblSyukkaKigenYMD.Location = New System.Drawing.Point(49, 40)
        Me.lblSyukkaKigenYMD.Name = "lblSyukkaKigenYMD"
        Me.lblSyukkaKigenYMD.Size = New System.Drawing.Size(65, 12)
        Me.lblSyukkaKigenYMD.TabIndex = 0
        Me.lblSyukkaKigenYMD.Text = "出荷期限日"
        Me.lblSyukkaKigenYMD.Value = "出荷期限日"
        Me.lblSyukkaKigenYMD.Visible = False
        '
        'lblHassoYoteiYMD
        '
        Me.lblHassoYoteiYMD.AutoSize = True
        Me.lblHassoYoteiYMD.Group = Nothing
        Me.lblHassoYoteiYMD.GuideText = Nothing
        Me.lblHassoYoteiYMD.Location = New System.Drawing.Point(49, 11)
        Me.lblHassoYoteiYMD.Name = "lblHassoYoteiYMD"
        Me.lblHassoYoteiYMD.Size = New System.Drawing.Size(65, 12)
        Me.lblHassoYoteiYMD.TabIndex = 0
        Me.lblHassoYoteiYMD.Text = "発送予定日"
        Me.lblHassoYoteiYMD.Value = "発送予定日"
        Me.lblHassoYoteiYMD.Visible = False
        '
        'chkPrintNo
        '
        Me.chkPrintNo.AutoSize = True
        Me.chkPrintNo.CanCustomilze = True
        Me.chkPrintNo.Group = Nothing
        Me.chkPrintNo.GuideText = Nothing
        Me.chkPrintNo.Location = New System.Drawing.Point(33, 172)
        Me.chkPrintNo.Name = "chkPrintNo"
        Me.chkPrintNo.Size = New System.Drawing.Size(15, 14)
        Me.chkPrintNo.TabIndex = 1
        Me.chkPrintNo.UseVisualStyleBackColor = True
        Me.chkPrintNo.Value = False
        '
        'chkEtc
        '
        Me.chkEtc.AutoSize = True
        Me.chkEtc.CanCustomilze = True
        Me.chkEtc.Group = Nothing
        Me.chkEtc.GuideText = Nothing
        Me.chkEtc.Location = New System.Drawing.Point(33, 361)
        Me.chkEtc.Name = "chkEtc"
        Me.chkEtc.Size = New System.Drawing.Size(15, 14)
        Me.chkEtc.TabIndex = 3
        Me.chkEtc.UseVisualStyleBackColor = True
        Me.chkEtc.Value = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Assembly = ""
        Me.btnCancel.CanCustomilze = True
        Me.btnCancel.Group = Nothing
        Me.btnCancel.GuideText = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(231, 580)
        Me.btnCancel.Method = ""
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Parameter = ""
        Me.btnCancel.Size = New System.Drawing.Size(99, 36)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "戻る"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Value = Nothing
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnUpdate.Assembly = ""
        Me.btnUpdate.CanCustomilze = True
        Me.btnUpdate.Group = Nothing
        Me.btnUpdate.GuideText = Nothing
        Me.btnUpdate.Location = New System.Drawing.Point(363, 580)
        Me.btnUpdate.Method = ""
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Parameter = ""
        Me.btnUpdate.Size = New System.Drawing.Size(99, 36)
        Me.btnUpdate.TabIndex = 6
        Me.btnUpdate.Text = "一括変更"
        Me.btnUpdate.UseVisualStyleBackColor = True
        Me.btnUpdate.Value = Nothing
        '
        'DeliveryOptionsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(707, 628)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkEtc)
        Me.Controls.Add(Me.chkPrintNo)
        Me.Controls.Add(Me.grpEtc)
        Me.Controls.Add(Me.grpPrintNo)
        Me.Controls.Add(Me.lblUserNM)
        Me.Controls.Add(Me.lblGroup)
        Me.Controls.Add(Me.lblMemberID)
        Me.Controls.Add(lblPGNM)
        Me.MaximizeBox = False
        Me.Name = "Frm420107H02P01V02"
        Me.Text = "一括変更"
        Me.grpPrintNo.ResumeLayout(False)
        Me.pnlPrintNo.ResumeLayout(False)
        Me.pnlPrintNo.PerformLayout()
        CType(Me.LabelEx5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEtc.ResumeLayout(False)
        Me.pnlEtc.ResumeLayout(False)
        Me.pnlEtc.PerformLayout()
        CType(Me.txtJuryo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHaitatsuShiteiYMD2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHaitatsuShiteiYMD1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnTochakuKigenYMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSyukkaKigenYMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHassoYoteiYMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaitatsuShiteiYMD2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaitatsuShiteiYMD1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTochakuKigenYMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSyukkaKigenYMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHassoYoteiYMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHaitatsuShiteiYMD2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHaitatsuShiteiYMD1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblJuryoTani, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblJuryo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblThickness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSizeKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTochakuKigenYMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSyukkaKigenYMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHassoYoteiYMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
