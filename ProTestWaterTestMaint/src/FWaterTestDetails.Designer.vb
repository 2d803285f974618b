Partial Class FWaterTestDetails
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FWaterTestDetails))
        Me.dtTestDate = New System.Windows.Forms.DateTimePicker
        Me.cmbWaterAppearance = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtStabiliser = New System.Windows.Forms.NumericUpDown
        Me.lblStabiliser = New System.Windows.Forms.Label
        Me.txtTotalAlkalinity = New System.Windows.Forms.NumericUpDown
        Me.lblTotalAlkalinity = New System.Windows.Forms.Label
        Me.txtpH = New System.Windows.Forms.NumericUpDown
        Me.lblpH = New System.Windows.Forms.Label
        Me.txtSanitiser1 = New System.Windows.Forms.NumericUpDown
        Me.lblFreeChlorine = New System.Windows.Forms.Label
        Me.txtSanitiser2 = New System.Windows.Forms.NumericUpDown
        Me.lblTotalChlorine = New System.Windows.Forms.Label
        Me.txtCalciumHardness = New System.Windows.Forms.NumericUpDown
        Me.lblCalciumHardness = New System.Windows.Forms.Label
        Me.lblCalciumHardnessIdeal = New System.Windows.Forms.Label
        Me.lblTotalChlorineIdeal = New System.Windows.Forms.Label
        Me.lblFreeChlorineIdeal = New System.Windows.Forms.Label
        Me.lblpHIdeal = New System.Windows.Forms.Label
        Me.lblTotalAlkalinityIdeal = New System.Windows.Forms.Label
        Me.lblStabiliserIdeal = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.pbAC_Silver = New System.Windows.Forms.PictureBox
        Me.txtSaltLevel = New System.Windows.Forms.NumericUpDown
        Me.lblSaltLevel = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblSaltIdeal = New System.Windows.Forms.Label
        Me.Label92 = New System.Windows.Forms.Label
        Me.Label91 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.tpValues = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label7 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbSaltReading = New System.Windows.Forms.ComboBox
        Me.picCross = New System.Windows.Forms.PictureBox
        Me.pbAC_Yellow = New System.Windows.Forms.PictureBox
        Me.pbAC_Red = New System.Windows.Forms.PictureBox
        Me.pbLiqTest = New System.Windows.Forms.PictureBox
        Me.cmbTestType = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TrackPH = New System.Windows.Forms.TrackBar
        Me.TrackFreeChlorine = New System.Windows.Forms.TrackBar
        Me.TrackAlkalinity = New System.Windows.Forms.TrackBar
        Me.TrackCalcium = New System.Windows.Forms.TrackBar
        Me.TrackStabiliser = New System.Windows.Forms.TrackBar
        Me.TrackSalt = New System.Windows.Forms.TrackBar
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.Label80 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.Label83 = New System.Windows.Forms.Label
        Me.pnlCalcium = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblTestInstructions = New System.Windows.Forms.Label
        Me.pnlFreeChlorine = New System.Windows.Forms.Panel
        Me.pnlPH = New System.Windows.Forms.Panel
        Me.pnlAlkalinity = New System.Windows.Forms.Panel
        Me.pnlStabiliser = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.grpTest = New System.Windows.Forms.GroupBox
        Me.pnlTotalChlorine = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label84 = New System.Windows.Forms.Label
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label87 = New System.Windows.Forms.Label
        Me.Label88 = New System.Windows.Forms.Label
        Me.Label89 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.TrackTotalChlorine = New System.Windows.Forms.TrackBar
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.grpSalt = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        CType(Me.txtStabiliser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalAlkalinity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtpH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSanitiser1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSanitiser2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCalciumHardness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSaltLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackPH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackFreeChlorine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackAlkalinity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackCalcium, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackStabiliser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackSalt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCalcium.SuspendLayout()
        Me.pnlFreeChlorine.SuspendLayout()
        Me.pnlPH.SuspendLayout()
        Me.pnlAlkalinity.SuspendLayout()
        Me.pnlStabiliser.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.grpTest.SuspendLayout()
        Me.pnlTotalChlorine.SuspendLayout()
        CType(Me.TrackTotalChlorine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSalt.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtTestDate
        '
        Me.dtTestDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtTestDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtTestDate.Location = New System.Drawing.Point(120, 96)
        Me.dtTestDate.Name = "dtTestDate"
        Me.dtTestDate.Size = New System.Drawing.Size(116, 20)
        Me.dtTestDate.TabIndex = 13
        '
        'cmbWaterAppearance
        '
        Me.cmbWaterAppearance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWaterAppearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWaterAppearance.Location = New System.Drawing.Point(120, 144)
        Me.cmbWaterAppearance.MaxDropDownItems = 9
        Me.cmbWaterAppearance.Name = "cmbWaterAppearance"
        Me.cmbWaterAppearance.Size = New System.Drawing.Size(224, 22)
        Me.cmbWaterAppearance.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(84, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 20)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Date : "
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(40, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Appearance : "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(128, 180)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Result"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(212, 180)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 16)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Ideal"
        '
        'txtStabiliser
        '
        Me.txtStabiliser.Enabled = False
        Me.txtStabiliser.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStabiliser.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.txtStabiliser.Location = New System.Drawing.Point(120, 196)
        Me.txtStabiliser.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.txtStabiliser.Name = "txtStabiliser"
        Me.txtStabiliser.Size = New System.Drawing.Size(56, 20)
        Me.txtStabiliser.TabIndex = 2
        '
        'lblStabiliser
        '
        Me.lblStabiliser.Enabled = False
        Me.lblStabiliser.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStabiliser.ForeColor = System.Drawing.Color.White
        Me.lblStabiliser.Location = New System.Drawing.Point(4, 196)
        Me.lblStabiliser.Name = "lblStabiliser"
        Me.lblStabiliser.Size = New System.Drawing.Size(112, 20)
        Me.lblStabiliser.TabIndex = 14
        Me.lblStabiliser.Text = "Stabiliser : "
        Me.lblStabiliser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalAlkalinity
        '
        Me.txtTotalAlkalinity.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalAlkalinity.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtTotalAlkalinity.Location = New System.Drawing.Point(120, 220)
        Me.txtTotalAlkalinity.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.txtTotalAlkalinity.Name = "txtTotalAlkalinity"
        Me.txtTotalAlkalinity.Size = New System.Drawing.Size(56, 20)
        Me.txtTotalAlkalinity.TabIndex = 3
        '
        'lblTotalAlkalinity
        '
        Me.lblTotalAlkalinity.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalAlkalinity.ForeColor = System.Drawing.Color.White
        Me.lblTotalAlkalinity.Location = New System.Drawing.Point(4, 216)
        Me.lblTotalAlkalinity.Name = "lblTotalAlkalinity"
        Me.lblTotalAlkalinity.Size = New System.Drawing.Size(112, 28)
        Me.lblTotalAlkalinity.TabIndex = 17
        Me.lblTotalAlkalinity.Text = "Total Alkalinity : "
        Me.lblTotalAlkalinity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtpH
        '
        Me.txtpH.DecimalPlaces = 1
        Me.txtpH.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpH.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.txtpH.Location = New System.Drawing.Point(120, 244)
        Me.txtpH.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.txtpH.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.txtpH.Name = "txtpH"
        Me.txtpH.Size = New System.Drawing.Size(56, 20)
        Me.txtpH.TabIndex = 4
        Me.txtpH.Value = New Decimal(New Integer() {62, 0, 0, 65536})
        '
        'lblpH
        '
        Me.lblpH.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpH.ForeColor = System.Drawing.Color.White
        Me.lblpH.Location = New System.Drawing.Point(4, 244)
        Me.lblpH.Name = "lblpH"
        Me.lblpH.Size = New System.Drawing.Size(112, 20)
        Me.lblpH.TabIndex = 20
        Me.lblpH.Text = "pH : "
        Me.lblpH.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSanitiser1
        '
        Me.txtSanitiser1.DecimalPlaces = 1
        Me.txtSanitiser1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSanitiser1.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.txtSanitiser1.Location = New System.Drawing.Point(120, 268)
        Me.txtSanitiser1.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtSanitiser1.Name = "txtSanitiser1"
        Me.txtSanitiser1.Size = New System.Drawing.Size(56, 20)
        Me.txtSanitiser1.TabIndex = 5
        '
        'lblFreeChlorine
        '
        Me.lblFreeChlorine.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFreeChlorine.ForeColor = System.Drawing.Color.White
        Me.lblFreeChlorine.Location = New System.Drawing.Point(4, 268)
        Me.lblFreeChlorine.Name = "lblFreeChlorine"
        Me.lblFreeChlorine.Size = New System.Drawing.Size(112, 20)
        Me.lblFreeChlorine.TabIndex = 23
        Me.lblFreeChlorine.Text = "Free Chlorine : "
        Me.lblFreeChlorine.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSanitiser2
        '
        Me.txtSanitiser2.DecimalPlaces = 1
        Me.txtSanitiser2.Enabled = False
        Me.txtSanitiser2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSanitiser2.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.txtSanitiser2.Location = New System.Drawing.Point(120, 292)
        Me.txtSanitiser2.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtSanitiser2.Name = "txtSanitiser2"
        Me.txtSanitiser2.Size = New System.Drawing.Size(56, 20)
        Me.txtSanitiser2.TabIndex = 6
        '
        'lblTotalChlorine
        '
        Me.lblTotalChlorine.Enabled = False
        Me.lblTotalChlorine.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalChlorine.ForeColor = System.Drawing.Color.White
        Me.lblTotalChlorine.Location = New System.Drawing.Point(4, 292)
        Me.lblTotalChlorine.Name = "lblTotalChlorine"
        Me.lblTotalChlorine.Size = New System.Drawing.Size(112, 20)
        Me.lblTotalChlorine.TabIndex = 26
        Me.lblTotalChlorine.Text = "Total Chlorine : "
        Me.lblTotalChlorine.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCalciumHardness
        '
        Me.txtCalciumHardness.Enabled = False
        Me.txtCalciumHardness.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCalciumHardness.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtCalciumHardness.Location = New System.Drawing.Point(120, 316)
        Me.txtCalciumHardness.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtCalciumHardness.Name = "txtCalciumHardness"
        Me.txtCalciumHardness.Size = New System.Drawing.Size(56, 20)
        Me.txtCalciumHardness.TabIndex = 7
        '
        'lblCalciumHardness
        '
        Me.lblCalciumHardness.Enabled = False
        Me.lblCalciumHardness.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalciumHardness.ForeColor = System.Drawing.Color.White
        Me.lblCalciumHardness.Location = New System.Drawing.Point(4, 316)
        Me.lblCalciumHardness.Name = "lblCalciumHardness"
        Me.lblCalciumHardness.Size = New System.Drawing.Size(112, 20)
        Me.lblCalciumHardness.TabIndex = 29
        Me.lblCalciumHardness.Text = "Calcium Hardness : "
        Me.lblCalciumHardness.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCalciumHardnessIdeal
        '
        Me.lblCalciumHardnessIdeal.Enabled = False
        Me.lblCalciumHardnessIdeal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalciumHardnessIdeal.ForeColor = System.Drawing.Color.White
        Me.lblCalciumHardnessIdeal.Location = New System.Drawing.Point(196, 316)
        Me.lblCalciumHardnessIdeal.Name = "lblCalciumHardnessIdeal"
        Me.lblCalciumHardnessIdeal.Size = New System.Drawing.Size(64, 20)
        Me.lblCalciumHardnessIdeal.TabIndex = 31
        Me.lblCalciumHardnessIdeal.Text = "-"
        Me.lblCalciumHardnessIdeal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTotalChlorineIdeal
        '
        Me.lblTotalChlorineIdeal.Enabled = False
        Me.lblTotalChlorineIdeal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalChlorineIdeal.ForeColor = System.Drawing.Color.White
        Me.lblTotalChlorineIdeal.Location = New System.Drawing.Point(196, 292)
        Me.lblTotalChlorineIdeal.Name = "lblTotalChlorineIdeal"
        Me.lblTotalChlorineIdeal.Size = New System.Drawing.Size(64, 20)
        Me.lblTotalChlorineIdeal.TabIndex = 28
        Me.lblTotalChlorineIdeal.Text = "-"
        Me.lblTotalChlorineIdeal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreeChlorineIdeal
        '
        Me.lblFreeChlorineIdeal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFreeChlorineIdeal.ForeColor = System.Drawing.Color.White
        Me.lblFreeChlorineIdeal.Location = New System.Drawing.Point(196, 268)
        Me.lblFreeChlorineIdeal.Name = "lblFreeChlorineIdeal"
        Me.lblFreeChlorineIdeal.Size = New System.Drawing.Size(64, 20)
        Me.lblFreeChlorineIdeal.TabIndex = 25
        Me.lblFreeChlorineIdeal.Text = "-"
        Me.lblFreeChlorineIdeal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblpHIdeal
        '
        Me.lblpHIdeal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpHIdeal.ForeColor = System.Drawing.Color.White
        Me.lblpHIdeal.Location = New System.Drawing.Point(196, 244)
        Me.lblpHIdeal.Name = "lblpHIdeal"
        Me.lblpHIdeal.Size = New System.Drawing.Size(64, 20)
        Me.lblpHIdeal.TabIndex = 22
        Me.lblpHIdeal.Text = "-"
        Me.lblpHIdeal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTotalAlkalinityIdeal
        '
        Me.lblTotalAlkalinityIdeal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalAlkalinityIdeal.ForeColor = System.Drawing.Color.White
        Me.lblTotalAlkalinityIdeal.Location = New System.Drawing.Point(196, 220)
        Me.lblTotalAlkalinityIdeal.Name = "lblTotalAlkalinityIdeal"
        Me.lblTotalAlkalinityIdeal.Size = New System.Drawing.Size(64, 20)
        Me.lblTotalAlkalinityIdeal.TabIndex = 19
        Me.lblTotalAlkalinityIdeal.Text = "-"
        Me.lblTotalAlkalinityIdeal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStabiliserIdeal
        '
        Me.lblStabiliserIdeal.Enabled = False
        Me.lblStabiliserIdeal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStabiliserIdeal.ForeColor = System.Drawing.Color.White
        Me.lblStabiliserIdeal.Location = New System.Drawing.Point(196, 196)
        Me.lblStabiliserIdeal.Name = "lblStabiliserIdeal"
        Me.lblStabiliserIdeal.Size = New System.Drawing.Size(64, 20)
        Me.lblStabiliserIdeal.TabIndex = 16
        Me.lblStabiliserIdeal.Text = "-"
        Me.lblStabiliserIdeal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(64, 376)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 20)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "Notes : "
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNotes
        '
        Me.txtNotes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotes.Location = New System.Drawing.Point(120, 380)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(224, 100)
        Me.txtNotes.TabIndex = 10
        Me.txtNotes.Text = ""
        '
        'pbAC_Silver
        '
        Me.pbAC_Silver.Image = CType(resources.GetObject("pbAC_Silver.Image"), System.Drawing.Image)
        Me.pbAC_Silver.Location = New System.Drawing.Point(8, 20)
        Me.pbAC_Silver.Name = "pbAC_Silver"
        Me.pbAC_Silver.Size = New System.Drawing.Size(40, 360)
        Me.pbAC_Silver.TabIndex = 42
        Me.pbAC_Silver.TabStop = False
        '
        'txtSaltLevel
        '
        Me.txtSaltLevel.DecimalPlaces = 2
        Me.txtSaltLevel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaltLevel.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.txtSaltLevel.Location = New System.Drawing.Point(120, 340)
        Me.txtSaltLevel.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtSaltLevel.Name = "txtSaltLevel"
        Me.txtSaltLevel.Size = New System.Drawing.Size(56, 20)
        Me.txtSaltLevel.TabIndex = 8
        '
        'lblSaltLevel
        '
        Me.lblSaltLevel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaltLevel.ForeColor = System.Drawing.Color.White
        Me.lblSaltLevel.Location = New System.Drawing.Point(4, 340)
        Me.lblSaltLevel.Name = "lblSaltLevel"
        Me.lblSaltLevel.Size = New System.Drawing.Size(112, 20)
        Me.lblSaltLevel.TabIndex = 32
        Me.lblSaltLevel.Text = "Salt % : "
        Me.lblSaltLevel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(784, 500)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(708, 500)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "OK"
        '
        'lblSaltIdeal
        '
        Me.lblSaltIdeal.Enabled = False
        Me.lblSaltIdeal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaltIdeal.ForeColor = System.Drawing.Color.White
        Me.lblSaltIdeal.Location = New System.Drawing.Point(196, 340)
        Me.lblSaltIdeal.Name = "lblSaltIdeal"
        Me.lblSaltIdeal.Size = New System.Drawing.Size(64, 20)
        Me.lblSaltIdeal.TabIndex = 34
        Me.lblSaltIdeal.Text = "-"
        Me.lblSaltIdeal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.ForeColor = System.Drawing.Color.Red
        Me.Label92.Location = New System.Drawing.Point(4, 504)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(9, 16)
        Me.Label92.TabIndex = 38
        Me.Label92.Text = "*"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.ForeColor = System.Drawing.Color.Black
        Me.Label91.Location = New System.Drawing.Point(20, 508)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(136, 16)
        Me.Label91.TabIndex = 39
        Me.Label91.Text = "Denotes mandatory fields."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(72, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(9, 16)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "*"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(28, 144)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(9, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "*"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Yellow
        Me.Label7.Location = New System.Drawing.Point(4, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(804, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Welcome to the Water Test Wizard."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 20)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 344)
        Me.PictureBox1.TabIndex = 274
        Me.PictureBox1.TabStop = False
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(56, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 20)
        Me.Label8.TabIndex = 40
        Me.Label8.Text = "Salt Reading: "
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbSaltReading
        '
        Me.cmbSaltReading.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSaltReading.Location = New System.Drawing.Point(64, 36)
        Me.cmbSaltReading.Name = "cmbSaltReading"
        Me.cmbSaltReading.Size = New System.Drawing.Size(52, 21)
        Me.cmbSaltReading.TabIndex = 9
        '
        'picCross
        '
        Me.picCross.BackColor = System.Drawing.Color.White
        Me.picCross.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCross.Image = CType(resources.GetObject("picCross.Image"), System.Drawing.Image)
        Me.picCross.Location = New System.Drawing.Point(684, 504)
        Me.picCross.Name = "picCross"
        Me.picCross.Size = New System.Drawing.Size(15, 15)
        Me.picCross.TabIndex = 447
        Me.picCross.TabStop = False
        Me.picCross.Tag = "0"
        Me.picCross.Visible = False
        '
        'pbAC_Yellow
        '
        Me.pbAC_Yellow.Image = CType(resources.GetObject("pbAC_Yellow.Image"), System.Drawing.Image)
        Me.pbAC_Yellow.Location = New System.Drawing.Point(10, 20)
        Me.pbAC_Yellow.Name = "pbAC_Yellow"
        Me.pbAC_Yellow.Size = New System.Drawing.Size(40, 360)
        Me.pbAC_Yellow.TabIndex = 452
        Me.pbAC_Yellow.TabStop = False
        '
        'pbAC_Red
        '
        Me.pbAC_Red.Image = CType(resources.GetObject("pbAC_Red.Image"), System.Drawing.Image)
        Me.pbAC_Red.Location = New System.Drawing.Point(10, 20)
        Me.pbAC_Red.Name = "pbAC_Red"
        Me.pbAC_Red.Size = New System.Drawing.Size(40, 360)
        Me.pbAC_Red.TabIndex = 453
        Me.pbAC_Red.TabStop = False
        '
        'pbLiqTest
        '
        Me.pbLiqTest.Image = CType(resources.GetObject("pbLiqTest.Image"), System.Drawing.Image)
        Me.pbLiqTest.Location = New System.Drawing.Point(10, 20)
        Me.pbLiqTest.Name = "pbLiqTest"
        Me.pbLiqTest.Size = New System.Drawing.Size(34, 360)
        Me.pbLiqTest.TabIndex = 454
        Me.pbLiqTest.TabStop = False
        '
        'cmbTestType
        '
        Me.cmbTestType.Items.AddRange(New Object() {"", "AquaChek SILVER Test Strips", "AquaChek YELLOW Test Strips", "AquaChek RED Test Strips", "Liquid Test Kit"})
        Me.cmbTestType.Location = New System.Drawing.Point(120, 120)
        Me.cmbTestType.Name = "cmbTestType"
        Me.cmbTestType.Size = New System.Drawing.Size(224, 21)
        Me.cmbTestType.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(52, 120)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 20)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Test Type :"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(4, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(856, 8)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(40, 120)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(9, 16)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "*"
        '
        'TrackPH
        '
        Me.TrackPH.AutoSize = False
        Me.TrackPH.LargeChange = 1
        Me.TrackPH.Location = New System.Drawing.Point(0, 8)
        Me.TrackPH.Name = "TrackPH"
        Me.TrackPH.Size = New System.Drawing.Size(296, 32)
        Me.TrackPH.TabIndex = 459
        Me.TrackPH.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'TrackFreeChlorine
        '
        Me.TrackFreeChlorine.AutoSize = False
        Me.TrackFreeChlorine.LargeChange = 1
        Me.TrackFreeChlorine.Location = New System.Drawing.Point(0, 8)
        Me.TrackFreeChlorine.Name = "TrackFreeChlorine"
        Me.TrackFreeChlorine.Size = New System.Drawing.Size(296, 32)
        Me.TrackFreeChlorine.TabIndex = 460
        Me.TrackFreeChlorine.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'TrackAlkalinity
        '
        Me.TrackAlkalinity.AutoSize = False
        Me.TrackAlkalinity.LargeChange = 1
        Me.TrackAlkalinity.Location = New System.Drawing.Point(0, 8)
        Me.TrackAlkalinity.Name = "TrackAlkalinity"
        Me.TrackAlkalinity.Size = New System.Drawing.Size(296, 32)
        Me.TrackAlkalinity.TabIndex = 461
        Me.TrackAlkalinity.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'TrackCalcium
        '
        Me.TrackCalcium.AutoSize = False
        Me.TrackCalcium.LargeChange = 1
        Me.TrackCalcium.Location = New System.Drawing.Point(0, 8)
        Me.TrackCalcium.Name = "TrackCalcium"
        Me.TrackCalcium.Size = New System.Drawing.Size(296, 32)
        Me.TrackCalcium.TabIndex = 463
        Me.TrackCalcium.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'TrackStabiliser
        '
        Me.TrackStabiliser.AutoSize = False
        Me.TrackStabiliser.LargeChange = 1
        Me.TrackStabiliser.Location = New System.Drawing.Point(0, 8)
        Me.TrackStabiliser.Name = "TrackStabiliser"
        Me.TrackStabiliser.Size = New System.Drawing.Size(296, 32)
        Me.TrackStabiliser.TabIndex = 464
        Me.TrackStabiliser.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'TrackSalt
        '
        Me.TrackSalt.AutoSize = False
        Me.TrackSalt.LargeChange = 1
        Me.TrackSalt.Location = New System.Drawing.Point(8, 4)
        Me.TrackSalt.Maximum = 100
        Me.TrackSalt.Name = "TrackSalt"
        Me.TrackSalt.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackSalt.Size = New System.Drawing.Size(32, 304)
        Me.TrackSalt.SmallChange = 2
        Me.TrackSalt.TabIndex = 465
        Me.TrackSalt.TickFrequency = 5
        Me.TrackSalt.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        ' Set once TrackSalt has its range: Mono raises ValueChanged during initialisation.
        Me.txtSaltLevel.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(24, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(24, 20)
        Me.Label16.TabIndex = 466
        Me.Label16.Text = "6.8"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(4, 32)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(284, 12)
        Me.Label18.TabIndex = 467
        Me.Label18.Text = "pH (Acidity)"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(4, 32)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(284, 12)
        Me.Label19.TabIndex = 468
        Me.Label19.Text = "Free Chlorine (ppm)"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(4, 32)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(284, 12)
        Me.Label21.TabIndex = 470
        Me.Label21.Text = "Calcium Hardness (ppm)"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Location = New System.Drawing.Point(4, 32)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(284, 12)
        Me.Label22.TabIndex = 471
        Me.Label22.Text = "Total Alkalinity (ppm)"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Location = New System.Drawing.Point(4, 32)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(284, 12)
        Me.Label23.TabIndex = 472
        Me.Label23.Text = "Stabiliser (ppm)"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(104, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 20)
        Me.Label24.TabIndex = 473
        Me.Label24.Text = "7.4"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(52, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(24, 20)
        Me.Label25.TabIndex = 474
        Me.Label25.Text = "7.0"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(76, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(24, 20)
        Me.Label27.TabIndex = 476
        Me.Label27.Text = "7.2"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(132, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(24, 20)
        Me.Label28.TabIndex = 477
        Me.Label28.Text = "7.6"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(160, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(24, 20)
        Me.Label29.TabIndex = 478
        Me.Label29.Text = "7.8"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(184, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(24, 20)
        Me.Label30.TabIndex = 479
        Me.Label30.Text = "8.0"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(212, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(24, 20)
        Me.Label31.TabIndex = 480
        Me.Label31.Text = "8.2"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(240, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(24, 20)
        Me.Label32.TabIndex = 481
        Me.Label32.Text = "8.4"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.Location = New System.Drawing.Point(268, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(24, 20)
        Me.Label33.TabIndex = 482
        Me.Label33.Text = "8.6"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(268, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(24, 20)
        Me.Label34.TabIndex = 492
        Me.Label34.Text = "240"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(240, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(24, 20)
        Me.Label35.TabIndex = 491
        Me.Label35.Text = "220"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(216, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(24, 20)
        Me.Label36.TabIndex = 490
        Me.Label36.Text = "200"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(188, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(24, 20)
        Me.Label37.TabIndex = 489
        Me.Label37.Text = "180"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label38
        '
        Me.Label38.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(160, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(24, 20)
        Me.Label38.TabIndex = 488
        Me.Label38.Text = "160"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label39
        '
        Me.Label39.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(132, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(24, 20)
        Me.Label39.TabIndex = 487
        Me.Label39.Text = "140"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label40
        '
        Me.Label40.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.Location = New System.Drawing.Point(80, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(24, 20)
        Me.Label40.TabIndex = 486
        Me.Label40.Text = "100"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.Location = New System.Drawing.Point(52, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(24, 20)
        Me.Label41.TabIndex = 485
        Me.Label41.Text = "80"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label42
        '
        Me.Label42.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(108, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(24, 20)
        Me.Label42.TabIndex = 484
        Me.Label42.Text = "120"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label43
        '
        Me.Label43.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(24, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(24, 20)
        Me.Label43.TabIndex = 483
        Me.Label43.Text = "60"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(268, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(24, 20)
        Me.Label44.TabIndex = 502
        Me.Label44.Text = "100"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label45
        '
        Me.Label45.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(240, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(24, 20)
        Me.Label45.TabIndex = 501
        Me.Label45.Text = "90"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label46
        '
        Me.Label46.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(216, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(24, 20)
        Me.Label46.TabIndex = 500
        Me.Label46.Text = "80"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label47
        '
        Me.Label47.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Black
        Me.Label47.Location = New System.Drawing.Point(188, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(24, 20)
        Me.Label47.TabIndex = 499
        Me.Label47.Text = "70"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label48
        '
        Me.Label48.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.Black
        Me.Label48.Location = New System.Drawing.Point(160, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(24, 20)
        Me.Label48.TabIndex = 498
        Me.Label48.Text = "60"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label49
        '
        Me.Label49.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(132, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(24, 20)
        Me.Label49.TabIndex = 497
        Me.Label49.Text = "50"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label50
        '
        Me.Label50.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Black
        Me.Label50.Location = New System.Drawing.Point(80, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(24, 20)
        Me.Label50.TabIndex = 496
        Me.Label50.Text = "30"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label51
        '
        Me.Label51.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Black
        Me.Label51.Location = New System.Drawing.Point(52, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(24, 20)
        Me.Label51.TabIndex = 495
        Me.Label51.Text = "20"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label52
        '
        Me.Label52.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Black
        Me.Label52.Location = New System.Drawing.Point(108, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(24, 20)
        Me.Label52.TabIndex = 494
        Me.Label52.Text = "40"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label53
        '
        Me.Label53.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Black
        Me.Label53.Location = New System.Drawing.Point(24, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(24, 20)
        Me.Label53.TabIndex = 493
        Me.Label53.Text = "10"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label54
        '
        Me.Label54.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Black
        Me.Label54.Location = New System.Drawing.Point(268, 0)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(24, 20)
        Me.Label54.TabIndex = 512
        Me.Label54.Text = "5.0"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label55
        '
        Me.Label55.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Black
        Me.Label55.Location = New System.Drawing.Point(240, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(24, 20)
        Me.Label55.TabIndex = 511
        Me.Label55.Text = "4.5"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label56
        '
        Me.Label56.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Black
        Me.Label56.Location = New System.Drawing.Point(216, 0)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(24, 20)
        Me.Label56.TabIndex = 510
        Me.Label56.Text = "4.0"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label57
        '
        Me.Label57.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Black
        Me.Label57.Location = New System.Drawing.Point(188, 0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(24, 20)
        Me.Label57.TabIndex = 509
        Me.Label57.Text = "3.5"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label58
        '
        Me.Label58.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.Color.Black
        Me.Label58.Location = New System.Drawing.Point(160, 0)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(24, 20)
        Me.Label58.TabIndex = 508
        Me.Label58.Text = "3.0"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label59
        '
        Me.Label59.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.Black
        Me.Label59.Location = New System.Drawing.Point(132, 0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(24, 20)
        Me.Label59.TabIndex = 507
        Me.Label59.Text = "2.5"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label60
        '
        Me.Label60.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Black
        Me.Label60.Location = New System.Drawing.Point(80, 0)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(24, 20)
        Me.Label60.TabIndex = 506
        Me.Label60.Text = "1.5"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label61
        '
        Me.Label61.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Black
        Me.Label61.Location = New System.Drawing.Point(52, 0)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(24, 20)
        Me.Label61.TabIndex = 505
        Me.Label61.Text = "1.0"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label62
        '
        Me.Label62.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.Black
        Me.Label62.Location = New System.Drawing.Point(108, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(24, 20)
        Me.Label62.TabIndex = 504
        Me.Label62.Text = "2.0"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label63
        '
        Me.Label63.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.Black
        Me.Label63.Location = New System.Drawing.Point(24, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(24, 20)
        Me.Label63.TabIndex = 503
        Me.Label63.Text = "0.5"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label74
        '
        Me.Label74.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Black
        Me.Label74.Location = New System.Drawing.Point(268, 0)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(24, 20)
        Me.Label74.TabIndex = 532
        Me.Label74.Text = "500"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label75
        '
        Me.Label75.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.Black
        Me.Label75.Location = New System.Drawing.Point(240, 0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(24, 20)
        Me.Label75.TabIndex = 531
        Me.Label75.Text = "450"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label76
        '
        Me.Label76.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.ForeColor = System.Drawing.Color.Black
        Me.Label76.Location = New System.Drawing.Point(216, 0)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(24, 20)
        Me.Label76.TabIndex = 530
        Me.Label76.Text = "400"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label77
        '
        Me.Label77.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.Black
        Me.Label77.Location = New System.Drawing.Point(188, 0)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(24, 20)
        Me.Label77.TabIndex = 529
        Me.Label77.Text = "350"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label78
        '
        Me.Label78.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.Black
        Me.Label78.Location = New System.Drawing.Point(160, 0)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(24, 20)
        Me.Label78.TabIndex = 528
        Me.Label78.Text = "300"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label79
        '
        Me.Label79.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.Black
        Me.Label79.Location = New System.Drawing.Point(132, 0)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(24, 20)
        Me.Label79.TabIndex = 527
        Me.Label79.Text = "250"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label80
        '
        Me.Label80.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.Black
        Me.Label80.Location = New System.Drawing.Point(80, 0)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(24, 20)
        Me.Label80.TabIndex = 526
        Me.Label80.Text = "150"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label81
        '
        Me.Label81.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.Black
        Me.Label81.Location = New System.Drawing.Point(52, 0)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(24, 20)
        Me.Label81.TabIndex = 525
        Me.Label81.Text = "100"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label82
        '
        Me.Label82.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.Color.Black
        Me.Label82.Location = New System.Drawing.Point(108, 0)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(24, 20)
        Me.Label82.TabIndex = 524
        Me.Label82.Text = "200"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label83
        '
        Me.Label83.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.Black
        Me.Label83.Location = New System.Drawing.Point(24, 0)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(24, 20)
        Me.Label83.TabIndex = 523
        Me.Label83.Text = "50"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlCalcium
        '
        Me.pnlCalcium.BackColor = System.Drawing.Color.RoyalBlue
        Me.pnlCalcium.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCalcium.Controls.Add(Me.Label74)
        Me.pnlCalcium.Controls.Add(Me.Label21)
        Me.pnlCalcium.Controls.Add(Me.Label79)
        Me.pnlCalcium.Controls.Add(Me.Label81)
        Me.pnlCalcium.Controls.Add(Me.Label76)
        Me.pnlCalcium.Controls.Add(Me.Label82)
        Me.pnlCalcium.Controls.Add(Me.Label77)
        Me.pnlCalcium.Controls.Add(Me.Label75)
        Me.pnlCalcium.Controls.Add(Me.Label78)
        Me.pnlCalcium.Controls.Add(Me.Label80)
        Me.pnlCalcium.Controls.Add(Me.Label83)
        Me.pnlCalcium.Controls.Add(Me.TrackCalcium)
        Me.pnlCalcium.Location = New System.Drawing.Point(52, 328)
        Me.pnlCalcium.Name = "pnlCalcium"
        Me.pnlCalcium.Size = New System.Drawing.Size(304, 48)
        Me.pnlCalcium.TabIndex = 533
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.RoyalBlue
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Yellow
        Me.Label11.Location = New System.Drawing.Point(4, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(804, 16)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "STEP 1: Select the date, type of test and the visual apearance of the water bei" & _
            "ng tested."
        '
        'lblTestInstructions
        '
        Me.lblTestInstructions.BackColor = System.Drawing.Color.Gainsboro
        Me.lblTestInstructions.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTestInstructions.ForeColor = System.Drawing.Color.Black
        Me.lblTestInstructions.Location = New System.Drawing.Point(52, 20)
        Me.lblTestInstructions.Name = "lblTestInstructions"
        Me.lblTestInstructions.Size = New System.Drawing.Size(304, 40)
        Me.lblTestInstructions.TabIndex = 5
        Me.lblTestInstructions.Text = "Click the respective Slide or drag a Slide to the test result position."
        '
        'pnlFreeChlorine
        '
        Me.pnlFreeChlorine.BackColor = System.Drawing.Color.RoyalBlue
        Me.pnlFreeChlorine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFreeChlorine.Controls.Add(Me.Label58)
        Me.pnlFreeChlorine.Controls.Add(Me.Label59)
        Me.pnlFreeChlorine.Controls.Add(Me.Label60)
        Me.pnlFreeChlorine.Controls.Add(Me.Label61)
        Me.pnlFreeChlorine.Controls.Add(Me.Label62)
        Me.pnlFreeChlorine.Controls.Add(Me.Label63)
        Me.pnlFreeChlorine.Controls.Add(Me.Label19)
        Me.pnlFreeChlorine.Controls.Add(Me.Label55)
        Me.pnlFreeChlorine.Controls.Add(Me.Label56)
        Me.pnlFreeChlorine.Controls.Add(Me.Label54)
        Me.pnlFreeChlorine.Controls.Add(Me.Label57)
        Me.pnlFreeChlorine.Controls.Add(Me.TrackFreeChlorine)
        Me.pnlFreeChlorine.Location = New System.Drawing.Point(52, 224)
        Me.pnlFreeChlorine.Name = "pnlFreeChlorine"
        Me.pnlFreeChlorine.Size = New System.Drawing.Size(304, 48)
        Me.pnlFreeChlorine.TabIndex = 535
        '
        'pnlPH
        '
        Me.pnlPH.BackColor = System.Drawing.Color.RoyalBlue
        Me.pnlPH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPH.Controls.Add(Me.Label18)
        Me.pnlPH.Controls.Add(Me.Label25)
        Me.pnlPH.Controls.Add(Me.Label29)
        Me.pnlPH.Controls.Add(Me.Label32)
        Me.pnlPH.Controls.Add(Me.Label30)
        Me.pnlPH.Controls.Add(Me.Label16)
        Me.pnlPH.Controls.Add(Me.Label33)
        Me.pnlPH.Controls.Add(Me.Label31)
        Me.pnlPH.Controls.Add(Me.Label28)
        Me.pnlPH.Controls.Add(Me.Label24)
        Me.pnlPH.Controls.Add(Me.Label27)
        Me.pnlPH.Controls.Add(Me.TrackPH)
        Me.pnlPH.Location = New System.Drawing.Point(52, 172)
        Me.pnlPH.Name = "pnlPH"
        Me.pnlPH.Size = New System.Drawing.Size(304, 48)
        Me.pnlPH.TabIndex = 536
        '
        'pnlAlkalinity
        '
        Me.pnlAlkalinity.BackColor = System.Drawing.Color.RoyalBlue
        Me.pnlAlkalinity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAlkalinity.Controls.Add(Me.Label38)
        Me.pnlAlkalinity.Controls.Add(Me.Label43)
        Me.pnlAlkalinity.Controls.Add(Me.Label22)
        Me.pnlAlkalinity.Controls.Add(Me.Label34)
        Me.pnlAlkalinity.Controls.Add(Me.Label35)
        Me.pnlAlkalinity.Controls.Add(Me.Label36)
        Me.pnlAlkalinity.Controls.Add(Me.Label39)
        Me.pnlAlkalinity.Controls.Add(Me.Label40)
        Me.pnlAlkalinity.Controls.Add(Me.Label37)
        Me.pnlAlkalinity.Controls.Add(Me.Label41)
        Me.pnlAlkalinity.Controls.Add(Me.Label42)
        Me.pnlAlkalinity.Controls.Add(Me.TrackAlkalinity)
        Me.pnlAlkalinity.Location = New System.Drawing.Point(52, 120)
        Me.pnlAlkalinity.Name = "pnlAlkalinity"
        Me.pnlAlkalinity.Size = New System.Drawing.Size(304, 48)
        Me.pnlAlkalinity.TabIndex = 537
        '
        'pnlStabiliser
        '
        Me.pnlStabiliser.BackColor = System.Drawing.Color.RoyalBlue
        Me.pnlStabiliser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlStabiliser.Controls.Add(Me.Label23)
        Me.pnlStabiliser.Controls.Add(Me.Label44)
        Me.pnlStabiliser.Controls.Add(Me.Label45)
        Me.pnlStabiliser.Controls.Add(Me.Label46)
        Me.pnlStabiliser.Controls.Add(Me.Label47)
        Me.pnlStabiliser.Controls.Add(Me.Label48)
        Me.pnlStabiliser.Controls.Add(Me.Label49)
        Me.pnlStabiliser.Controls.Add(Me.Label50)
        Me.pnlStabiliser.Controls.Add(Me.Label51)
        Me.pnlStabiliser.Controls.Add(Me.Label52)
        Me.pnlStabiliser.Controls.Add(Me.Label53)
        Me.pnlStabiliser.Controls.Add(Me.TrackStabiliser)
        Me.pnlStabiliser.Location = New System.Drawing.Point(52, 68)
        Me.pnlStabiliser.Name = "pnlStabiliser"
        Me.pnlStabiliser.Size = New System.Drawing.Size(304, 48)
        Me.pnlStabiliser.TabIndex = 538
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.RoyalBlue
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.TrackSalt)
        Me.Panel7.Location = New System.Drawing.Point(64, 60)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(52, 316)
        Me.Panel7.TabIndex = 539
        '
        'grpTest
        '
        Me.grpTest.BackColor = System.Drawing.Color.Tan
        Me.grpTest.Controls.Add(Me.pnlTotalChlorine)
        Me.grpTest.Controls.Add(Me.pnlStabiliser)
        Me.grpTest.Controls.Add(Me.pbLiqTest)
        Me.grpTest.Controls.Add(Me.pbAC_Red)
        Me.grpTest.Controls.Add(Me.pbAC_Yellow)
        Me.grpTest.Controls.Add(Me.pnlAlkalinity)
        Me.grpTest.Controls.Add(Me.pnlPH)
        Me.grpTest.Controls.Add(Me.pnlFreeChlorine)
        Me.grpTest.Controls.Add(Me.pnlCalcium)
        Me.grpTest.Controls.Add(Me.pbAC_Silver)
        Me.grpTest.Controls.Add(Me.lblTestInstructions)
        Me.grpTest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTest.Location = New System.Drawing.Point(356, 96)
        Me.grpTest.Name = "grpTest"
        Me.grpTest.Size = New System.Drawing.Size(364, 384)
        Me.grpTest.TabIndex = 540
        Me.grpTest.TabStop = False
        Me.grpTest.Text = "AquaCHEK - SILVER"
        '
        'pnlTotalChlorine
        '
        Me.pnlTotalChlorine.BackColor = System.Drawing.Color.RoyalBlue
        Me.pnlTotalChlorine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTotalChlorine.Controls.Add(Me.Label9)
        Me.pnlTotalChlorine.Controls.Add(Me.Label12)
        Me.pnlTotalChlorine.Controls.Add(Me.Label13)
        Me.pnlTotalChlorine.Controls.Add(Me.Label26)
        Me.pnlTotalChlorine.Controls.Add(Me.Label84)
        Me.pnlTotalChlorine.Controls.Add(Me.Label85)
        Me.pnlTotalChlorine.Controls.Add(Me.Label86)
        Me.pnlTotalChlorine.Controls.Add(Me.Label87)
        Me.pnlTotalChlorine.Controls.Add(Me.Label88)
        Me.pnlTotalChlorine.Controls.Add(Me.Label89)
        Me.pnlTotalChlorine.Controls.Add(Me.Label90)
        Me.pnlTotalChlorine.Controls.Add(Me.TrackTotalChlorine)
        Me.pnlTotalChlorine.Location = New System.Drawing.Point(52, 276)
        Me.pnlTotalChlorine.Name = "pnlTotalChlorine"
        Me.pnlTotalChlorine.Size = New System.Drawing.Size(304, 48)
        Me.pnlTotalChlorine.TabIndex = 534
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(4, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(284, 12)
        Me.Label9.TabIndex = 469
        Me.Label9.Text = "Total Chlorine (ppm)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(24, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 20)
        Me.Label12.TabIndex = 513
        Me.Label12.Text = "0.5"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(104, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 20)
        Me.Label13.TabIndex = 514
        Me.Label13.Text = "2.0"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(48, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(24, 20)
        Me.Label26.TabIndex = 515
        Me.Label26.Text = "1.0"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label84
        '
        Me.Label84.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.Black
        Me.Label84.Location = New System.Drawing.Point(80, 0)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(24, 20)
        Me.Label84.TabIndex = 516
        Me.Label84.Text = "1.5"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label85
        '
        Me.Label85.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Black
        Me.Label85.Location = New System.Drawing.Point(128, 0)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(24, 20)
        Me.Label85.TabIndex = 517
        Me.Label85.Text = "2.5"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label86
        '
        Me.Label86.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.Black
        Me.Label86.Location = New System.Drawing.Point(160, 0)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(24, 20)
        Me.Label86.TabIndex = 518
        Me.Label86.Text = "3.0"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label87
        '
        Me.Label87.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.Color.Black
        Me.Label87.Location = New System.Drawing.Point(184, 0)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(24, 20)
        Me.Label87.TabIndex = 519
        Me.Label87.Text = "3.5"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label88
        '
        Me.Label88.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.ForeColor = System.Drawing.Color.Black
        Me.Label88.Location = New System.Drawing.Point(216, 0)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(24, 20)
        Me.Label88.TabIndex = 520
        Me.Label88.Text = "4.0"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label89
        '
        Me.Label89.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.ForeColor = System.Drawing.Color.Black
        Me.Label89.Location = New System.Drawing.Point(240, 0)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(24, 20)
        Me.Label89.TabIndex = 521
        Me.Label89.Text = "4.5"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label90
        '
        Me.Label90.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.ForeColor = System.Drawing.Color.Black
        Me.Label90.Location = New System.Drawing.Point(264, 0)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(24, 20)
        Me.Label90.TabIndex = 522
        Me.Label90.Text = "5.0"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TrackTotalChlorine
        '
        Me.TrackTotalChlorine.AutoSize = False
        Me.TrackTotalChlorine.LargeChange = 1
        Me.TrackTotalChlorine.Location = New System.Drawing.Point(0, 8)
        Me.TrackTotalChlorine.Name = "TrackTotalChlorine"
        Me.TrackTotalChlorine.Size = New System.Drawing.Size(296, 32)
        Me.TrackTotalChlorine.TabIndex = 462
        Me.TrackTotalChlorine.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(4, 484)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(856, 8)
        Me.GroupBox3.TabIndex = 541
        Me.GroupBox3.TabStop = False
        '
        'grpSalt
        '
        Me.grpSalt.BackColor = System.Drawing.Color.White
        Me.grpSalt.Controls.Add(Me.Panel7)
        Me.grpSalt.Controls.Add(Me.PictureBox1)
        Me.grpSalt.Controls.Add(Me.cmbSaltReading)
        Me.grpSalt.Controls.Add(Me.Label8)
        Me.grpSalt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSalt.Location = New System.Drawing.Point(728, 96)
        Me.grpSalt.Name = "grpSalt"
        Me.grpSalt.Size = New System.Drawing.Size(132, 384)
        Me.grpSalt.TabIndex = 542
        Me.grpSalt.TabStop = False
        Me.grpSalt.Text = "AquaCHEK - WHITE"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.RoyalBlue
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Yellow
        Me.Label10.Location = New System.Drawing.Point(4, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(836, 16)
        Me.Label10.TabIndex = 543
        Me.Label10.Text = "STEP 2: Follow the directions on your test kit and either enter the test results " & _
            "in he fields on the left or use the graphic slides on the right to enter your da" & _
            "ta."
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.RoyalBlue
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Yellow
        Me.Label20.Location = New System.Drawing.Point(4, 56)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(840, 28)
        Me.Label20.TabIndex = 544
        Me.Label20.Text = "STEP 3: Click the OK button to view a detailed report of what Either enter the t" & _
            "est results in he fields on the left or use the graphic slides on the right to en" & _
            "ter your data."
        '
        'FWaterTestDetails
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(866, 528)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.grpSalt)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.grpTest)
        Me.Controls.Add(Me.cmbTestType)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.picCross)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label92)
        Me.Controls.Add(Me.Label91)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblSaltIdeal)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtSaltLevel)
        Me.Controls.Add(Me.lblSaltLevel)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.lblCalciumHardnessIdeal)
        Me.Controls.Add(Me.lblTotalChlorineIdeal)
        Me.Controls.Add(Me.lblFreeChlorineIdeal)
        Me.Controls.Add(Me.lblpHIdeal)
        Me.Controls.Add(Me.lblTotalAlkalinityIdeal)
        Me.Controls.Add(Me.lblStabiliserIdeal)
        Me.Controls.Add(Me.txtCalciumHardness)
        Me.Controls.Add(Me.lblCalciumHardness)
        Me.Controls.Add(Me.txtSanitiser2)
        Me.Controls.Add(Me.lblTotalChlorine)
        Me.Controls.Add(Me.txtSanitiser1)
        Me.Controls.Add(Me.lblFreeChlorine)
        Me.Controls.Add(Me.txtpH)
        Me.Controls.Add(Me.lblpH)
        Me.Controls.Add(Me.txtTotalAlkalinity)
        Me.Controls.Add(Me.lblTotalAlkalinity)
        Me.Controls.Add(Me.txtStabiliser)
        Me.Controls.Add(Me.lblStabiliser)
        Me.Controls.Add(Me.dtTestDate)
        Me.Controls.Add(Me.cmbWaterAppearance)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FWaterTestDetails"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Water Test"
        CType(Me.txtStabiliser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalAlkalinity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtpH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSanitiser1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSanitiser2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCalciumHardness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSaltLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackPH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackFreeChlorine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackAlkalinity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackCalcium, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackStabiliser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackSalt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCalcium.ResumeLayout(False)
        Me.pnlFreeChlorine.ResumeLayout(False)
        Me.pnlPH.ResumeLayout(False)
        Me.pnlAlkalinity.ResumeLayout(False)
        Me.pnlStabiliser.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.grpTest.ResumeLayout(False)
        Me.pnlTotalChlorine.ResumeLayout(False)
        CType(Me.TrackTotalChlorine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSalt.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
