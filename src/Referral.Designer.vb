Partial Class Referral
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim dgvClinicalTermsCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Referral))
        Me.lblPatientDetails = New System.Windows.Forms.Label()
        Me.txtSex = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.txtMobile = New System.Windows.Forms.TextBox()
        Me.lblMobile = New System.Windows.Forms.Label()
        Me.txtEveningPhone = New System.Windows.Forms.TextBox()
        Me.lblEveningPhone = New System.Windows.Forms.Label()
        Me.txtDayPhone = New System.Windows.Forms.TextBox()
        Me.lblDayPhone = New System.Windows.Forms.Label()
        Me.txtNHSNumber = New System.Windows.Forms.TextBox()
        Me.lblNHSNumber = New System.Windows.Forms.Label()
        Me.txtPostcode = New System.Windows.Forms.TextBox()
        Me.lblPostcode = New System.Windows.Forms.Label()
        Me.txtAddress5 = New System.Windows.Forms.TextBox()
        Me.lblAddress5 = New System.Windows.Forms.Label()
        Me.txtAddress4 = New System.Windows.Forms.TextBox()
        Me.lblAddress4 = New System.Windows.Forms.Label()
        Me.txtAddress3 = New System.Windows.Forms.TextBox()
        Me.lblAddress3 = New System.Windows.Forms.Label()
        Me.txtAddress2 = New System.Windows.Forms.TextBox()
        Me.lblAddress2 = New System.Windows.Forms.Label()
        Me.txtAddress1 = New System.Windows.Forms.TextBox()
        Me.lblAddress1 = New System.Windows.Forms.Label()
        Me.lblAge = New System.Windows.Forms.Label()
        Me.txtDOB = New System.Windows.Forms.TextBox()
        Me.lblDOBSex = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.txtSurname = New System.Windows.Forms.TextBox()
        Me.lblSurname = New System.Windows.Forms.Label()
        Me.txtForename = New System.Windows.Forms.TextBox()
        Me.lblForename = New System.Windows.Forms.Label()
        Me.lblGPDetails = New System.Windows.Forms.Label()
        Me.txtOptomSurname = New System.Windows.Forms.TextBox()
        Me.lblOptomSurname = New System.Windows.Forms.Label()
        Me.txtOptomForename = New System.Windows.Forms.TextBox()
        Me.lblOptomForename = New System.Windows.Forms.Label()
        Me.txtOptomTitle = New System.Windows.Forms.TextBox()
        Me.lblOptomTitle = New System.Windows.Forms.Label()
        Me.txtGPODSCode = New System.Windows.Forms.TextBox()
        Me.lblGPODSCode = New System.Windows.Forms.Label()
        Me.txtGOCNumber = New System.Windows.Forms.TextBox()
        Me.lblGOCNumber = New System.Windows.Forms.Label()
        Me.txtGPPractice = New System.Windows.Forms.TextBox()
        Me.lblGPPractice = New System.Windows.Forms.Label()
        Me.txtGPTitle = New System.Windows.Forms.TextBox()
        Me.lblGPTitle = New System.Windows.Forms.Label()
        Me.txtGPSurname = New System.Windows.Forms.TextBox()
        Me.lblGPSurname = New System.Windows.Forms.Label()
        Me.txtGPForename = New System.Windows.Forms.TextBox()
        Me.lblGPForename = New System.Windows.Forms.Label()
        Me.cmbLVAMeasure = New System.Windows.Forms.ComboBox()
        Me.cmbRVAMeasure = New System.Windows.Forms.ComboBox()
        Me.lblVAMeasure = New System.Windows.Forms.Label()
        Me.lblPinhole = New System.Windows.Forms.Label()
        Me.txtLPinhole = New System.Windows.Forms.TextBox()
        Me.txtRPinhole = New System.Windows.Forms.TextBox()
        Me.lblNVA = New System.Windows.Forms.Label()
        Me.lblNrPrism = New System.Windows.Forms.Label()
        Me.lblAdd = New System.Windows.Forms.Label()
        Me.lblVA = New System.Windows.Forms.Label()
        Me.lblDistPrism = New System.Windows.Forms.Label()
        Me.lblAxis = New System.Windows.Forms.Label()
        Me.lblCyl = New System.Windows.Forms.Label()
        Me.lblSph = New System.Windows.Forms.Label()
        Me.lblVision = New System.Windows.Forms.Label()
        Me.lblLSlash = New System.Windows.Forms.Label()
        Me.txtLNVA = New System.Windows.Forms.TextBox()
        Me.txtLNPrism = New System.Windows.Forms.TextBox()
        Me.txtLAdd = New System.Windows.Forms.TextBox()
        Me.txtLVA = New System.Windows.Forms.TextBox()
        Me.txtLDPrism = New System.Windows.Forms.TextBox()
        Me.txtLAxis = New System.Windows.Forms.TextBox()
        Me.txtLCyl = New System.Windows.Forms.TextBox()
        Me.txtLSph = New System.Windows.Forms.TextBox()
        Me.txtLVision = New System.Windows.Forms.TextBox()
        Me.lblRSlash = New System.Windows.Forms.Label()
        Me.txtRNVA = New System.Windows.Forms.TextBox()
        Me.txtRNPrism = New System.Windows.Forms.TextBox()
        Me.txtRAdd = New System.Windows.Forms.TextBox()
        Me.txtRVA = New System.Windows.Forms.TextBox()
        Me.txtRDPrism = New System.Windows.Forms.TextBox()
        Me.txtRAxis = New System.Windows.Forms.TextBox()
        Me.txtRCyl = New System.Windows.Forms.TextBox()
        Me.txtRSph = New System.Windows.Forms.TextBox()
        Me.txtRVision = New System.Windows.Forms.TextBox()
        Me.lblL2 = New System.Windows.Forms.Label()
        Me.lblR2 = New System.Windows.Forms.Label()
        Me.lblP3 = New System.Windows.Forms.Label()
        Me.lblP2 = New System.Windows.Forms.Label()
        Me.lblP1 = New System.Windows.Forms.Label()
        Me.lblPressure = New System.Windows.Forms.Label()
        Me.txtL1 = New System.Windows.Forms.Label()
        Me.txtR1 = New System.Windows.Forms.Label()
        Me.cmbLFields = New System.Windows.Forms.ComboBox()
        Me.cmbRFields = New System.Windows.Forms.ComboBox()
        Me.cmbLCDRatio = New System.Windows.Forms.ComboBox()
        Me.cmbRCDRatio = New System.Windows.Forms.ComboBox()
        Me.txtLeft3 = New System.Windows.Forms.TextBox()
        Me.txtLeft2 = New System.Windows.Forms.TextBox()
        Me.txtLeft1 = New System.Windows.Forms.TextBox()
        Me.txtLeftOverall = New System.Windows.Forms.TextBox()
        Me.txtRight3 = New System.Windows.Forms.TextBox()
        Me.txtRight2 = New System.Windows.Forms.TextBox()
        Me.txtRight1 = New System.Windows.Forms.TextBox()
        Me.txtRightOverall = New System.Windows.Forms.TextBox()
        Me.txtLDiscAppearance = New System.Windows.Forms.TextBox()
        Me.txtRDiscAppearance = New System.Windows.Forms.TextBox()
        Me.lblDiscAppearance = New System.Windows.Forms.Label()
        Me.lblCDRatio = New System.Windows.Forms.Label()
        Me.lblFields = New System.Windows.Forms.Label()
        Me.chkFundus = New System.Windows.Forms.CheckBox()
        Me.chkCycloplegic = New System.Windows.Forms.CheckBox()
        Me.lblFieldsInstrument = New System.Windows.Forms.Label()
        Me.cmbFieldsInstrument = New System.Windows.Forms.ComboBox()
        Me.txtEquipmentDescription = New System.Windows.Forms.TextBox()
        Me.lblEquipmentDescription = New System.Windows.Forms.Label()
        Me.txtPressuresDate = New System.Windows.Forms.TextBox()
        Me.lblPressuresDate = New System.Windows.Forms.Label()
        Me.lblReferToPS = New System.Windows.Forms.Label()
        Me.cmbReferTo = New System.Windows.Forms.ComboBox()
        Me.lblReferTo = New System.Windows.Forms.Label()
        Me.lblGPActionPS = New System.Windows.Forms.Label()
        Me.cmbGPAction = New System.Windows.Forms.ComboBox()
        Me.lblGPAction = New System.Windows.Forms.Label()
        Me.lblUrgencyPS = New System.Windows.Forms.Label()
        Me.cmbUrgency = New System.Windows.Forms.ComboBox()
        Me.lblUrgency = New System.Windows.Forms.Label()
        Me.txtReason = New System.Windows.Forms.TextBox()
        Me.lblReason = New System.Windows.Forms.Label()
        Me.txtAdditionalInformation = New System.Windows.Forms.TextBox()
        Me.lblAdditionalInformation = New System.Windows.Forms.Label()
        Me.dgvClinicalTerms = New System.Windows.Forms.DataGridView()
        Me.colClinicalTerm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAddClinicalTerm = New System.Windows.Forms.Button()
        Me.txtClinicalTerm = New System.Windows.Forms.TextBox()
        Me.lblClinicalTerms = New System.Windows.Forms.Label()
        Me.lblPLVADate = New System.Windows.Forms.Label()
        Me.lblPLVA = New System.Windows.Forms.Label()
        Me.lblPRVADate = New System.Windows.Forms.Label()
        Me.lblPRVA = New System.Windows.Forms.Label()
        Me.lblPreviousVAs = New System.Windows.Forms.Label()
        Me.txtPreviousRVA = New System.Windows.Forms.TextBox()
        Me.txtPreviousRVADate = New System.Windows.Forms.TextBox()
        Me.txtPreviousLVA = New System.Windows.Forms.TextBox()
        Me.txtPreviousLVADate = New System.Windows.Forms.TextBox()
        Me.pnlGPAddress = New System.Windows.Forms.Panel()
        Me.txtGPEmail = New System.Windows.Forms.TextBox()
        Me.lblGPEmail = New System.Windows.Forms.Label()
        Me.txtGPPhone = New System.Windows.Forms.TextBox()
        Me.lblGPPhone = New System.Windows.Forms.Label()
        Me.lblGPAddress = New System.Windows.Forms.Label()
        Me.txtGPPostcode = New System.Windows.Forms.TextBox()
        Me.lblGPPostcode = New System.Windows.Forms.Label()
        Me.txtGPAddress4 = New System.Windows.Forms.TextBox()
        Me.lblGPAddress4 = New System.Windows.Forms.Label()
        Me.txtGPAddress3 = New System.Windows.Forms.TextBox()
        Me.lblGPAddress3 = New System.Windows.Forms.Label()
        Me.txtGPAddress2 = New System.Windows.Forms.TextBox()
        Me.lblGPAddress2 = New System.Windows.Forms.Label()
        Me.txtGPAddress1 = New System.Windows.Forms.TextBox()
        Me.lblGPAddress1 = New System.Windows.Forms.Label()
        Me.pnlGuardianDetails = New System.Windows.Forms.Panel()
        Me.chkGuardianPostcode = New System.Windows.Forms.CheckBox()
        Me.btnCopyPatientAddress = New System.Windows.Forms.Button()
        Me.lblGuardianDetails = New System.Windows.Forms.Label()
        Me.txtGuardianPostcode = New System.Windows.Forms.TextBox()
        Me.lblGuardianForename = New System.Windows.Forms.Label()
        Me.lblGuardianPostcode = New System.Windows.Forms.Label()
        Me.txtGuardianForename = New System.Windows.Forms.TextBox()
        Me.txtGuardianAddress4 = New System.Windows.Forms.TextBox()
        Me.lblGuardianSurname = New System.Windows.Forms.Label()
        Me.lblGuardianAddress4 = New System.Windows.Forms.Label()
        Me.txtGuardianSurname = New System.Windows.Forms.TextBox()
        Me.txtGuardianAddress3 = New System.Windows.Forms.TextBox()
        Me.lblGuardianTitle = New System.Windows.Forms.Label()
        Me.lblGuardianAddress3 = New System.Windows.Forms.Label()
        Me.txtGuardianTitle = New System.Windows.Forms.TextBox()
        Me.txtGuardianAddress2 = New System.Windows.Forms.TextBox()
        Me.txtGuardianAddress1 = New System.Windows.Forms.TextBox()
        Me.lblGuardianAddress2 = New System.Windows.Forms.Label()
        Me.lblGuardianAddress1 = New System.Windows.Forms.Label()
        Me.cmbSupplier = New System.Windows.Forms.ComboBox()
        Me.lblSupplierName = New System.Windows.Forms.Label()
        Me.txtDateSubmitted = New System.Windows.Forms.TextBox()
        Me.lblDateSubmitted = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtReferralDate = New System.Windows.Forms.TextBox()
        Me.lblReferralDate = New System.Windows.Forms.Label()
        Me.txtExamDate = New System.Windows.Forms.TextBox()
        Me.lblExamDate = New System.Windows.Forms.Label()
        Me.sfdPDF = New System.Windows.Forms.SaveFileDialog()
        Me.lblPatientName = New System.Windows.Forms.Label()
        Me.lblGetDefaults = New System.Windows.Forms.Label()
        Me.lblCheckStatus = New System.Windows.Forms.Label()
        Me.lblJSONAudit = New System.Windows.Forms.Label()
        Me.lblDelete = New System.Windows.Forms.Label()
        Me.lblGuardian = New System.Windows.Forms.Label()
        Me.lblGP = New System.Windows.Forms.Label()
        Me.lblSubmit = New System.Windows.Forms.Label()
        Me.lblSave = New System.Windows.Forms.Label()
        Me.lblPDF = New System.Windows.Forms.Label()
        Me.lblClose = New System.Windows.Forms.Label()
        Me.pnlClinicalTerms = New System.Windows.Forms.Panel()
        Me.lblTerms = New System.Windows.Forms.Label()
        Me.btnClinicalTerms = New System.Windows.Forms.PictureBox()
        Me.btnClose = New System.Windows.Forms.PictureBox()
        Me.btnGetPDF = New System.Windows.Forms.PictureBox()
        Me.btnSubmit = New System.Windows.Forms.PictureBox()
        Me.btnSave = New System.Windows.Forms.PictureBox()
        Me.btnGPAddress = New System.Windows.Forms.PictureBox()
        Me.btnGuardianDetails = New System.Windows.Forms.PictureBox()
        Me.btnDelete = New System.Windows.Forms.PictureBox()
        Me.btnJSONAudit = New System.Windows.Forms.PictureBox()
        Me.btnCheckStatus = New System.Windows.Forms.PictureBox()
        Me.btnGetDefaults = New System.Windows.Forms.PictureBox()
        Me.pbPatient = New System.Windows.Forms.PictureBox()
        Me.lblSpecialist = New System.Windows.Forms.Label()
        Me.btnSpecialist = New System.Windows.Forms.PictureBox()
        Me.pnlSpecialist = New System.Windows.Forms.Panel()
        Me.txtSpecialistName = New System.Windows.Forms.TextBox()
        Me.lblSpecialistName = New System.Windows.Forms.Label()
        Me.lblSpecialist1 = New System.Windows.Forms.Label()
        Me.txtSpecialistPostcode = New System.Windows.Forms.TextBox()
        Me.lblSpecialistPostcode = New System.Windows.Forms.Label()
        Me.txtSpecialistAddress4 = New System.Windows.Forms.TextBox()
        Me.lblSpecialistAddress4 = New System.Windows.Forms.Label()
        Me.txtSpecialistAddress3 = New System.Windows.Forms.TextBox()
        Me.lblSpecialistAddress3 = New System.Windows.Forms.Label()
        Me.txtSpecialistAddress2 = New System.Windows.Forms.TextBox()
        Me.lblSpecialistAddress2 = New System.Windows.Forms.Label()
        Me.txtSpecialistAddress1 = New System.Windows.Forms.TextBox()
        Me.lblSpecialistAddress1 = New System.Windows.Forms.Label()
        CType(Me.dgvClinicalTerms, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGPAddress.SuspendLayout()
        Me.pnlGuardianDetails.SuspendLayout()
        Me.pnlClinicalTerms.SuspendLayout()
        CType(Me.btnClinicalTerms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGetPDF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGPAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGuardianDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnJSONAudit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCheckStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGetDefaults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPatient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSpecialist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSpecialist.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPatientDetails
        '
        Me.lblPatientDetails.AutoSize = True
        Me.lblPatientDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPatientDetails.Location = New System.Drawing.Point(15, 45)
        Me.lblPatientDetails.Name = "lblPatientDetails"
        Me.lblPatientDetails.Size = New System.Drawing.Size(90, 13)
        Me.lblPatientDetails.TabIndex = 43
        Me.lblPatientDetails.Text = "Patient Details"
        '
        'txtSex
        '
        Me.txtSex.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSex.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSex.Location = New System.Drawing.Point(225, 145)
        Me.txtSex.MaxLength = 1
        Me.txtSex.Name = "txtSex"
        Me.txtSex.ReadOnly = True
        Me.txtSex.Size = New System.Drawing.Size(45, 22)
        Me.txtSex.TabIndex = 52
        '
        'txtEmail
        '
        Me.txtEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(120, 245)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ReadOnly = True
        Me.txtEmail.Size = New System.Drawing.Size(200, 22)
        Me.txtEmail.TabIndex = 60
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmail.Location = New System.Drawing.Point(15, 248)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(45, 16)
        Me.lblEmail.TabIndex = 59
        Me.lblEmail.Text = "Email:"
        '
        'txtMobile
        '
        Me.txtMobile.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtMobile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMobile.Location = New System.Drawing.Point(120, 220)
        Me.txtMobile.MaxLength = 50
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.ReadOnly = True
        Me.txtMobile.Size = New System.Drawing.Size(150, 22)
        Me.txtMobile.TabIndex = 58
        '
        'lblMobile
        '
        Me.lblMobile.AutoSize = True
        Me.lblMobile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMobile.Location = New System.Drawing.Point(15, 223)
        Me.lblMobile.Name = "lblMobile"
        Me.lblMobile.Size = New System.Drawing.Size(52, 16)
        Me.lblMobile.TabIndex = 57
        Me.lblMobile.Text = "Mobile:"
        '
        'txtEveningPhone
        '
        Me.txtEveningPhone.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtEveningPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEveningPhone.Location = New System.Drawing.Point(120, 195)
        Me.txtEveningPhone.MaxLength = 50
        Me.txtEveningPhone.Name = "txtEveningPhone"
        Me.txtEveningPhone.ReadOnly = True
        Me.txtEveningPhone.Size = New System.Drawing.Size(150, 22)
        Me.txtEveningPhone.TabIndex = 56
        '
        'lblEveningPhone
        '
        Me.lblEveningPhone.AutoSize = True
        Me.lblEveningPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEveningPhone.Location = New System.Drawing.Point(15, 198)
        Me.lblEveningPhone.Name = "lblEveningPhone"
        Me.lblEveningPhone.Size = New System.Drawing.Size(101, 16)
        Me.lblEveningPhone.TabIndex = 55
        Me.lblEveningPhone.Text = "Evening phone:"
        '
        'txtDayPhone
        '
        Me.txtDayPhone.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDayPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDayPhone.Location = New System.Drawing.Point(120, 170)
        Me.txtDayPhone.MaxLength = 50
        Me.txtDayPhone.Name = "txtDayPhone"
        Me.txtDayPhone.ReadOnly = True
        Me.txtDayPhone.Size = New System.Drawing.Size(150, 22)
        Me.txtDayPhone.TabIndex = 54
        '
        'lblDayPhone
        '
        Me.lblDayPhone.AutoSize = True
        Me.lblDayPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDayPhone.Location = New System.Drawing.Point(15, 173)
        Me.lblDayPhone.Name = "lblDayPhone"
        Me.lblDayPhone.Size = New System.Drawing.Size(77, 16)
        Me.lblDayPhone.TabIndex = 53
        Me.lblDayPhone.Text = "Day phone:"
        '
        'txtNHSNumber
        '
        Me.txtNHSNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNHSNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNHSNumber.Location = New System.Drawing.Point(120, 270)
        Me.txtNHSNumber.MaxLength = 10
        Me.txtNHSNumber.Name = "txtNHSNumber"
        Me.txtNHSNumber.ReadOnly = True
        Me.txtNHSNumber.Size = New System.Drawing.Size(150, 22)
        Me.txtNHSNumber.TabIndex = 62
        '
        'lblNHSNumber
        '
        Me.lblNHSNumber.AutoSize = True
        Me.lblNHSNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNHSNumber.Location = New System.Drawing.Point(15, 273)
        Me.lblNHSNumber.Name = "lblNHSNumber"
        Me.lblNHSNumber.Size = New System.Drawing.Size(88, 16)
        Me.lblNHSNumber.TabIndex = 61
        Me.lblNHSNumber.Text = "NHS number:"
        '
        'txtPostcode
        '
        Me.txtPostcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPostcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPostcode.Location = New System.Drawing.Point(435, 195)
        Me.txtPostcode.MaxLength = 10
        Me.txtPostcode.Name = "txtPostcode"
        Me.txtPostcode.ReadOnly = True
        Me.txtPostcode.Size = New System.Drawing.Size(100, 22)
        Me.txtPostcode.TabIndex = 74
        '
        'lblPostcode
        '
        Me.lblPostcode.AutoSize = True
        Me.lblPostcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPostcode.Location = New System.Drawing.Point(330, 198)
        Me.lblPostcode.Name = "lblPostcode"
        Me.lblPostcode.Size = New System.Drawing.Size(69, 16)
        Me.lblPostcode.TabIndex = 73
        Me.lblPostcode.Text = "Postcode:"
        '
        'txtAddress5
        '
        Me.txtAddress5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAddress5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress5.Location = New System.Drawing.Point(435, 170)
        Me.txtAddress5.MaxLength = 60
        Me.txtAddress5.Name = "txtAddress5"
        Me.txtAddress5.ReadOnly = True
        Me.txtAddress5.Size = New System.Drawing.Size(200, 22)
        Me.txtAddress5.TabIndex = 72
        '
        'lblAddress5
        '
        Me.lblAddress5.AutoSize = True
        Me.lblAddress5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress5.Location = New System.Drawing.Point(330, 173)
        Me.lblAddress5.Name = "lblAddress5"
        Me.lblAddress5.Size = New System.Drawing.Size(96, 16)
        Me.lblAddress5.TabIndex = 71
        Me.lblAddress5.Text = "Address line 5:"
        '
        'txtAddress4
        '
        Me.txtAddress4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAddress4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress4.Location = New System.Drawing.Point(435, 145)
        Me.txtAddress4.MaxLength = 60
        Me.txtAddress4.Name = "txtAddress4"
        Me.txtAddress4.ReadOnly = True
        Me.txtAddress4.Size = New System.Drawing.Size(200, 22)
        Me.txtAddress4.TabIndex = 70
        '
        'lblAddress4
        '
        Me.lblAddress4.AutoSize = True
        Me.lblAddress4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress4.Location = New System.Drawing.Point(330, 148)
        Me.lblAddress4.Name = "lblAddress4"
        Me.lblAddress4.Size = New System.Drawing.Size(96, 16)
        Me.lblAddress4.TabIndex = 69
        Me.lblAddress4.Text = "Address line 4:"
        '
        'txtAddress3
        '
        Me.txtAddress3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAddress3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress3.Location = New System.Drawing.Point(435, 120)
        Me.txtAddress3.MaxLength = 60
        Me.txtAddress3.Name = "txtAddress3"
        Me.txtAddress3.ReadOnly = True
        Me.txtAddress3.Size = New System.Drawing.Size(200, 22)
        Me.txtAddress3.TabIndex = 68
        '
        'lblAddress3
        '
        Me.lblAddress3.AutoSize = True
        Me.lblAddress3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress3.Location = New System.Drawing.Point(330, 123)
        Me.lblAddress3.Name = "lblAddress3"
        Me.lblAddress3.Size = New System.Drawing.Size(96, 16)
        Me.lblAddress3.TabIndex = 67
        Me.lblAddress3.Text = "Address line 3:"
        '
        'txtAddress2
        '
        Me.txtAddress2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress2.Location = New System.Drawing.Point(435, 95)
        Me.txtAddress2.MaxLength = 60
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.ReadOnly = True
        Me.txtAddress2.Size = New System.Drawing.Size(200, 22)
        Me.txtAddress2.TabIndex = 66
        '
        'lblAddress2
        '
        Me.lblAddress2.AutoSize = True
        Me.lblAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress2.Location = New System.Drawing.Point(330, 98)
        Me.lblAddress2.Name = "lblAddress2"
        Me.lblAddress2.Size = New System.Drawing.Size(96, 16)
        Me.lblAddress2.TabIndex = 65
        Me.lblAddress2.Text = "Address line 2:"
        '
        'txtAddress1
        '
        Me.txtAddress1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtAddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress1.Location = New System.Drawing.Point(435, 70)
        Me.txtAddress1.MaxLength = 60
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.ReadOnly = True
        Me.txtAddress1.Size = New System.Drawing.Size(200, 22)
        Me.txtAddress1.TabIndex = 64
        '
        'lblAddress1
        '
        Me.lblAddress1.AutoSize = True
        Me.lblAddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress1.Location = New System.Drawing.Point(330, 73)
        Me.lblAddress1.Name = "lblAddress1"
        Me.lblAddress1.Size = New System.Drawing.Size(96, 16)
        Me.lblAddress1.TabIndex = 63
        Me.lblAddress1.Text = "Address line 1:"
        '
        'lblAge
        '
        Me.lblAge.AutoSize = True
        Me.lblAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAge.Location = New System.Drawing.Point(272, 148)
        Me.lblAge.Name = "lblAge"
        Me.lblAge.Size = New System.Drawing.Size(51, 16)
        Me.lblAge.TabIndex = 53
        Me.lblAge.Text = "(Age 0)"
        '
        'txtDOB
        '
        Me.txtDOB.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDOB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDOB.Location = New System.Drawing.Point(120, 145)
        Me.txtDOB.MaxLength = 50
        Me.txtDOB.Name = "txtDOB"
        Me.txtDOB.ReadOnly = True
        Me.txtDOB.Size = New System.Drawing.Size(100, 22)
        Me.txtDOB.TabIndex = 51
        '
        'lblDOBSex
        '
        Me.lblDOBSex.AutoSize = True
        Me.lblDOBSex.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDOBSex.Location = New System.Drawing.Point(15, 148)
        Me.lblDOBSex.Name = "lblDOBSex"
        Me.lblDOBSex.Size = New System.Drawing.Size(73, 16)
        Me.lblDOBSex.TabIndex = 50
        Me.lblDOBSex.Text = "DOB / Sex:"
        '
        'txtTitle
        '
        Me.txtTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitle.Location = New System.Drawing.Point(120, 70)
        Me.txtTitle.MaxLength = 6
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.ReadOnly = True
        Me.txtTitle.Size = New System.Drawing.Size(100, 22)
        Me.txtTitle.TabIndex = 44
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(15, 73)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(37, 16)
        Me.lblTitle.TabIndex = 45
        Me.lblTitle.Text = "Title:"
        '
        'txtSurname
        '
        Me.txtSurname.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSurname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSurname.Location = New System.Drawing.Point(120, 120)
        Me.txtSurname.MaxLength = 50
        Me.txtSurname.Name = "txtSurname"
        Me.txtSurname.ReadOnly = True
        Me.txtSurname.Size = New System.Drawing.Size(150, 22)
        Me.txtSurname.TabIndex = 49
        '
        'lblSurname
        '
        Me.lblSurname.AutoSize = True
        Me.lblSurname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSurname.Location = New System.Drawing.Point(15, 123)
        Me.lblSurname.Name = "lblSurname"
        Me.lblSurname.Size = New System.Drawing.Size(65, 16)
        Me.lblSurname.TabIndex = 48
        Me.lblSurname.Text = "Surname:"
        '
        'txtForename
        '
        Me.txtForename.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtForename.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtForename.Location = New System.Drawing.Point(120, 95)
        Me.txtForename.MaxLength = 50
        Me.txtForename.Name = "txtForename"
        Me.txtForename.ReadOnly = True
        Me.txtForename.Size = New System.Drawing.Size(150, 22)
        Me.txtForename.TabIndex = 46
        '
        'lblForename
        '
        Me.lblForename.AutoSize = True
        Me.lblForename.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForename.Location = New System.Drawing.Point(15, 98)
        Me.lblForename.Name = "lblForename"
        Me.lblForename.Size = New System.Drawing.Size(73, 16)
        Me.lblForename.TabIndex = 47
        Me.lblForename.Text = "Forename:"
        '
        'lblGPDetails
        '
        Me.lblGPDetails.AutoSize = True
        Me.lblGPDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPDetails.Location = New System.Drawing.Point(655, 176)
        Me.lblGPDetails.Name = "lblGPDetails"
        Me.lblGPDetails.Size = New System.Drawing.Size(72, 16)
        Me.lblGPDetails.TabIndex = 85
        Me.lblGPDetails.Text = "GP Details"
        '
        'txtOptomSurname
        '
        Me.txtOptomSurname.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtOptomSurname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOptomSurname.Location = New System.Drawing.Point(770, 120)
        Me.txtOptomSurname.MaxLength = 50
        Me.txtOptomSurname.Name = "txtOptomSurname"
        Me.txtOptomSurname.ReadOnly = True
        Me.txtOptomSurname.Size = New System.Drawing.Size(150, 22)
        Me.txtOptomSurname.TabIndex = 82
        '
        'lblOptomSurname
        '
        Me.lblOptomSurname.AutoSize = True
        Me.lblOptomSurname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptomSurname.Location = New System.Drawing.Point(655, 123)
        Me.lblOptomSurname.Name = "lblOptomSurname"
        Me.lblOptomSurname.Size = New System.Drawing.Size(106, 16)
        Me.lblOptomSurname.TabIndex = 81
        Me.lblOptomSurname.Text = "Optom surname:"
        '
        'txtOptomForename
        '
        Me.txtOptomForename.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtOptomForename.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOptomForename.Location = New System.Drawing.Point(770, 95)
        Me.txtOptomForename.MaxLength = 50
        Me.txtOptomForename.Name = "txtOptomForename"
        Me.txtOptomForename.ReadOnly = True
        Me.txtOptomForename.Size = New System.Drawing.Size(150, 22)
        Me.txtOptomForename.TabIndex = 80
        '
        'lblOptomForename
        '
        Me.lblOptomForename.AutoSize = True
        Me.lblOptomForename.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptomForename.Location = New System.Drawing.Point(655, 98)
        Me.lblOptomForename.Name = "lblOptomForename"
        Me.lblOptomForename.Size = New System.Drawing.Size(111, 16)
        Me.lblOptomForename.TabIndex = 79
        Me.lblOptomForename.Text = "Optom forename:"
        '
        'txtOptomTitle
        '
        Me.txtOptomTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtOptomTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOptomTitle.Location = New System.Drawing.Point(770, 70)
        Me.txtOptomTitle.MaxLength = 6
        Me.txtOptomTitle.Name = "txtOptomTitle"
        Me.txtOptomTitle.ReadOnly = True
        Me.txtOptomTitle.Size = New System.Drawing.Size(100, 22)
        Me.txtOptomTitle.TabIndex = 78
        '
        'lblOptomTitle
        '
        Me.lblOptomTitle.AutoSize = True
        Me.lblOptomTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptomTitle.Location = New System.Drawing.Point(655, 73)
        Me.lblOptomTitle.Name = "lblOptomTitle"
        Me.lblOptomTitle.Size = New System.Drawing.Size(74, 16)
        Me.lblOptomTitle.TabIndex = 77
        Me.lblOptomTitle.Text = "Optom title:"
        '
        'txtGPODSCode
        '
        Me.txtGPODSCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPODSCode.Location = New System.Drawing.Point(770, 298)
        Me.txtGPODSCode.MaxLength = 10
        Me.txtGPODSCode.Name = "txtGPODSCode"
        Me.txtGPODSCode.Size = New System.Drawing.Size(100, 22)
        Me.txtGPODSCode.TabIndex = 95
        '
        'lblGPODSCode
        '
        Me.lblGPODSCode.AutoSize = True
        Me.lblGPODSCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPODSCode.Location = New System.Drawing.Point(655, 301)
        Me.lblGPODSCode.Name = "lblGPODSCode"
        Me.lblGPODSCode.Size = New System.Drawing.Size(96, 16)
        Me.lblGPODSCode.TabIndex = 94
        Me.lblGPODSCode.Text = "GP ODS code:"
        '
        'txtGOCNumber
        '
        Me.txtGOCNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtGOCNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGOCNumber.Location = New System.Drawing.Point(770, 145)
        Me.txtGOCNumber.MaxLength = 40
        Me.txtGOCNumber.Name = "txtGOCNumber"
        Me.txtGOCNumber.ReadOnly = True
        Me.txtGOCNumber.Size = New System.Drawing.Size(100, 22)
        Me.txtGOCNumber.TabIndex = 84
        '
        'lblGOCNumber
        '
        Me.lblGOCNumber.AutoSize = True
        Me.lblGOCNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGOCNumber.Location = New System.Drawing.Point(655, 148)
        Me.lblGOCNumber.Name = "lblGOCNumber"
        Me.lblGOCNumber.Size = New System.Drawing.Size(88, 16)
        Me.lblGOCNumber.TabIndex = 83
        Me.lblGOCNumber.Text = "GOC number:"
        '
        'txtGPPractice
        '
        Me.txtGPPractice.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtGPPractice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPPractice.Location = New System.Drawing.Point(770, 198)
        Me.txtGPPractice.MaxLength = 50
        Me.txtGPPractice.Name = "txtGPPractice"
        Me.txtGPPractice.ReadOnly = True
        Me.txtGPPractice.Size = New System.Drawing.Size(200, 22)
        Me.txtGPPractice.TabIndex = 87
        '
        'lblGPPractice
        '
        Me.lblGPPractice.AutoSize = True
        Me.lblGPPractice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPPractice.Location = New System.Drawing.Point(655, 201)
        Me.lblGPPractice.Name = "lblGPPractice"
        Me.lblGPPractice.Size = New System.Drawing.Size(81, 16)
        Me.lblGPPractice.TabIndex = 86
        Me.lblGPPractice.Text = "GP practice:"
        '
        'txtGPTitle
        '
        Me.txtGPTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtGPTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPTitle.Location = New System.Drawing.Point(770, 223)
        Me.txtGPTitle.MaxLength = 6
        Me.txtGPTitle.Name = "txtGPTitle"
        Me.txtGPTitle.ReadOnly = True
        Me.txtGPTitle.Size = New System.Drawing.Size(100, 22)
        Me.txtGPTitle.TabIndex = 89
        '
        'lblGPTitle
        '
        Me.lblGPTitle.AutoSize = True
        Me.lblGPTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPTitle.Location = New System.Drawing.Point(655, 226)
        Me.lblGPTitle.Name = "lblGPTitle"
        Me.lblGPTitle.Size = New System.Drawing.Size(53, 16)
        Me.lblGPTitle.TabIndex = 88
        Me.lblGPTitle.Text = "GP title:"
        '
        'txtGPSurname
        '
        Me.txtGPSurname.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtGPSurname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPSurname.Location = New System.Drawing.Point(770, 273)
        Me.txtGPSurname.MaxLength = 50
        Me.txtGPSurname.Name = "txtGPSurname"
        Me.txtGPSurname.ReadOnly = True
        Me.txtGPSurname.Size = New System.Drawing.Size(150, 22)
        Me.txtGPSurname.TabIndex = 93
        '
        'lblGPSurname
        '
        Me.lblGPSurname.AutoSize = True
        Me.lblGPSurname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPSurname.Location = New System.Drawing.Point(655, 276)
        Me.lblGPSurname.Name = "lblGPSurname"
        Me.lblGPSurname.Size = New System.Drawing.Size(85, 16)
        Me.lblGPSurname.TabIndex = 92
        Me.lblGPSurname.Text = "GP surname:"
        '
        'txtGPForename
        '
        Me.txtGPForename.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtGPForename.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPForename.Location = New System.Drawing.Point(770, 248)
        Me.txtGPForename.MaxLength = 50
        Me.txtGPForename.Name = "txtGPForename"
        Me.txtGPForename.ReadOnly = True
        Me.txtGPForename.Size = New System.Drawing.Size(150, 22)
        Me.txtGPForename.TabIndex = 91
        '
        'lblGPForename
        '
        Me.lblGPForename.AutoSize = True
        Me.lblGPForename.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPForename.Location = New System.Drawing.Point(655, 251)
        Me.lblGPForename.Name = "lblGPForename"
        Me.lblGPForename.Size = New System.Drawing.Size(90, 16)
        Me.lblGPForename.TabIndex = 90
        Me.lblGPForename.Text = "GP forename:"
        '
        'cmbLVAMeasure
        '
        Me.cmbLVAMeasure.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLVAMeasure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLVAMeasure.FormattingEnabled = True
        Me.cmbLVAMeasure.Location = New System.Drawing.Point(890, 377)
        Me.cmbLVAMeasure.Name = "cmbLVAMeasure"
        Me.cmbLVAMeasure.Size = New System.Drawing.Size(95, 23)
        Me.cmbLVAMeasure.TabIndex = 147
        '
        'cmbRVAMeasure
        '
        Me.cmbRVAMeasure.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbRVAMeasure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRVAMeasure.FormattingEnabled = True
        Me.cmbRVAMeasure.Location = New System.Drawing.Point(890, 355)
        Me.cmbRVAMeasure.Name = "cmbRVAMeasure"
        Me.cmbRVAMeasure.Size = New System.Drawing.Size(95, 23)
        Me.cmbRVAMeasure.TabIndex = 134
        '
        'lblVAMeasure
        '
        Me.lblVAMeasure.AutoSize = True
        Me.lblVAMeasure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVAMeasure.Location = New System.Drawing.Point(890, 330)
        Me.lblVAMeasure.Name = "lblVAMeasure"
        Me.lblVAMeasure.Size = New System.Drawing.Size(92, 16)
        Me.lblVAMeasure.TabIndex = 121
        Me.lblVAMeasure.Text = "VA Measure"
        '
        'lblPinhole
        '
        Me.lblPinhole.AutoSize = True
        Me.lblPinhole.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPinhole.Location = New System.Drawing.Point(810, 330)
        Me.lblPinhole.Name = "lblPinhole"
        Me.lblPinhole.Size = New System.Drawing.Size(60, 16)
        Me.lblPinhole.TabIndex = 120
        Me.lblPinhole.Text = "Pinhole"
        '
        'txtLPinhole
        '
        Me.txtLPinhole.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLPinhole.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLPinhole.Location = New System.Drawing.Point(810, 378)
        Me.txtLPinhole.MaxLength = 10
        Me.txtLPinhole.Name = "txtLPinhole"
        Me.txtLPinhole.ReadOnly = True
        Me.txtLPinhole.Size = New System.Drawing.Size(70, 22)
        Me.txtLPinhole.TabIndex = 146
        '
        'txtRPinhole
        '
        Me.txtRPinhole.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRPinhole.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRPinhole.Location = New System.Drawing.Point(810, 355)
        Me.txtRPinhole.MaxLength = 10
        Me.txtRPinhole.Name = "txtRPinhole"
        Me.txtRPinhole.ReadOnly = True
        Me.txtRPinhole.Size = New System.Drawing.Size(70, 22)
        Me.txtRPinhole.TabIndex = 133
        '
        'lblNVA
        '
        Me.lblNVA.AutoSize = True
        Me.lblNVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNVA.Location = New System.Drawing.Point(730, 330)
        Me.lblNVA.Name = "lblNVA"
        Me.lblNVA.Size = New System.Drawing.Size(48, 16)
        Me.lblNVA.TabIndex = 119
        Me.lblNVA.Text = "N V/A"
        '
        'lblNrPrism
        '
        Me.lblNrPrism.AutoSize = True
        Me.lblNrPrism.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrPrism.Location = New System.Drawing.Point(625, 330)
        Me.lblNrPrism.Name = "lblNrPrism"
        Me.lblNrPrism.Size = New System.Drawing.Size(67, 16)
        Me.lblNrPrism.TabIndex = 118
        Me.lblNrPrism.Text = "Nr Prism"
        '
        'lblAdd
        '
        Me.lblAdd.AutoSize = True
        Me.lblAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdd.Location = New System.Drawing.Point(545, 330)
        Me.lblAdd.Name = "lblAdd"
        Me.lblAdd.Size = New System.Drawing.Size(36, 16)
        Me.lblAdd.TabIndex = 117
        Me.lblAdd.Text = "Add"
        '
        'lblVA
        '
        Me.lblVA.AutoSize = True
        Me.lblVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVA.Location = New System.Drawing.Point(465, 330)
        Me.lblVA.Name = "lblVA"
        Me.lblVA.Size = New System.Drawing.Size(33, 16)
        Me.lblVA.TabIndex = 116
        Me.lblVA.Text = "V/A"
        '
        'lblDistPrism
        '
        Me.lblDistPrism.AutoSize = True
        Me.lblDistPrism.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDistPrism.Location = New System.Drawing.Point(360, 330)
        Me.lblDistPrism.Name = "lblDistPrism"
        Me.lblDistPrism.Size = New System.Drawing.Size(78, 16)
        Me.lblDistPrism.TabIndex = 115
        Me.lblDistPrism.Text = "Dist Prism"
        '
        'lblAxis
        '
        Me.lblAxis.AutoSize = True
        Me.lblAxis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAxis.Location = New System.Drawing.Point(280, 330)
        Me.lblAxis.Name = "lblAxis"
        Me.lblAxis.Size = New System.Drawing.Size(37, 16)
        Me.lblAxis.TabIndex = 114
        Me.lblAxis.Text = "Axis"
        '
        'lblCyl
        '
        Me.lblCyl.AutoSize = True
        Me.lblCyl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCyl.Location = New System.Drawing.Point(200, 330)
        Me.lblCyl.Name = "lblCyl"
        Me.lblCyl.Size = New System.Drawing.Size(30, 16)
        Me.lblCyl.TabIndex = 113
        Me.lblCyl.Text = "Cyl"
        '
        'lblSph
        '
        Me.lblSph.AutoSize = True
        Me.lblSph.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSph.Location = New System.Drawing.Point(120, 330)
        Me.lblSph.Name = "lblSph"
        Me.lblSph.Size = New System.Drawing.Size(35, 16)
        Me.lblSph.TabIndex = 112
        Me.lblSph.Text = "Sph"
        '
        'lblVision
        '
        Me.lblVision.AutoSize = True
        Me.lblVision.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVision.Location = New System.Drawing.Point(40, 330)
        Me.lblVision.Name = "lblVision"
        Me.lblVision.Size = New System.Drawing.Size(51, 16)
        Me.lblVision.TabIndex = 111
        Me.lblVision.Text = "Vision"
        '
        'lblLSlash
        '
        Me.lblLSlash.AutoSize = True
        Me.lblLSlash.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLSlash.Location = New System.Drawing.Point(188, 381)
        Me.lblLSlash.Name = "lblLSlash"
        Me.lblLSlash.Size = New System.Drawing.Size(12, 16)
        Me.lblLSlash.TabIndex = 138
        Me.lblLSlash.Text = "/"
        '
        'txtLNVA
        '
        Me.txtLNVA.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLNVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLNVA.Location = New System.Drawing.Point(730, 378)
        Me.txtLNVA.MaxLength = 10
        Me.txtLNVA.Name = "txtLNVA"
        Me.txtLNVA.ReadOnly = True
        Me.txtLNVA.Size = New System.Drawing.Size(70, 22)
        Me.txtLNVA.TabIndex = 145
        '
        'txtLNPrism
        '
        Me.txtLNPrism.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLNPrism.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLNPrism.Location = New System.Drawing.Point(625, 378)
        Me.txtLNPrism.Name = "txtLNPrism"
        Me.txtLNPrism.ReadOnly = True
        Me.txtLNPrism.Size = New System.Drawing.Size(95, 22)
        Me.txtLNPrism.TabIndex = 144
        '
        'txtLAdd
        '
        Me.txtLAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAdd.Location = New System.Drawing.Point(545, 378)
        Me.txtLAdd.Name = "txtLAdd"
        Me.txtLAdd.ReadOnly = True
        Me.txtLAdd.Size = New System.Drawing.Size(70, 22)
        Me.txtLAdd.TabIndex = 143
        '
        'txtLVA
        '
        Me.txtLVA.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLVA.Location = New System.Drawing.Point(465, 378)
        Me.txtLVA.MaxLength = 10
        Me.txtLVA.Name = "txtLVA"
        Me.txtLVA.ReadOnly = True
        Me.txtLVA.Size = New System.Drawing.Size(70, 22)
        Me.txtLVA.TabIndex = 142
        '
        'txtLDPrism
        '
        Me.txtLDPrism.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLDPrism.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLDPrism.Location = New System.Drawing.Point(360, 378)
        Me.txtLDPrism.Name = "txtLDPrism"
        Me.txtLDPrism.ReadOnly = True
        Me.txtLDPrism.Size = New System.Drawing.Size(95, 22)
        Me.txtLDPrism.TabIndex = 141
        '
        'txtLAxis
        '
        Me.txtLAxis.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLAxis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLAxis.Location = New System.Drawing.Point(280, 378)
        Me.txtLAxis.Name = "txtLAxis"
        Me.txtLAxis.ReadOnly = True
        Me.txtLAxis.Size = New System.Drawing.Size(70, 22)
        Me.txtLAxis.TabIndex = 140
        '
        'txtLCyl
        '
        Me.txtLCyl.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLCyl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLCyl.Location = New System.Drawing.Point(200, 378)
        Me.txtLCyl.Name = "txtLCyl"
        Me.txtLCyl.ReadOnly = True
        Me.txtLCyl.Size = New System.Drawing.Size(70, 22)
        Me.txtLCyl.TabIndex = 139
        '
        'txtLSph
        '
        Me.txtLSph.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLSph.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLSph.Location = New System.Drawing.Point(120, 378)
        Me.txtLSph.Name = "txtLSph"
        Me.txtLSph.ReadOnly = True
        Me.txtLSph.Size = New System.Drawing.Size(68, 22)
        Me.txtLSph.TabIndex = 137
        '
        'txtLVision
        '
        Me.txtLVision.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLVision.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLVision.Location = New System.Drawing.Point(40, 378)
        Me.txtLVision.MaxLength = 10
        Me.txtLVision.Name = "txtLVision"
        Me.txtLVision.ReadOnly = True
        Me.txtLVision.Size = New System.Drawing.Size(70, 22)
        Me.txtLVision.TabIndex = 136
        '
        'lblRSlash
        '
        Me.lblRSlash.AutoSize = True
        Me.lblRSlash.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRSlash.Location = New System.Drawing.Point(188, 358)
        Me.lblRSlash.Name = "lblRSlash"
        Me.lblRSlash.Size = New System.Drawing.Size(12, 16)
        Me.lblRSlash.TabIndex = 125
        Me.lblRSlash.Text = "/"
        '
        'txtRNVA
        '
        Me.txtRNVA.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRNVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRNVA.Location = New System.Drawing.Point(730, 355)
        Me.txtRNVA.MaxLength = 10
        Me.txtRNVA.Name = "txtRNVA"
        Me.txtRNVA.ReadOnly = True
        Me.txtRNVA.Size = New System.Drawing.Size(70, 22)
        Me.txtRNVA.TabIndex = 132
        '
        'txtRNPrism
        '
        Me.txtRNPrism.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRNPrism.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRNPrism.Location = New System.Drawing.Point(625, 355)
        Me.txtRNPrism.Name = "txtRNPrism"
        Me.txtRNPrism.ReadOnly = True
        Me.txtRNPrism.Size = New System.Drawing.Size(95, 22)
        Me.txtRNPrism.TabIndex = 131
        '
        'txtRAdd
        '
        Me.txtRAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRAdd.Location = New System.Drawing.Point(545, 355)
        Me.txtRAdd.Name = "txtRAdd"
        Me.txtRAdd.ReadOnly = True
        Me.txtRAdd.Size = New System.Drawing.Size(70, 22)
        Me.txtRAdd.TabIndex = 130
        '
        'txtRVA
        '
        Me.txtRVA.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRVA.Location = New System.Drawing.Point(465, 355)
        Me.txtRVA.MaxLength = 10
        Me.txtRVA.Name = "txtRVA"
        Me.txtRVA.ReadOnly = True
        Me.txtRVA.Size = New System.Drawing.Size(70, 22)
        Me.txtRVA.TabIndex = 129
        '
        'txtRDPrism
        '
        Me.txtRDPrism.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRDPrism.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRDPrism.Location = New System.Drawing.Point(360, 355)
        Me.txtRDPrism.Name = "txtRDPrism"
        Me.txtRDPrism.ReadOnly = True
        Me.txtRDPrism.Size = New System.Drawing.Size(95, 22)
        Me.txtRDPrism.TabIndex = 128
        '
        'txtRAxis
        '
        Me.txtRAxis.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRAxis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRAxis.Location = New System.Drawing.Point(280, 355)
        Me.txtRAxis.Name = "txtRAxis"
        Me.txtRAxis.ReadOnly = True
        Me.txtRAxis.Size = New System.Drawing.Size(70, 22)
        Me.txtRAxis.TabIndex = 127
        '
        'txtRCyl
        '
        Me.txtRCyl.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRCyl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRCyl.Location = New System.Drawing.Point(200, 355)
        Me.txtRCyl.Name = "txtRCyl"
        Me.txtRCyl.ReadOnly = True
        Me.txtRCyl.Size = New System.Drawing.Size(70, 22)
        Me.txtRCyl.TabIndex = 126
        '
        'txtRSph
        '
        Me.txtRSph.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRSph.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRSph.Location = New System.Drawing.Point(120, 355)
        Me.txtRSph.Name = "txtRSph"
        Me.txtRSph.ReadOnly = True
        Me.txtRSph.Size = New System.Drawing.Size(68, 22)
        Me.txtRSph.TabIndex = 124
        '
        'txtRVision
        '
        Me.txtRVision.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRVision.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRVision.Location = New System.Drawing.Point(40, 355)
        Me.txtRVision.MaxLength = 10
        Me.txtRVision.Name = "txtRVision"
        Me.txtRVision.ReadOnly = True
        Me.txtRVision.Size = New System.Drawing.Size(70, 22)
        Me.txtRVision.TabIndex = 123
        '
        'lblL2
        '
        Me.lblL2.AutoSize = True
        Me.lblL2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2.Location = New System.Drawing.Point(15, 378)
        Me.lblL2.Name = "lblL2"
        Me.lblL2.Size = New System.Drawing.Size(16, 16)
        Me.lblL2.TabIndex = 135
        Me.lblL2.Text = "L"
        '
        'lblR2
        '
        Me.lblR2.AutoSize = True
        Me.lblR2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblR2.Location = New System.Drawing.Point(15, 355)
        Me.lblR2.Name = "lblR2"
        Me.lblR2.Size = New System.Drawing.Size(19, 16)
        Me.lblR2.TabIndex = 122
        Me.lblR2.Text = "R"
        '
        'lblP3
        '
        Me.lblP3.AutoSize = True
        Me.lblP3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblP3.Location = New System.Drawing.Point(220, 412)
        Me.lblP3.Name = "lblP3"
        Me.lblP3.Size = New System.Drawing.Size(26, 16)
        Me.lblP3.TabIndex = 151
        Me.lblP3.Text = "P3"
        '
        'lblP2
        '
        Me.lblP2.AutoSize = True
        Me.lblP2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblP2.Location = New System.Drawing.Point(160, 412)
        Me.lblP2.Name = "lblP2"
        Me.lblP2.Size = New System.Drawing.Size(26, 16)
        Me.lblP2.TabIndex = 150
        Me.lblP2.Text = "P2"
        '
        'lblP1
        '
        Me.lblP1.AutoSize = True
        Me.lblP1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblP1.Location = New System.Drawing.Point(115, 412)
        Me.lblP1.Name = "lblP1"
        Me.lblP1.Size = New System.Drawing.Size(26, 16)
        Me.lblP1.TabIndex = 149
        Me.lblP1.Text = "P1"
        '
        'lblPressure
        '
        Me.lblPressure.AutoSize = True
        Me.lblPressure.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPressure.Location = New System.Drawing.Point(40, 412)
        Me.lblPressure.Name = "lblPressure"
        Me.lblPressure.Size = New System.Drawing.Size(70, 16)
        Me.lblPressure.TabIndex = 148
        Me.lblPressure.Text = "Pressure"
        '
        'txtL1
        '
        Me.txtL1.AutoSize = True
        Me.txtL1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtL1.Location = New System.Drawing.Point(15, 460)
        Me.txtL1.Name = "txtL1"
        Me.txtL1.Size = New System.Drawing.Size(16, 16)
        Me.txtL1.TabIndex = 163
        Me.txtL1.Text = "L"
        '
        'txtR1
        '
        Me.txtR1.AutoSize = True
        Me.txtR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtR1.Location = New System.Drawing.Point(15, 437)
        Me.txtR1.Name = "txtR1"
        Me.txtR1.Size = New System.Drawing.Size(19, 16)
        Me.txtR1.TabIndex = 155
        Me.txtR1.Text = "R"
        '
        'cmbLFields
        '
        Me.cmbLFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLFields.FormattingEnabled = True
        Me.cmbLFields.Items.AddRange(New Object() {"[NONE]", "Normal", "Suspect", "Abnormal"})
        Me.cmbLFields.Location = New System.Drawing.Point(280, 460)
        Me.cmbLFields.Name = "cmbLFields"
        Me.cmbLFields.Size = New System.Drawing.Size(85, 24)
        Me.cmbLFields.TabIndex = 168
        '
        'cmbRFields
        '
        Me.cmbRFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRFields.FormattingEnabled = True
        Me.cmbRFields.Items.AddRange(New Object() {"[NONE]", "Normal", "Suspect", "Abnormal"})
        Me.cmbRFields.Location = New System.Drawing.Point(280, 437)
        Me.cmbRFields.Name = "cmbRFields"
        Me.cmbRFields.Size = New System.Drawing.Size(85, 24)
        Me.cmbRFields.TabIndex = 160
        '
        'cmbLCDRatio
        '
        Me.cmbLCDRatio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLCDRatio.FormattingEnabled = True
        Me.cmbLCDRatio.Items.AddRange(New Object() {"0.0", "0.05", "0.1", "0.15", "0.2", "0.25", "0.3", "0.35", "0.4", "0.45", "0.5", "0.55", "0.6", "0.65", "0.7", "0.75", "0.8", "0.85", "0.9", "0.95", "1.0"})
        Me.cmbLCDRatio.Location = New System.Drawing.Point(375, 460)
        Me.cmbLCDRatio.Name = "cmbLCDRatio"
        Me.cmbLCDRatio.Size = New System.Drawing.Size(70, 24)
        Me.cmbLCDRatio.TabIndex = 169
        '
        'cmbRCDRatio
        '
        Me.cmbRCDRatio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRCDRatio.FormattingEnabled = True
        Me.cmbRCDRatio.Items.AddRange(New Object() {"0.0", "0.05", "0.1", "0.15", "0.2", "0.25", "0.3", "0.35", "0.4", "0.45", "0.5", "0.55", "0.6", "0.65", "0.7", "0.75", "0.8", "0.85", "0.9", "0.95", "1.0"})
        Me.cmbRCDRatio.Location = New System.Drawing.Point(375, 437)
        Me.cmbRCDRatio.Name = "cmbRCDRatio"
        Me.cmbRCDRatio.Size = New System.Drawing.Size(70, 24)
        Me.cmbRCDRatio.TabIndex = 161
        '
        'txtLeft3
        '
        Me.txtLeft3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLeft3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLeft3.Location = New System.Drawing.Point(220, 460)
        Me.txtLeft3.MaxLength = 50
        Me.txtLeft3.Name = "txtLeft3"
        Me.txtLeft3.ReadOnly = True
        Me.txtLeft3.Size = New System.Drawing.Size(50, 22)
        Me.txtLeft3.TabIndex = 167
        '
        'txtLeft2
        '
        Me.txtLeft2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLeft2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLeft2.Location = New System.Drawing.Point(160, 460)
        Me.txtLeft2.MaxLength = 50
        Me.txtLeft2.Name = "txtLeft2"
        Me.txtLeft2.ReadOnly = True
        Me.txtLeft2.Size = New System.Drawing.Size(50, 22)
        Me.txtLeft2.TabIndex = 166
        '
        'txtLeft1
        '
        Me.txtLeft1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLeft1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLeft1.Location = New System.Drawing.Point(100, 461)
        Me.txtLeft1.MaxLength = 50
        Me.txtLeft1.Name = "txtLeft1"
        Me.txtLeft1.ReadOnly = True
        Me.txtLeft1.Size = New System.Drawing.Size(50, 22)
        Me.txtLeft1.TabIndex = 165
        '
        'txtLeftOverall
        '
        Me.txtLeftOverall.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLeftOverall.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLeftOverall.Location = New System.Drawing.Point(40, 460)
        Me.txtLeftOverall.MaxLength = 50
        Me.txtLeftOverall.Name = "txtLeftOverall"
        Me.txtLeftOverall.ReadOnly = True
        Me.txtLeftOverall.Size = New System.Drawing.Size(50, 22)
        Me.txtLeftOverall.TabIndex = 164
        '
        'txtRight3
        '
        Me.txtRight3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRight3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRight3.Location = New System.Drawing.Point(220, 437)
        Me.txtRight3.MaxLength = 50
        Me.txtRight3.Name = "txtRight3"
        Me.txtRight3.ReadOnly = True
        Me.txtRight3.Size = New System.Drawing.Size(50, 22)
        Me.txtRight3.TabIndex = 159
        '
        'txtRight2
        '
        Me.txtRight2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRight2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRight2.Location = New System.Drawing.Point(160, 437)
        Me.txtRight2.MaxLength = 50
        Me.txtRight2.Name = "txtRight2"
        Me.txtRight2.ReadOnly = True
        Me.txtRight2.Size = New System.Drawing.Size(50, 22)
        Me.txtRight2.TabIndex = 158
        '
        'txtRight1
        '
        Me.txtRight1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRight1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRight1.Location = New System.Drawing.Point(100, 437)
        Me.txtRight1.MaxLength = 50
        Me.txtRight1.Name = "txtRight1"
        Me.txtRight1.ReadOnly = True
        Me.txtRight1.Size = New System.Drawing.Size(50, 22)
        Me.txtRight1.TabIndex = 157
        '
        'txtRightOverall
        '
        Me.txtRightOverall.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtRightOverall.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRightOverall.Location = New System.Drawing.Point(40, 437)
        Me.txtRightOverall.MaxLength = 50
        Me.txtRightOverall.Name = "txtRightOverall"
        Me.txtRightOverall.ReadOnly = True
        Me.txtRightOverall.Size = New System.Drawing.Size(50, 22)
        Me.txtRightOverall.TabIndex = 156
        '
        'txtLDiscAppearance
        '
        Me.txtLDiscAppearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLDiscAppearance.Location = New System.Drawing.Point(455, 460)
        Me.txtLDiscAppearance.MaxLength = 255
        Me.txtLDiscAppearance.Name = "txtLDiscAppearance"
        Me.txtLDiscAppearance.Size = New System.Drawing.Size(250, 22)
        Me.txtLDiscAppearance.TabIndex = 170
        '
        'txtRDiscAppearance
        '
        Me.txtRDiscAppearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRDiscAppearance.Location = New System.Drawing.Point(455, 437)
        Me.txtRDiscAppearance.MaxLength = 255
        Me.txtRDiscAppearance.Name = "txtRDiscAppearance"
        Me.txtRDiscAppearance.Size = New System.Drawing.Size(250, 22)
        Me.txtRDiscAppearance.TabIndex = 162
        '
        'lblDiscAppearance
        '
        Me.lblDiscAppearance.AutoSize = True
        Me.lblDiscAppearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscAppearance.Location = New System.Drawing.Point(455, 412)
        Me.lblDiscAppearance.Name = "lblDiscAppearance"
        Me.lblDiscAppearance.Size = New System.Drawing.Size(128, 16)
        Me.lblDiscAppearance.TabIndex = 154
        Me.lblDiscAppearance.Text = "Disc Appearance"
        '
        'lblCDRatio
        '
        Me.lblCDRatio.AutoSize = True
        Me.lblCDRatio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCDRatio.Location = New System.Drawing.Point(375, 412)
        Me.lblCDRatio.Name = "lblCDRatio"
        Me.lblCDRatio.Size = New System.Drawing.Size(70, 16)
        Me.lblCDRatio.TabIndex = 153
        Me.lblCDRatio.Text = "CD Ratio"
        '
        'lblFields
        '
        Me.lblFields.AutoSize = True
        Me.lblFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFields.Location = New System.Drawing.Point(280, 412)
        Me.lblFields.Name = "lblFields"
        Me.lblFields.Size = New System.Drawing.Size(51, 16)
        Me.lblFields.TabIndex = 152
        Me.lblFields.Text = "Fields"
        '
        'chkFundus
        '
        Me.chkFundus.AutoSize = True
        Me.chkFundus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFundus.Location = New System.Drawing.Point(720, 461)
        Me.chkFundus.Name = "chkFundus"
        Me.chkFundus.Size = New System.Drawing.Size(187, 20)
        Me.chkFundus.TabIndex = 172
        Me.chkFundus.Text = "Dilated fundus examination"
        Me.chkFundus.UseVisualStyleBackColor = True
        '
        'chkCycloplegic
        '
        Me.chkCycloplegic.AutoSize = True
        Me.chkCycloplegic.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCycloplegic.Location = New System.Drawing.Point(720, 438)
        Me.chkCycloplegic.Name = "chkCycloplegic"
        Me.chkCycloplegic.Size = New System.Drawing.Size(156, 20)
        Me.chkCycloplegic.TabIndex = 171
        Me.chkCycloplegic.Text = "Cycloplegic refraction"
        Me.chkCycloplegic.UseVisualStyleBackColor = True
        '
        'lblFieldsInstrument
        '
        Me.lblFieldsInstrument.AutoSize = True
        Me.lblFieldsInstrument.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFieldsInstrument.Location = New System.Drawing.Point(16, 553)
        Me.lblFieldsInstrument.Name = "lblFieldsInstrument"
        Me.lblFieldsInstrument.Size = New System.Drawing.Size(111, 16)
        Me.lblFieldsInstrument.TabIndex = 177
        Me.lblFieldsInstrument.Text = "Fields instrument:"
        '
        'cmbFieldsInstrument
        '
        Me.cmbFieldsInstrument.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFieldsInstrument.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFieldsInstrument.FormattingEnabled = True
        Me.cmbFieldsInstrument.Location = New System.Drawing.Point(135, 550)
        Me.cmbFieldsInstrument.Name = "cmbFieldsInstrument"
        Me.cmbFieldsInstrument.Size = New System.Drawing.Size(150, 23)
        Me.cmbFieldsInstrument.TabIndex = 178
        '
        'txtEquipmentDescription
        '
        Me.txtEquipmentDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtEquipmentDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEquipmentDescription.Location = New System.Drawing.Point(135, 525)
        Me.txtEquipmentDescription.MaxLength = 50
        Me.txtEquipmentDescription.Name = "txtEquipmentDescription"
        Me.txtEquipmentDescription.ReadOnly = True
        Me.txtEquipmentDescription.Size = New System.Drawing.Size(150, 22)
        Me.txtEquipmentDescription.TabIndex = 176
        '
        'lblEquipmentDescription
        '
        Me.lblEquipmentDescription.AutoSize = True
        Me.lblEquipmentDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEquipmentDescription.Location = New System.Drawing.Point(15, 528)
        Me.lblEquipmentDescription.Name = "lblEquipmentDescription"
        Me.lblEquipmentDescription.Size = New System.Drawing.Size(75, 16)
        Me.lblEquipmentDescription.TabIndex = 175
        Me.lblEquipmentDescription.Text = "Equipment:"
        '
        'txtPressuresDate
        '
        Me.txtPressuresDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPressuresDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPressuresDate.Location = New System.Drawing.Point(135, 500)
        Me.txtPressuresDate.MaxLength = 50
        Me.txtPressuresDate.Name = "txtPressuresDate"
        Me.txtPressuresDate.ReadOnly = True
        Me.txtPressuresDate.Size = New System.Drawing.Size(150, 22)
        Me.txtPressuresDate.TabIndex = 174
        '
        'lblPressuresDate
        '
        Me.lblPressuresDate.AutoSize = True
        Me.lblPressuresDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPressuresDate.Location = New System.Drawing.Point(15, 503)
        Me.lblPressuresDate.Name = "lblPressuresDate"
        Me.lblPressuresDate.Size = New System.Drawing.Size(102, 16)
        Me.lblPressuresDate.TabIndex = 173
        Me.lblPressuresDate.Text = "Pressures date:"
        '
        'lblReferToPS
        '
        Me.lblReferToPS.AutoSize = True
        Me.lblReferToPS.BackColor = System.Drawing.Color.Gainsboro
        Me.lblReferToPS.Location = New System.Drawing.Point(87, 609)
        Me.lblReferToPS.Name = "lblReferToPS"
        Me.lblReferToPS.Size = New System.Drawing.Size(98, 13)
        Me.lblReferToPS.TabIndex = 183
        Me.lblReferToPS.Text = "[PLEASE SELECT]"
        Me.lblReferToPS.Visible = False
        '
        'cmbReferTo
        '
        Me.cmbReferTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReferTo.FormattingEnabled = True
        Me.cmbReferTo.Location = New System.Drawing.Point(85, 605)
        Me.cmbReferTo.Name = "cmbReferTo"
        Me.cmbReferTo.Size = New System.Drawing.Size(200, 21)
        Me.cmbReferTo.TabIndex = 184
        Me.cmbReferTo.Visible = False
        '
        'lblReferTo
        '
        Me.lblReferTo.AutoSize = True
        Me.lblReferTo.Location = New System.Drawing.Point(15, 608)
        Me.lblReferTo.Name = "lblReferTo"
        Me.lblReferTo.Size = New System.Drawing.Size(48, 13)
        Me.lblReferTo.TabIndex = 182
        Me.lblReferTo.Text = "Refer to:"
        Me.lblReferTo.Visible = False
        '
        'lblGPActionPS
        '
        Me.lblGPActionPS.AutoSize = True
        Me.lblGPActionPS.BackColor = System.Drawing.Color.Gainsboro
        Me.lblGPActionPS.Location = New System.Drawing.Point(87, 634)
        Me.lblGPActionPS.Name = "lblGPActionPS"
        Me.lblGPActionPS.Size = New System.Drawing.Size(98, 13)
        Me.lblGPActionPS.TabIndex = 186
        Me.lblGPActionPS.Text = "[PLEASE SELECT]"
        Me.lblGPActionPS.Visible = False
        '
        'cmbGPAction
        '
        Me.cmbGPAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGPAction.FormattingEnabled = True
        Me.cmbGPAction.Location = New System.Drawing.Point(85, 630)
        Me.cmbGPAction.Name = "cmbGPAction"
        Me.cmbGPAction.Size = New System.Drawing.Size(200, 21)
        Me.cmbGPAction.TabIndex = 187
        Me.cmbGPAction.Visible = False
        '
        'lblGPAction
        '
        Me.lblGPAction.AutoSize = True
        Me.lblGPAction.Location = New System.Drawing.Point(15, 633)
        Me.lblGPAction.Name = "lblGPAction"
        Me.lblGPAction.Size = New System.Drawing.Size(57, 13)
        Me.lblGPAction.TabIndex = 185
        Me.lblGPAction.Text = "GP action:"
        Me.lblGPAction.Visible = False
        '
        'lblUrgencyPS
        '
        Me.lblUrgencyPS.AutoSize = True
        Me.lblUrgencyPS.BackColor = System.Drawing.Color.Gainsboro
        Me.lblUrgencyPS.Location = New System.Drawing.Point(87, 584)
        Me.lblUrgencyPS.Name = "lblUrgencyPS"
        Me.lblUrgencyPS.Size = New System.Drawing.Size(98, 13)
        Me.lblUrgencyPS.TabIndex = 180
        Me.lblUrgencyPS.Text = "[PLEASE SELECT]"
        Me.lblUrgencyPS.Visible = False
        '
        'cmbUrgency
        '
        Me.cmbUrgency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUrgency.FormattingEnabled = True
        Me.cmbUrgency.Location = New System.Drawing.Point(85, 580)
        Me.cmbUrgency.Name = "cmbUrgency"
        Me.cmbUrgency.Size = New System.Drawing.Size(200, 21)
        Me.cmbUrgency.TabIndex = 181
        Me.cmbUrgency.Visible = False
        '
        'lblUrgency
        '
        Me.lblUrgency.AutoSize = True
        Me.lblUrgency.Location = New System.Drawing.Point(15, 583)
        Me.lblUrgency.Name = "lblUrgency"
        Me.lblUrgency.Size = New System.Drawing.Size(50, 13)
        Me.lblUrgency.TabIndex = 179
        Me.lblUrgency.Text = "Urgency:"
        Me.lblUrgency.Visible = False
        '
        'txtReason
        '
        Me.txtReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReason.Location = New System.Drawing.Point(305, 520)
        Me.txtReason.MaxLength = 255
        Me.txtReason.Multiline = True
        Me.txtReason.Name = "txtReason"
        Me.txtReason.Size = New System.Drawing.Size(180, 125)
        Me.txtReason.TabIndex = 189
        '
        'lblReason
        '
        Me.lblReason.AutoSize = True
        Me.lblReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReason.Location = New System.Drawing.Point(305, 500)
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Size = New System.Drawing.Size(138, 16)
        Me.lblReason.TabIndex = 188
        Me.lblReason.Text = "Reason for referral"
        '
        'txtAdditionalInformation
        '
        Me.txtAdditionalInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdditionalInformation.Location = New System.Drawing.Point(495, 520)
        Me.txtAdditionalInformation.MaxLength = 255
        Me.txtAdditionalInformation.Multiline = True
        Me.txtAdditionalInformation.Name = "txtAdditionalInformation"
        Me.txtAdditionalInformation.Size = New System.Drawing.Size(180, 125)
        Me.txtAdditionalInformation.TabIndex = 191
        '
        'lblAdditionalInformation
        '
        Me.lblAdditionalInformation.AutoSize = True
        Me.lblAdditionalInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdditionalInformation.Location = New System.Drawing.Point(495, 500)
        Me.lblAdditionalInformation.Name = "lblAdditionalInformation"
        Me.lblAdditionalInformation.Size = New System.Drawing.Size(158, 16)
        Me.lblAdditionalInformation.TabIndex = 190
        Me.lblAdditionalInformation.Text = "Additional information"
        '
        'dgvClinicalTerms
        '
        Me.dgvClinicalTerms.AllowUserToAddRows = False
        Me.dgvClinicalTerms.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvClinicalTerms.ColumnHeadersVisible = False
        Me.dgvClinicalTerms.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colClinicalTerm})
        dgvClinicalTermsCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dgvClinicalTermsCellStyle.BackColor = System.Drawing.SystemColors.Window
        dgvClinicalTermsCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dgvClinicalTermsCellStyle.ForeColor = System.Drawing.SystemColors.ControlText
        dgvClinicalTermsCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dgvClinicalTermsCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dgvClinicalTermsCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvClinicalTerms.DefaultCellStyle = dgvClinicalTermsCellStyle
        Me.dgvClinicalTerms.Location = New System.Drawing.Point(15, 35)
        Me.dgvClinicalTerms.MultiSelect = False
        Me.dgvClinicalTerms.Name = "dgvClinicalTerms"
        Me.dgvClinicalTerms.RowHeadersWidth = 20
        Me.dgvClinicalTerms.Size = New System.Drawing.Size(165, 145)
        Me.dgvClinicalTerms.TabIndex = 193
        '
        'colClinicalTerm
        '
        Me.colClinicalTerm.HeaderText = ""
        Me.colClinicalTerm.MaxInputLength = 50
        Me.colClinicalTerm.Name = "colClinicalTerm"
        Me.colClinicalTerm.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colClinicalTerm.Width = 125
        '
        'btnAddClinicalTerm
        '
        Me.btnAddClinicalTerm.Location = New System.Drawing.Point(140, 184)
        Me.btnAddClinicalTerm.Name = "btnAddClinicalTerm"
        Me.btnAddClinicalTerm.Size = New System.Drawing.Size(40, 23)
        Me.btnAddClinicalTerm.TabIndex = 195
        Me.btnAddClinicalTerm.Text = "Add"
        Me.btnAddClinicalTerm.UseVisualStyleBackColor = True
        '
        'txtClinicalTerm
        '
        Me.txtClinicalTerm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClinicalTerm.Location = New System.Drawing.Point(15, 185)
        Me.txtClinicalTerm.MaxLength = 50
        Me.txtClinicalTerm.Name = "txtClinicalTerm"
        Me.txtClinicalTerm.Size = New System.Drawing.Size(120, 22)
        Me.txtClinicalTerm.TabIndex = 194
        '
        'lblClinicalTerms
        '
        Me.lblClinicalTerms.AutoSize = True
        Me.lblClinicalTerms.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblClinicalTerms.Location = New System.Drawing.Point(13, 15)
        Me.lblClinicalTerms.Name = "lblClinicalTerms"
        Me.lblClinicalTerms.Size = New System.Drawing.Size(107, 16)
        Me.lblClinicalTerms.TabIndex = 192
        Me.lblClinicalTerms.Text = "Clinical Terms"
        '
        'lblPLVADate
        '
        Me.lblPLVADate.AutoSize = True
        Me.lblPLVADate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPLVADate.Location = New System.Drawing.Point(718, 603)
        Me.lblPLVADate.Name = "lblPLVADate"
        Me.lblPLVADate.Size = New System.Drawing.Size(40, 16)
        Me.lblPLVADate.TabIndex = 203
        Me.lblPLVADate.Text = "Date:"
        '
        'lblPLVA
        '
        Me.lblPLVA.AutoSize = True
        Me.lblPLVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPLVA.Location = New System.Drawing.Point(718, 578)
        Me.lblPLVA.Name = "lblPLVA"
        Me.lblPLVA.Size = New System.Drawing.Size(32, 16)
        Me.lblPLVA.TabIndex = 201
        Me.lblPLVA.Text = "Left:"
        '
        'lblPRVADate
        '
        Me.lblPRVADate.AutoSize = True
        Me.lblPRVADate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPRVADate.Location = New System.Drawing.Point(718, 553)
        Me.lblPRVADate.Name = "lblPRVADate"
        Me.lblPRVADate.Size = New System.Drawing.Size(40, 16)
        Me.lblPRVADate.TabIndex = 199
        Me.lblPRVADate.Text = "Date:"
        '
        'lblPRVA
        '
        Me.lblPRVA.AutoSize = True
        Me.lblPRVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPRVA.Location = New System.Drawing.Point(718, 528)
        Me.lblPRVA.Name = "lblPRVA"
        Me.lblPRVA.Size = New System.Drawing.Size(42, 16)
        Me.lblPRVA.TabIndex = 197
        Me.lblPRVA.Text = "Right:"
        '
        'lblPreviousVAs
        '
        Me.lblPreviousVAs.AutoSize = True
        Me.lblPreviousVAs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreviousVAs.Location = New System.Drawing.Point(718, 500)
        Me.lblPreviousVAs.Name = "lblPreviousVAs"
        Me.lblPreviousVAs.Size = New System.Drawing.Size(101, 16)
        Me.lblPreviousVAs.TabIndex = 196
        Me.lblPreviousVAs.Text = "Previous VAs"
        '
        'txtPreviousRVA
        '
        Me.txtPreviousRVA.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPreviousRVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPreviousRVA.Location = New System.Drawing.Point(763, 525)
        Me.txtPreviousRVA.MaxLength = 60
        Me.txtPreviousRVA.Name = "txtPreviousRVA"
        Me.txtPreviousRVA.ReadOnly = True
        Me.txtPreviousRVA.Size = New System.Drawing.Size(90, 22)
        Me.txtPreviousRVA.TabIndex = 198
        '
        'txtPreviousRVADate
        '
        Me.txtPreviousRVADate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPreviousRVADate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPreviousRVADate.Location = New System.Drawing.Point(763, 550)
        Me.txtPreviousRVADate.MaxLength = 50
        Me.txtPreviousRVADate.Name = "txtPreviousRVADate"
        Me.txtPreviousRVADate.ReadOnly = True
        Me.txtPreviousRVADate.Size = New System.Drawing.Size(90, 22)
        Me.txtPreviousRVADate.TabIndex = 200
        '
        'txtPreviousLVA
        '
        Me.txtPreviousLVA.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPreviousLVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPreviousLVA.Location = New System.Drawing.Point(763, 575)
        Me.txtPreviousLVA.MaxLength = 60
        Me.txtPreviousLVA.Name = "txtPreviousLVA"
        Me.txtPreviousLVA.ReadOnly = True
        Me.txtPreviousLVA.Size = New System.Drawing.Size(90, 22)
        Me.txtPreviousLVA.TabIndex = 202
        '
        'txtPreviousLVADate
        '
        Me.txtPreviousLVADate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtPreviousLVADate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPreviousLVADate.Location = New System.Drawing.Point(763, 600)
        Me.txtPreviousLVADate.MaxLength = 50
        Me.txtPreviousLVADate.Name = "txtPreviousLVADate"
        Me.txtPreviousLVADate.ReadOnly = True
        Me.txtPreviousLVADate.Size = New System.Drawing.Size(90, 22)
        Me.txtPreviousLVADate.TabIndex = 204
        '
        'pnlGPAddress
        '
        Me.pnlGPAddress.BackColor = System.Drawing.Color.AntiqueWhite
        Me.pnlGPAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGPAddress.Controls.Add(Me.txtGPEmail)
        Me.pnlGPAddress.Controls.Add(Me.lblGPEmail)
        Me.pnlGPAddress.Controls.Add(Me.txtGPPhone)
        Me.pnlGPAddress.Controls.Add(Me.lblGPPhone)
        Me.pnlGPAddress.Controls.Add(Me.lblGPAddress)
        Me.pnlGPAddress.Controls.Add(Me.txtGPPostcode)
        Me.pnlGPAddress.Controls.Add(Me.lblGPPostcode)
        Me.pnlGPAddress.Controls.Add(Me.txtGPAddress4)
        Me.pnlGPAddress.Controls.Add(Me.lblGPAddress4)
        Me.pnlGPAddress.Controls.Add(Me.txtGPAddress3)
        Me.pnlGPAddress.Controls.Add(Me.lblGPAddress3)
        Me.pnlGPAddress.Controls.Add(Me.txtGPAddress2)
        Me.pnlGPAddress.Controls.Add(Me.lblGPAddress2)
        Me.pnlGPAddress.Controls.Add(Me.txtGPAddress1)
        Me.pnlGPAddress.Controls.Add(Me.lblGPAddress1)
        Me.pnlGPAddress.Location = New System.Drawing.Point(630, 320)
        Me.pnlGPAddress.Name = "pnlGPAddress"
        Me.pnlGPAddress.Size = New System.Drawing.Size(305, 225)
        Me.pnlGPAddress.TabIndex = 205
        Me.pnlGPAddress.Visible = False
        '
        'txtGPEmail
        '
        Me.txtGPEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtGPEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPEmail.Location = New System.Drawing.Point(85, 190)
        Me.txtGPEmail.MaxLength = 60
        Me.txtGPEmail.Name = "txtGPEmail"
        Me.txtGPEmail.ReadOnly = True
        Me.txtGPEmail.Size = New System.Drawing.Size(200, 22)
        Me.txtGPEmail.TabIndex = 15
        '
        'lblGPEmail
        '
        Me.lblGPEmail.AutoSize = True
        Me.lblGPEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPEmail.Location = New System.Drawing.Point(10, 193)
        Me.lblGPEmail.Name = "lblGPEmail"
        Me.lblGPEmail.Size = New System.Drawing.Size(45, 16)
        Me.lblGPEmail.TabIndex = 14
        Me.lblGPEmail.Text = "Email:"
        '
        'txtGPPhone
        '
        Me.txtGPPhone.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtGPPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPPhone.Location = New System.Drawing.Point(85, 165)
        Me.txtGPPhone.MaxLength = 60
        Me.txtGPPhone.Name = "txtGPPhone"
        Me.txtGPPhone.ReadOnly = True
        Me.txtGPPhone.Size = New System.Drawing.Size(200, 22)
        Me.txtGPPhone.TabIndex = 13
        '
        'lblGPPhone
        '
        Me.lblGPPhone.AutoSize = True
        Me.lblGPPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPPhone.Location = New System.Drawing.Point(10, 168)
        Me.lblGPPhone.Name = "lblGPPhone"
        Me.lblGPPhone.Size = New System.Drawing.Size(50, 16)
        Me.lblGPPhone.TabIndex = 12
        Me.lblGPPhone.Text = "Phone:"
        '
        'lblGPAddress
        '
        Me.lblGPAddress.AutoSize = True
        Me.lblGPAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPAddress.Location = New System.Drawing.Point(10, 15)
        Me.lblGPAddress.Name = "lblGPAddress"
        Me.lblGPAddress.Size = New System.Drawing.Size(91, 16)
        Me.lblGPAddress.TabIndex = 1
        Me.lblGPAddress.Text = "GP Address"
        '
        'txtGPPostcode
        '
        Me.txtGPPostcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtGPPostcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPPostcode.Location = New System.Drawing.Point(85, 140)
        Me.txtGPPostcode.MaxLength = 10
        Me.txtGPPostcode.Name = "txtGPPostcode"
        Me.txtGPPostcode.ReadOnly = True
        Me.txtGPPostcode.Size = New System.Drawing.Size(100, 22)
        Me.txtGPPostcode.TabIndex = 11
        '
        'lblGPPostcode
        '
        Me.lblGPPostcode.AutoSize = True
        Me.lblGPPostcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPPostcode.Location = New System.Drawing.Point(10, 143)
        Me.lblGPPostcode.Name = "lblGPPostcode"
        Me.lblGPPostcode.Size = New System.Drawing.Size(69, 16)
        Me.lblGPPostcode.TabIndex = 10
        Me.lblGPPostcode.Text = "Postcode:"
        '
        'txtGPAddress4
        '
        Me.txtGPAddress4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtGPAddress4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPAddress4.Location = New System.Drawing.Point(85, 115)
        Me.txtGPAddress4.MaxLength = 60
        Me.txtGPAddress4.Name = "txtGPAddress4"
        Me.txtGPAddress4.ReadOnly = True
        Me.txtGPAddress4.Size = New System.Drawing.Size(200, 22)
        Me.txtGPAddress4.TabIndex = 9
        '
        'lblGPAddress4
        '
        Me.lblGPAddress4.AutoSize = True
        Me.lblGPAddress4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPAddress4.Location = New System.Drawing.Point(10, 118)
        Me.lblGPAddress4.Name = "lblGPAddress4"
        Me.lblGPAddress4.Size = New System.Drawing.Size(46, 16)
        Me.lblGPAddress4.TabIndex = 8
        Me.lblGPAddress4.Text = "Line 4:"
        '
        'txtGPAddress3
        '
        Me.txtGPAddress3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtGPAddress3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPAddress3.Location = New System.Drawing.Point(85, 90)
        Me.txtGPAddress3.MaxLength = 60
        Me.txtGPAddress3.Name = "txtGPAddress3"
        Me.txtGPAddress3.ReadOnly = True
        Me.txtGPAddress3.Size = New System.Drawing.Size(200, 22)
        Me.txtGPAddress3.TabIndex = 7
        '
        'lblGPAddress3
        '
        Me.lblGPAddress3.AutoSize = True
        Me.lblGPAddress3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPAddress3.Location = New System.Drawing.Point(10, 93)
        Me.lblGPAddress3.Name = "lblGPAddress3"
        Me.lblGPAddress3.Size = New System.Drawing.Size(46, 16)
        Me.lblGPAddress3.TabIndex = 6
        Me.lblGPAddress3.Text = "Line 3:"
        '
        'txtGPAddress2
        '
        Me.txtGPAddress2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtGPAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPAddress2.Location = New System.Drawing.Point(85, 65)
        Me.txtGPAddress2.MaxLength = 60
        Me.txtGPAddress2.Name = "txtGPAddress2"
        Me.txtGPAddress2.ReadOnly = True
        Me.txtGPAddress2.Size = New System.Drawing.Size(200, 22)
        Me.txtGPAddress2.TabIndex = 5
        '
        'lblGPAddress2
        '
        Me.lblGPAddress2.AutoSize = True
        Me.lblGPAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPAddress2.Location = New System.Drawing.Point(10, 68)
        Me.lblGPAddress2.Name = "lblGPAddress2"
        Me.lblGPAddress2.Size = New System.Drawing.Size(46, 16)
        Me.lblGPAddress2.TabIndex = 4
        Me.lblGPAddress2.Text = "Line 2:"
        '
        'txtGPAddress1
        '
        Me.txtGPAddress1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtGPAddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGPAddress1.Location = New System.Drawing.Point(85, 40)
        Me.txtGPAddress1.MaxLength = 60
        Me.txtGPAddress1.Name = "txtGPAddress1"
        Me.txtGPAddress1.ReadOnly = True
        Me.txtGPAddress1.Size = New System.Drawing.Size(200, 22)
        Me.txtGPAddress1.TabIndex = 3
        '
        'lblGPAddress1
        '
        Me.lblGPAddress1.AutoSize = True
        Me.lblGPAddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPAddress1.Location = New System.Drawing.Point(10, 43)
        Me.lblGPAddress1.Name = "lblGPAddress1"
        Me.lblGPAddress1.Size = New System.Drawing.Size(46, 16)
        Me.lblGPAddress1.TabIndex = 2
        Me.lblGPAddress1.Text = "Line 1:"
        '
        'pnlGuardianDetails
        '
        Me.pnlGuardianDetails.BackColor = System.Drawing.Color.AntiqueWhite
        Me.pnlGuardianDetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGuardianDetails.Controls.Add(Me.chkGuardianPostcode)
        Me.pnlGuardianDetails.Controls.Add(Me.btnCopyPatientAddress)
        Me.pnlGuardianDetails.Controls.Add(Me.lblGuardianDetails)
        Me.pnlGuardianDetails.Controls.Add(Me.txtGuardianPostcode)
        Me.pnlGuardianDetails.Controls.Add(Me.lblGuardianForename)
        Me.pnlGuardianDetails.Controls.Add(Me.lblGuardianPostcode)
        Me.pnlGuardianDetails.Controls.Add(Me.txtGuardianForename)
        Me.pnlGuardianDetails.Controls.Add(Me.txtGuardianAddress4)
        Me.pnlGuardianDetails.Controls.Add(Me.lblGuardianSurname)
        Me.pnlGuardianDetails.Controls.Add(Me.lblGuardianAddress4)
        Me.pnlGuardianDetails.Controls.Add(Me.txtGuardianSurname)
        Me.pnlGuardianDetails.Controls.Add(Me.txtGuardianAddress3)
        Me.pnlGuardianDetails.Controls.Add(Me.lblGuardianTitle)
        Me.pnlGuardianDetails.Controls.Add(Me.lblGuardianAddress3)
        Me.pnlGuardianDetails.Controls.Add(Me.txtGuardianTitle)
        Me.pnlGuardianDetails.Controls.Add(Me.txtGuardianAddress2)
        Me.pnlGuardianDetails.Controls.Add(Me.txtGuardianAddress1)
        Me.pnlGuardianDetails.Controls.Add(Me.lblGuardianAddress2)
        Me.pnlGuardianDetails.Controls.Add(Me.lblGuardianAddress1)
        Me.pnlGuardianDetails.Location = New System.Drawing.Point(220, 217)
        Me.pnlGuardianDetails.Name = "pnlGuardianDetails"
        Me.pnlGuardianDetails.Size = New System.Drawing.Size(315, 255)
        Me.pnlGuardianDetails.TabIndex = 206
        Me.pnlGuardianDetails.Visible = False
        '
        'chkGuardianPostcode
        '
        Me.chkGuardianPostcode.AutoSize = True
        Me.chkGuardianPostcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGuardianPostcode.Location = New System.Drawing.Point(125, 218)
        Me.chkGuardianPostcode.Name = "chkGuardianPostcode"
        Me.chkGuardianPostcode.Size = New System.Drawing.Size(15, 14)
        Me.chkGuardianPostcode.TabIndex = 17
        Me.chkGuardianPostcode.UseVisualStyleBackColor = True
        '
        'btnCopyPatientAddress
        '
        Me.btnCopyPatientAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopyPatientAddress.Location = New System.Drawing.Point(145, 10)
        Me.btnCopyPatientAddress.Name = "btnCopyPatientAddress"
        Me.btnCopyPatientAddress.Size = New System.Drawing.Size(120, 25)
        Me.btnCopyPatientAddress.TabIndex = 1
        Me.btnCopyPatientAddress.Text = "Copy Patient Address"
        Me.btnCopyPatientAddress.UseVisualStyleBackColor = True
        '
        'lblGuardianDetails
        '
        Me.lblGuardianDetails.AutoSize = True
        Me.lblGuardianDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuardianDetails.Location = New System.Drawing.Point(10, 15)
        Me.lblGuardianDetails.Name = "lblGuardianDetails"
        Me.lblGuardianDetails.Size = New System.Drawing.Size(124, 16)
        Me.lblGuardianDetails.TabIndex = 1
        Me.lblGuardianDetails.Text = "Guardian Details"
        '
        'txtGuardianPostcode
        '
        Me.txtGuardianPostcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGuardianPostcode.Location = New System.Drawing.Point(145, 215)
        Me.txtGuardianPostcode.MaxLength = 10
        Me.txtGuardianPostcode.Name = "txtGuardianPostcode"
        Me.txtGuardianPostcode.Size = New System.Drawing.Size(100, 22)
        Me.txtGuardianPostcode.TabIndex = 18
        '
        'lblGuardianForename
        '
        Me.lblGuardianForename.AutoSize = True
        Me.lblGuardianForename.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuardianForename.Location = New System.Drawing.Point(10, 68)
        Me.lblGuardianForename.Name = "lblGuardianForename"
        Me.lblGuardianForename.Size = New System.Drawing.Size(126, 16)
        Me.lblGuardianForename.TabIndex = 4
        Me.lblGuardianForename.Text = "Guardian forename:"
        '
        'lblGuardianPostcode
        '
        Me.lblGuardianPostcode.AutoSize = True
        Me.lblGuardianPostcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuardianPostcode.Location = New System.Drawing.Point(10, 218)
        Me.lblGuardianPostcode.Name = "lblGuardianPostcode"
        Me.lblGuardianPostcode.Size = New System.Drawing.Size(69, 16)
        Me.lblGuardianPostcode.TabIndex = 16
        Me.lblGuardianPostcode.Text = "Postcode:"
        '
        'txtGuardianForename
        '
        Me.txtGuardianForename.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGuardianForename.Location = New System.Drawing.Point(145, 65)
        Me.txtGuardianForename.MaxLength = 50
        Me.txtGuardianForename.Name = "txtGuardianForename"
        Me.txtGuardianForename.Size = New System.Drawing.Size(150, 22)
        Me.txtGuardianForename.TabIndex = 5
        '
        'txtGuardianAddress4
        '
        Me.txtGuardianAddress4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGuardianAddress4.Location = New System.Drawing.Point(145, 190)
        Me.txtGuardianAddress4.MaxLength = 60
        Me.txtGuardianAddress4.Name = "txtGuardianAddress4"
        Me.txtGuardianAddress4.Size = New System.Drawing.Size(150, 22)
        Me.txtGuardianAddress4.TabIndex = 15
        '
        'lblGuardianSurname
        '
        Me.lblGuardianSurname.AutoSize = True
        Me.lblGuardianSurname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuardianSurname.Location = New System.Drawing.Point(10, 93)
        Me.lblGuardianSurname.Name = "lblGuardianSurname"
        Me.lblGuardianSurname.Size = New System.Drawing.Size(121, 16)
        Me.lblGuardianSurname.TabIndex = 6
        Me.lblGuardianSurname.Text = "Guardian surname:"
        '
        'lblGuardianAddress4
        '
        Me.lblGuardianAddress4.AutoSize = True
        Me.lblGuardianAddress4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuardianAddress4.Location = New System.Drawing.Point(10, 193)
        Me.lblGuardianAddress4.Name = "lblGuardianAddress4"
        Me.lblGuardianAddress4.Size = New System.Drawing.Size(72, 16)
        Me.lblGuardianAddress4.TabIndex = 14
        Me.lblGuardianAddress4.Text = "Address 4:"
        '
        'txtGuardianSurname
        '
        Me.txtGuardianSurname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGuardianSurname.Location = New System.Drawing.Point(145, 90)
        Me.txtGuardianSurname.MaxLength = 50
        Me.txtGuardianSurname.Name = "txtGuardianSurname"
        Me.txtGuardianSurname.Size = New System.Drawing.Size(150, 22)
        Me.txtGuardianSurname.TabIndex = 7
        '
        'txtGuardianAddress3
        '
        Me.txtGuardianAddress3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGuardianAddress3.Location = New System.Drawing.Point(145, 165)
        Me.txtGuardianAddress3.MaxLength = 60
        Me.txtGuardianAddress3.Name = "txtGuardianAddress3"
        Me.txtGuardianAddress3.Size = New System.Drawing.Size(150, 22)
        Me.txtGuardianAddress3.TabIndex = 13
        '
        'lblGuardianTitle
        '
        Me.lblGuardianTitle.AutoSize = True
        Me.lblGuardianTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuardianTitle.Location = New System.Drawing.Point(10, 43)
        Me.lblGuardianTitle.Name = "lblGuardianTitle"
        Me.lblGuardianTitle.Size = New System.Drawing.Size(89, 16)
        Me.lblGuardianTitle.TabIndex = 2
        Me.lblGuardianTitle.Text = "Guardian title:"
        '
        'lblGuardianAddress3
        '
        Me.lblGuardianAddress3.AutoSize = True
        Me.lblGuardianAddress3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuardianAddress3.Location = New System.Drawing.Point(10, 168)
        Me.lblGuardianAddress3.Name = "lblGuardianAddress3"
        Me.lblGuardianAddress3.Size = New System.Drawing.Size(72, 16)
        Me.lblGuardianAddress3.TabIndex = 12
        Me.lblGuardianAddress3.Text = "Address 3:"
        '
        'txtGuardianTitle
        '
        Me.txtGuardianTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGuardianTitle.Location = New System.Drawing.Point(145, 40)
        Me.txtGuardianTitle.MaxLength = 6
        Me.txtGuardianTitle.Name = "txtGuardianTitle"
        Me.txtGuardianTitle.Size = New System.Drawing.Size(100, 22)
        Me.txtGuardianTitle.TabIndex = 3
        '
        'txtGuardianAddress2
        '
        Me.txtGuardianAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGuardianAddress2.Location = New System.Drawing.Point(145, 140)
        Me.txtGuardianAddress2.MaxLength = 60
        Me.txtGuardianAddress2.Name = "txtGuardianAddress2"
        Me.txtGuardianAddress2.Size = New System.Drawing.Size(150, 22)
        Me.txtGuardianAddress2.TabIndex = 11
        '
        'txtGuardianAddress1
        '
        Me.txtGuardianAddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGuardianAddress1.Location = New System.Drawing.Point(145, 115)
        Me.txtGuardianAddress1.MaxLength = 60
        Me.txtGuardianAddress1.Name = "txtGuardianAddress1"
        Me.txtGuardianAddress1.Size = New System.Drawing.Size(150, 22)
        Me.txtGuardianAddress1.TabIndex = 9
        '
        'lblGuardianAddress2
        '
        Me.lblGuardianAddress2.AutoSize = True
        Me.lblGuardianAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuardianAddress2.Location = New System.Drawing.Point(10, 143)
        Me.lblGuardianAddress2.Name = "lblGuardianAddress2"
        Me.lblGuardianAddress2.Size = New System.Drawing.Size(72, 16)
        Me.lblGuardianAddress2.TabIndex = 10
        Me.lblGuardianAddress2.Text = "Address 2:"
        '
        'lblGuardianAddress1
        '
        Me.lblGuardianAddress1.AutoSize = True
        Me.lblGuardianAddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGuardianAddress1.Location = New System.Drawing.Point(10, 118)
        Me.lblGuardianAddress1.Name = "lblGuardianAddress1"
        Me.lblGuardianAddress1.Size = New System.Drawing.Size(72, 16)
        Me.lblGuardianAddress1.TabIndex = 8
        Me.lblGuardianAddress1.Text = "Address 1:"
        '
        'cmbSupplier
        '
        Me.cmbSupplier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSupplier.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSupplier.FormattingEnabled = True
        Me.cmbSupplier.Location = New System.Drawing.Point(544, 22)
        Me.cmbSupplier.Name = "cmbSupplier"
        Me.cmbSupplier.Size = New System.Drawing.Size(165, 24)
        Me.cmbSupplier.TabIndex = 212
        '
        'lblSupplierName
        '
        Me.lblSupplierName.AutoSize = True
        Me.lblSupplierName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSupplierName.Location = New System.Drawing.Point(549, 5)
        Me.lblSupplierName.Name = "lblSupplierName"
        Me.lblSupplierName.Size = New System.Drawing.Size(93, 16)
        Me.lblSupplierName.TabIndex = 211
        Me.lblSupplierName.Text = "E-Referral via:"
        '
        'txtDateSubmitted
        '
        Me.txtDateSubmitted.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtDateSubmitted.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDateSubmitted.Location = New System.Drawing.Point(717, 22)
        Me.txtDateSubmitted.MaxLength = 50
        Me.txtDateSubmitted.Name = "txtDateSubmitted"
        Me.txtDateSubmitted.ReadOnly = True
        Me.txtDateSubmitted.Size = New System.Drawing.Size(100, 22)
        Me.txtDateSubmitted.TabIndex = 214
        '
        'lblDateSubmitted
        '
        Me.lblDateSubmitted.AutoSize = True
        Me.lblDateSubmitted.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateSubmitted.Location = New System.Drawing.Point(714, 5)
        Me.lblDateSubmitted.Name = "lblDateSubmitted"
        Me.lblDateSubmitted.Size = New System.Drawing.Size(101, 16)
        Me.lblDateSubmitted.TabIndex = 213
        Me.lblDateSubmitted.Text = "Date submitted:"
        '
        'txtStatus
        '
        Me.txtStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatus.Location = New System.Drawing.Point(832, 22)
        Me.txtStatus.MaxLength = 100
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.Size = New System.Drawing.Size(165, 22)
        Me.txtStatus.TabIndex = 216
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(829, 5)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(48, 16)
        Me.lblStatus.TabIndex = 215
        Me.lblStatus.Text = "Status:"
        '
        'txtReferralDate
        '
        Me.txtReferralDate.BackColor = System.Drawing.SystemColors.Window
        Me.txtReferralDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReferralDate.Location = New System.Drawing.Point(437, 22)
        Me.txtReferralDate.MaxLength = 50
        Me.txtReferralDate.Name = "txtReferralDate"
        Me.txtReferralDate.Size = New System.Drawing.Size(100, 22)
        Me.txtReferralDate.TabIndex = 210
        '
        'lblReferralDate
        '
        Me.lblReferralDate.AutoSize = True
        Me.lblReferralDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReferralDate.Location = New System.Drawing.Point(434, 5)
        Me.lblReferralDate.Name = "lblReferralDate"
        Me.lblReferralDate.Size = New System.Drawing.Size(89, 16)
        Me.lblReferralDate.TabIndex = 209
        Me.lblReferralDate.Text = "Referral date:"
        '
        'txtExamDate
        '
        Me.txtExamDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtExamDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExamDate.Location = New System.Drawing.Point(322, 22)
        Me.txtExamDate.MaxLength = 50
        Me.txtExamDate.Name = "txtExamDate"
        Me.txtExamDate.ReadOnly = True
        Me.txtExamDate.Size = New System.Drawing.Size(100, 22)
        Me.txtExamDate.TabIndex = 208
        '
        'lblExamDate
        '
        Me.lblExamDate.AutoSize = True
        Me.lblExamDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExamDate.Location = New System.Drawing.Point(319, 5)
        Me.lblExamDate.Name = "lblExamDate"
        Me.lblExamDate.Size = New System.Drawing.Size(75, 16)
        Me.lblExamDate.TabIndex = 207
        Me.lblExamDate.Text = "Exam date:"
        '
        'sfdPDF
        '
        Me.sfdPDF.Filter = "PDF Files (*.pdf)|*.pdf"
        '
        'lblPatientName
        '
        Me.lblPatientName.AutoSize = True
        Me.lblPatientName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPatientName.Location = New System.Drawing.Point(40, 15)
        Me.lblPatientName.Name = "lblPatientName"
        Me.lblPatientName.Size = New System.Drawing.Size(0, 13)
        Me.lblPatientName.TabIndex = 1
        '
        'lblGetDefaults
        '
        Me.lblGetDefaults.AutoSize = True
        Me.lblGetDefaults.Location = New System.Drawing.Point(228, 702)
        Me.lblGetDefaults.Name = "lblGetDefaults"
        Me.lblGetDefaults.Size = New System.Drawing.Size(44, 13)
        Me.lblGetDefaults.TabIndex = 208
        Me.lblGetDefaults.Text = "Refresh"
        '
        'lblCheckStatus
        '
        Me.lblCheckStatus.AutoSize = True
        Me.lblCheckStatus.Location = New System.Drawing.Point(277, 702)
        Me.lblCheckStatus.Name = "lblCheckStatus"
        Me.lblCheckStatus.Size = New System.Drawing.Size(37, 13)
        Me.lblCheckStatus.TabIndex = 209
        Me.lblCheckStatus.Text = "Status"
        '
        'lblJSONAudit
        '
        Me.lblJSONAudit.AutoSize = True
        Me.lblJSONAudit.Location = New System.Drawing.Point(323, 702)
        Me.lblJSONAudit.Name = "lblJSONAudit"
        Me.lblJSONAudit.Size = New System.Drawing.Size(35, 13)
        Me.lblJSONAudit.TabIndex = 210
        Me.lblJSONAudit.Text = "JSON"
        '
        'lblDelete
        '
        Me.lblDelete.AutoSize = True
        Me.lblDelete.Location = New System.Drawing.Point(7, 702)
        Me.lblDelete.Name = "lblDelete"
        Me.lblDelete.Size = New System.Drawing.Size(38, 13)
        Me.lblDelete.TabIndex = 205
        Me.lblDelete.Text = "Delete"
        '
        'lblGuardian
        '
        Me.lblGuardian.AutoSize = True
        Me.lblGuardian.Location = New System.Drawing.Point(47, 702)
        Me.lblGuardian.Name = "lblGuardian"
        Me.lblGuardian.Size = New System.Drawing.Size(50, 13)
        Me.lblGuardian.TabIndex = 205
        Me.lblGuardian.Text = "Guardian"
        '
        'lblGP
        '
        Me.lblGP.AutoSize = True
        Me.lblGP.Location = New System.Drawing.Point(105, 702)
        Me.lblGP.Name = "lblGP"
        Me.lblGP.Size = New System.Drawing.Size(22, 13)
        Me.lblGP.TabIndex = 205
        Me.lblGP.Text = "GP"
        '
        'lblSubmit
        '
        Me.lblSubmit.AutoSize = True
        Me.lblSubmit.Location = New System.Drawing.Point(412, 702)
        Me.lblSubmit.Name = "lblSubmit"
        Me.lblSubmit.Size = New System.Drawing.Size(39, 13)
        Me.lblSubmit.TabIndex = 212
        Me.lblSubmit.Text = "Submit"
        '
        'lblSave
        '
        Me.lblSave.AutoSize = True
        Me.lblSave.Location = New System.Drawing.Point(369, 702)
        Me.lblSave.Name = "lblSave"
        Me.lblSave.Size = New System.Drawing.Size(32, 13)
        Me.lblSave.TabIndex = 211
        Me.lblSave.Text = "Save"
        '
        'lblPDF
        '
        Me.lblPDF.AutoSize = True
        Me.lblPDF.Location = New System.Drawing.Point(461, 702)
        Me.lblPDF.Name = "lblPDF"
        Me.lblPDF.Size = New System.Drawing.Size(28, 13)
        Me.lblPDF.TabIndex = 213
        Me.lblPDF.Text = "PDF"
        '
        'lblClose
        '
        Me.lblClose.AutoSize = True
        Me.lblClose.Location = New System.Drawing.Point(964, 702)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.Size = New System.Drawing.Size(33, 13)
        Me.lblClose.TabIndex = 214
        Me.lblClose.Text = "Close"
        '
        'pnlClinicalTerms
        '
        Me.pnlClinicalTerms.BackColor = System.Drawing.Color.AntiqueWhite
        Me.pnlClinicalTerms.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlClinicalTerms.Controls.Add(Me.lblClinicalTerms)
        Me.pnlClinicalTerms.Controls.Add(Me.txtClinicalTerm)
        Me.pnlClinicalTerms.Controls.Add(Me.btnAddClinicalTerm)
        Me.pnlClinicalTerms.Controls.Add(Me.dgvClinicalTerms)
        Me.pnlClinicalTerms.Location = New System.Drawing.Point(10, 437)
        Me.pnlClinicalTerms.Name = "pnlClinicalTerms"
        Me.pnlClinicalTerms.Size = New System.Drawing.Size(200, 225)
        Me.pnlClinicalTerms.TabIndex = 207
        Me.pnlClinicalTerms.Visible = False
        '
        'lblTerms
        '
        Me.lblTerms.AutoSize = True
        Me.lblTerms.Location = New System.Drawing.Point(142, 702)
        Me.lblTerms.Name = "lblTerms"
        Me.lblTerms.Size = New System.Drawing.Size(36, 13)
        Me.lblTerms.TabIndex = 206
        Me.lblTerms.Text = "Terms"
        '
        'btnClinicalTerms
        '
        Me.btnClinicalTerms.Image = My.Resources.Resources.icons8_documents_30
        Me.btnClinicalTerms.InitialImage = My.Resources.Resources.Audit
        Me.btnClinicalTerms.Location = New System.Drawing.Point(145, 670)
        Me.btnClinicalTerms.Name = "btnClinicalTerms"
        Me.btnClinicalTerms.Size = New System.Drawing.Size(30, 30)
        Me.btnClinicalTerms.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnClinicalTerms.TabIndex = 217
        Me.btnClinicalTerms.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.Image = My.Resources.Resources.icons8_close_pane_30
        Me.btnClose.InitialImage = My.Resources.Resources.icons8_close_pane_30
        Me.btnClose.Location = New System.Drawing.Point(965, 670)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(30, 30)
        Me.btnClose.TabIndex = 29
        Me.btnClose.TabStop = False
        '
        'btnGetPDF
        '
        Me.btnGetPDF.Image = My.Resources.Resources.icons8_open_document_30
        Me.btnGetPDF.InitialImage = My.Resources.Resources.icons8_open_document_30
        Me.btnGetPDF.Location = New System.Drawing.Point(460, 670)
        Me.btnGetPDF.Name = "btnGetPDF"
        Me.btnGetPDF.Size = New System.Drawing.Size(30, 30)
        Me.btnGetPDF.TabIndex = 28
        Me.btnGetPDF.TabStop = False
        '
        'btnSubmit
        '
        Me.btnSubmit.ErrorImage = My.Resources.Resources.Save_Icon_Orange_40
        Me.btnSubmit.Image = My.Resources.Resources.Submit_Green_40
        Me.btnSubmit.InitialImage = My.Resources.Resources.Submit_Green_40
        Me.btnSubmit.Location = New System.Drawing.Point(415, 670)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(30, 30)
        Me.btnSubmit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnSubmit.TabIndex = 27
        Me.btnSubmit.TabStop = False
        '
        'btnSave
        '
        Me.btnSave.ErrorImage = My.Resources.Resources.Save_Icon_Orange_40
        Me.btnSave.Image = My.Resources.Resources.Save_Icon_Orange_40
        Me.btnSave.InitialImage = My.Resources.Resources.icons8_contact_30
        Me.btnSave.Location = New System.Drawing.Point(370, 670)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(30, 30)
        Me.btnSave.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnSave.TabIndex = 26
        Me.btnSave.TabStop = False
        '
        'btnGPAddress
        '
        Me.btnGPAddress.Image = My.Resources.Resources.icons8_contact_30
        Me.btnGPAddress.InitialImage = My.Resources.Resources.icons8_contact_30
        Me.btnGPAddress.Location = New System.Drawing.Point(100, 670)
        Me.btnGPAddress.Name = "btnGPAddress"
        Me.btnGPAddress.Size = New System.Drawing.Size(30, 30)
        Me.btnGPAddress.TabIndex = 25
        Me.btnGPAddress.TabStop = False
        '
        'btnGuardianDetails
        '
        Me.btnGuardianDetails.Image = My.Resources.Resources.icons8_guardian_30
        Me.btnGuardianDetails.InitialImage = My.Resources.Resources.icons8_guardian_30
        Me.btnGuardianDetails.Location = New System.Drawing.Point(55, 670)
        Me.btnGuardianDetails.Name = "btnGuardianDetails"
        Me.btnGuardianDetails.Size = New System.Drawing.Size(30, 30)
        Me.btnGuardianDetails.TabIndex = 24
        Me.btnGuardianDetails.TabStop = False
        '
        'btnDelete
        '
        Me.btnDelete.Image = My.Resources.Resources.icons8_cancel_30
        Me.btnDelete.InitialImage = My.Resources.Resources.icons8_cancel_30
        Me.btnDelete.Location = New System.Drawing.Point(10, 670)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(30, 30)
        Me.btnDelete.TabIndex = 23
        Me.btnDelete.TabStop = False
        '
        'btnJSONAudit
        '
        Me.btnJSONAudit.Image = My.Resources.Resources.Audit
        Me.btnJSONAudit.InitialImage = My.Resources.Resources.Audit
        Me.btnJSONAudit.Location = New System.Drawing.Point(325, 670)
        Me.btnJSONAudit.Name = "btnJSONAudit"
        Me.btnJSONAudit.Size = New System.Drawing.Size(30, 30)
        Me.btnJSONAudit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnJSONAudit.TabIndex = 22
        Me.btnJSONAudit.TabStop = False
        '
        'btnCheckStatus
        '
        Me.btnCheckStatus.Image = My.Resources.Resources.icons8_questions_30
        Me.btnCheckStatus.InitialImage = My.Resources.Resources.icons8_questions_30
        Me.btnCheckStatus.Location = New System.Drawing.Point(280, 670)
        Me.btnCheckStatus.Name = "btnCheckStatus"
        Me.btnCheckStatus.Size = New System.Drawing.Size(30, 30)
        Me.btnCheckStatus.TabIndex = 21
        Me.btnCheckStatus.TabStop = False
        '
        'btnGetDefaults
        '
        Me.btnGetDefaults.Image = My.Resources.Resources.icons8_refresh_30
        Me.btnGetDefaults.InitialImage = My.Resources.Resources.icons8_refresh_30
        Me.btnGetDefaults.Location = New System.Drawing.Point(235, 670)
        Me.btnGetDefaults.Name = "btnGetDefaults"
        Me.btnGetDefaults.Size = New System.Drawing.Size(30, 30)
        Me.btnGetDefaults.TabIndex = 20
        Me.btnGetDefaults.TabStop = False
        '
        'pbPatient
        '
        Me.pbPatient.Image = My.Resources.Resources.icons8_customer_30
        Me.pbPatient.InitialImage = My.Resources.Resources.icons8_customer_30
        Me.pbPatient.Location = New System.Drawing.Point(6, 6)
        Me.pbPatient.Name = "pbPatient"
        Me.pbPatient.Size = New System.Drawing.Size(30, 30)
        Me.pbPatient.TabIndex = 0
        Me.pbPatient.TabStop = False
        '
        'lblSpecialist
        '
        Me.lblSpecialist.AutoSize = True
        Me.lblSpecialist.Location = New System.Drawing.Point(179, 702)
        Me.lblSpecialist.Name = "lblSpecialist"
        Me.lblSpecialist.Size = New System.Drawing.Size(52, 13)
        Me.lblSpecialist.TabIndex = 207
        Me.lblSpecialist.Text = "Specialist"
        '
        'btnSpecialist
        '
        Me.btnSpecialist.Image = My.Resources.Resources.icons8_doctor_female_30
        Me.btnSpecialist.InitialImage = My.Resources.Resources.Audit
        Me.btnSpecialist.Location = New System.Drawing.Point(190, 670)
        Me.btnSpecialist.Name = "btnSpecialist"
        Me.btnSpecialist.Size = New System.Drawing.Size(30, 30)
        Me.btnSpecialist.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnSpecialist.TabIndex = 219
        Me.btnSpecialist.TabStop = False
        '
        'pnlSpecialist
        '
        Me.pnlSpecialist.BackColor = System.Drawing.Color.AntiqueWhite
        Me.pnlSpecialist.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSpecialist.Controls.Add(Me.txtSpecialistName)
        Me.pnlSpecialist.Controls.Add(Me.lblSpecialistName)
        Me.pnlSpecialist.Controls.Add(Me.lblSpecialist1)
        Me.pnlSpecialist.Controls.Add(Me.txtSpecialistPostcode)
        Me.pnlSpecialist.Controls.Add(Me.lblSpecialistPostcode)
        Me.pnlSpecialist.Controls.Add(Me.txtSpecialistAddress4)
        Me.pnlSpecialist.Controls.Add(Me.lblSpecialistAddress4)
        Me.pnlSpecialist.Controls.Add(Me.txtSpecialistAddress3)
        Me.pnlSpecialist.Controls.Add(Me.lblSpecialistAddress3)
        Me.pnlSpecialist.Controls.Add(Me.txtSpecialistAddress2)
        Me.pnlSpecialist.Controls.Add(Me.lblSpecialistAddress2)
        Me.pnlSpecialist.Controls.Add(Me.txtSpecialistAddress1)
        Me.pnlSpecialist.Controls.Add(Me.lblSpecialistAddress1)
        Me.pnlSpecialist.Location = New System.Drawing.Point(220, 475)
        Me.pnlSpecialist.Name = "pnlSpecialist"
        Me.pnlSpecialist.Size = New System.Drawing.Size(315, 195)
        Me.pnlSpecialist.TabIndex = 208
        Me.pnlSpecialist.Visible = False
        '
        'txtSpecialistName
        '
        Me.txtSpecialistName.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpecialistName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpecialistName.Location = New System.Drawing.Point(90, 35)
        Me.txtSpecialistName.MaxLength = 50
        Me.txtSpecialistName.Name = "txtSpecialistName"
        Me.txtSpecialistName.Size = New System.Drawing.Size(205, 22)
        Me.txtSpecialistName.TabIndex = 3
        '
        'lblSpecialistName
        '
        Me.lblSpecialistName.AutoSize = True
        Me.lblSpecialistName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpecialistName.Location = New System.Drawing.Point(10, 38)
        Me.lblSpecialistName.Name = "lblSpecialistName"
        Me.lblSpecialistName.Size = New System.Drawing.Size(48, 16)
        Me.lblSpecialistName.TabIndex = 2
        Me.lblSpecialistName.Text = "Name:"
        '
        'lblSpecialist1
        '
        Me.lblSpecialist1.AutoSize = True
        Me.lblSpecialist1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpecialist1.Location = New System.Drawing.Point(10, 10)
        Me.lblSpecialist1.Name = "lblSpecialist1"
        Me.lblSpecialist1.Size = New System.Drawing.Size(77, 16)
        Me.lblSpecialist1.TabIndex = 1
        Me.lblSpecialist1.Text = "Specialist"
        '
        'txtSpecialistPostcode
        '
        Me.txtSpecialistPostcode.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpecialistPostcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpecialistPostcode.Location = New System.Drawing.Point(90, 160)
        Me.txtSpecialistPostcode.MaxLength = 10
        Me.txtSpecialistPostcode.Name = "txtSpecialistPostcode"
        Me.txtSpecialistPostcode.Size = New System.Drawing.Size(100, 22)
        Me.txtSpecialistPostcode.TabIndex = 13
        '
        'lblSpecialistPostcode
        '
        Me.lblSpecialistPostcode.AutoSize = True
        Me.lblSpecialistPostcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpecialistPostcode.Location = New System.Drawing.Point(10, 163)
        Me.lblSpecialistPostcode.Name = "lblSpecialistPostcode"
        Me.lblSpecialistPostcode.Size = New System.Drawing.Size(69, 16)
        Me.lblSpecialistPostcode.TabIndex = 12
        Me.lblSpecialistPostcode.Text = "Postcode:"
        '
        'txtSpecialistAddress4
        '
        Me.txtSpecialistAddress4.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpecialistAddress4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpecialistAddress4.Location = New System.Drawing.Point(90, 135)
        Me.txtSpecialistAddress4.MaxLength = 60
        Me.txtSpecialistAddress4.Name = "txtSpecialistAddress4"
        Me.txtSpecialistAddress4.Size = New System.Drawing.Size(205, 22)
        Me.txtSpecialistAddress4.TabIndex = 11
        '
        'lblSpecialistAddress4
        '
        Me.lblSpecialistAddress4.AutoSize = True
        Me.lblSpecialistAddress4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpecialistAddress4.Location = New System.Drawing.Point(10, 138)
        Me.lblSpecialistAddress4.Name = "lblSpecialistAddress4"
        Me.lblSpecialistAddress4.Size = New System.Drawing.Size(72, 16)
        Me.lblSpecialistAddress4.TabIndex = 10
        Me.lblSpecialistAddress4.Text = "Address 4:"
        '
        'txtSpecialistAddress3
        '
        Me.txtSpecialistAddress3.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpecialistAddress3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpecialistAddress3.Location = New System.Drawing.Point(90, 110)
        Me.txtSpecialistAddress3.MaxLength = 60
        Me.txtSpecialistAddress3.Name = "txtSpecialistAddress3"
        Me.txtSpecialistAddress3.Size = New System.Drawing.Size(205, 22)
        Me.txtSpecialistAddress3.TabIndex = 9
        '
        'lblSpecialistAddress3
        '
        Me.lblSpecialistAddress3.AutoSize = True
        Me.lblSpecialistAddress3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpecialistAddress3.Location = New System.Drawing.Point(10, 113)
        Me.lblSpecialistAddress3.Name = "lblSpecialistAddress3"
        Me.lblSpecialistAddress3.Size = New System.Drawing.Size(72, 16)
        Me.lblSpecialistAddress3.TabIndex = 8
        Me.lblSpecialistAddress3.Text = "Address 3:"
        '
        'txtSpecialistAddress2
        '
        Me.txtSpecialistAddress2.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpecialistAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpecialistAddress2.Location = New System.Drawing.Point(90, 85)
        Me.txtSpecialistAddress2.MaxLength = 60
        Me.txtSpecialistAddress2.Name = "txtSpecialistAddress2"
        Me.txtSpecialistAddress2.Size = New System.Drawing.Size(205, 22)
        Me.txtSpecialistAddress2.TabIndex = 7
        '
        'lblSpecialistAddress2
        '
        Me.lblSpecialistAddress2.AutoSize = True
        Me.lblSpecialistAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpecialistAddress2.Location = New System.Drawing.Point(10, 88)
        Me.lblSpecialistAddress2.Name = "lblSpecialistAddress2"
        Me.lblSpecialistAddress2.Size = New System.Drawing.Size(72, 16)
        Me.lblSpecialistAddress2.TabIndex = 6
        Me.lblSpecialistAddress2.Text = "Address 2:"
        '
        'txtSpecialistAddress1
        '
        Me.txtSpecialistAddress1.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpecialistAddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpecialistAddress1.Location = New System.Drawing.Point(90, 60)
        Me.txtSpecialistAddress1.MaxLength = 60
        Me.txtSpecialistAddress1.Name = "txtSpecialistAddress1"
        Me.txtSpecialistAddress1.Size = New System.Drawing.Size(205, 22)
        Me.txtSpecialistAddress1.TabIndex = 5
        '
        'lblSpecialistAddress1
        '
        Me.lblSpecialistAddress1.AutoSize = True
        Me.lblSpecialistAddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpecialistAddress1.Location = New System.Drawing.Point(10, 63)
        Me.lblSpecialistAddress1.Name = "lblSpecialistAddress1"
        Me.lblSpecialistAddress1.Size = New System.Drawing.Size(72, 16)
        Me.lblSpecialistAddress1.TabIndex = 4
        Me.lblSpecialistAddress1.Text = "Address 1:"
        '
        'Referral
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.pnlSpecialist)
        Me.Controls.Add(Me.lblSpecialist)
        Me.Controls.Add(Me.btnSpecialist)
        Me.Controls.Add(Me.lblTerms)
        Me.Controls.Add(Me.btnClinicalTerms)
        Me.Controls.Add(Me.pnlClinicalTerms)
        Me.Controls.Add(Me.pnlGPAddress)
        Me.Controls.Add(Me.pnlGuardianDetails)
        Me.Controls.Add(Me.lblClose)
        Me.Controls.Add(Me.lblPDF)
        Me.Controls.Add(Me.lblSave)
        Me.Controls.Add(Me.lblSubmit)
        Me.Controls.Add(Me.lblGP)
        Me.Controls.Add(Me.lblGuardian)
        Me.Controls.Add(Me.lblDelete)
        Me.Controls.Add(Me.lblJSONAudit)
        Me.Controls.Add(Me.lblCheckStatus)
        Me.Controls.Add(Me.lblGetDefaults)
        Me.Controls.Add(Me.lblPatientName)
        Me.Controls.Add(Me.cmbSupplier)
        Me.Controls.Add(Me.lblSupplierName)
        Me.Controls.Add(Me.txtDateSubmitted)
        Me.Controls.Add(Me.lblDateSubmitted)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtReferralDate)
        Me.Controls.Add(Me.lblReferralDate)
        Me.Controls.Add(Me.txtExamDate)
        Me.Controls.Add(Me.lblExamDate)
        Me.Controls.Add(Me.lblPLVADate)
        Me.Controls.Add(Me.lblPLVA)
        Me.Controls.Add(Me.lblPRVADate)
        Me.Controls.Add(Me.lblPRVA)
        Me.Controls.Add(Me.lblPreviousVAs)
        Me.Controls.Add(Me.txtPreviousRVA)
        Me.Controls.Add(Me.txtPreviousRVADate)
        Me.Controls.Add(Me.txtPreviousLVA)
        Me.Controls.Add(Me.txtPreviousLVADate)
        Me.Controls.Add(Me.txtAdditionalInformation)
        Me.Controls.Add(Me.lblAdditionalInformation)
        Me.Controls.Add(Me.txtReason)
        Me.Controls.Add(Me.lblReason)
        Me.Controls.Add(Me.lblReferToPS)
        Me.Controls.Add(Me.cmbReferTo)
        Me.Controls.Add(Me.lblReferTo)
        Me.Controls.Add(Me.lblGPActionPS)
        Me.Controls.Add(Me.cmbGPAction)
        Me.Controls.Add(Me.lblGPAction)
        Me.Controls.Add(Me.lblUrgencyPS)
        Me.Controls.Add(Me.cmbUrgency)
        Me.Controls.Add(Me.lblUrgency)
        Me.Controls.Add(Me.lblFieldsInstrument)
        Me.Controls.Add(Me.cmbFieldsInstrument)
        Me.Controls.Add(Me.txtEquipmentDescription)
        Me.Controls.Add(Me.lblEquipmentDescription)
        Me.Controls.Add(Me.txtPressuresDate)
        Me.Controls.Add(Me.lblPressuresDate)
        Me.Controls.Add(Me.chkFundus)
        Me.Controls.Add(Me.chkCycloplegic)
        Me.Controls.Add(Me.lblP3)
        Me.Controls.Add(Me.lblP2)
        Me.Controls.Add(Me.lblP1)
        Me.Controls.Add(Me.lblPressure)
        Me.Controls.Add(Me.txtL1)
        Me.Controls.Add(Me.txtR1)
        Me.Controls.Add(Me.cmbLFields)
        Me.Controls.Add(Me.cmbRFields)
        Me.Controls.Add(Me.cmbLCDRatio)
        Me.Controls.Add(Me.cmbRCDRatio)
        Me.Controls.Add(Me.txtLeft3)
        Me.Controls.Add(Me.txtLeft2)
        Me.Controls.Add(Me.txtLeft1)
        Me.Controls.Add(Me.txtLeftOverall)
        Me.Controls.Add(Me.txtRight3)
        Me.Controls.Add(Me.txtRight2)
        Me.Controls.Add(Me.txtRight1)
        Me.Controls.Add(Me.txtRightOverall)
        Me.Controls.Add(Me.txtLDiscAppearance)
        Me.Controls.Add(Me.txtRDiscAppearance)
        Me.Controls.Add(Me.lblDiscAppearance)
        Me.Controls.Add(Me.lblCDRatio)
        Me.Controls.Add(Me.lblFields)
        Me.Controls.Add(Me.cmbLVAMeasure)
        Me.Controls.Add(Me.cmbRVAMeasure)
        Me.Controls.Add(Me.lblVAMeasure)
        Me.Controls.Add(Me.lblPinhole)
        Me.Controls.Add(Me.txtLPinhole)
        Me.Controls.Add(Me.txtRPinhole)
        Me.Controls.Add(Me.lblNVA)
        Me.Controls.Add(Me.lblNrPrism)
        Me.Controls.Add(Me.lblAdd)
        Me.Controls.Add(Me.lblVA)
        Me.Controls.Add(Me.lblDistPrism)
        Me.Controls.Add(Me.lblAxis)
        Me.Controls.Add(Me.lblCyl)
        Me.Controls.Add(Me.lblSph)
        Me.Controls.Add(Me.lblVision)
        Me.Controls.Add(Me.lblLSlash)
        Me.Controls.Add(Me.txtLNVA)
        Me.Controls.Add(Me.txtLNPrism)
        Me.Controls.Add(Me.txtLAdd)
        Me.Controls.Add(Me.txtLVA)
        Me.Controls.Add(Me.txtLDPrism)
        Me.Controls.Add(Me.txtLAxis)
        Me.Controls.Add(Me.txtLCyl)
        Me.Controls.Add(Me.txtLSph)
        Me.Controls.Add(Me.txtLVision)
        Me.Controls.Add(Me.lblRSlash)
        Me.Controls.Add(Me.txtRNVA)
        Me.Controls.Add(Me.txtRNPrism)
        Me.Controls.Add(Me.txtRAdd)
        Me.Controls.Add(Me.txtRVA)
        Me.Controls.Add(Me.txtRDPrism)
        Me.Controls.Add(Me.txtRAxis)
        Me.Controls.Add(Me.txtRCyl)
        Me.Controls.Add(Me.txtRSph)
        Me.Controls.Add(Me.txtRVision)
        Me.Controls.Add(Me.lblL2)
        Me.Controls.Add(Me.lblR2)
        Me.Controls.Add(Me.lblGPDetails)
        Me.Controls.Add(Me.txtOptomSurname)
        Me.Controls.Add(Me.lblOptomSurname)
        Me.Controls.Add(Me.txtOptomForename)
        Me.Controls.Add(Me.lblOptomForename)
        Me.Controls.Add(Me.txtOptomTitle)
        Me.Controls.Add(Me.lblOptomTitle)
        Me.Controls.Add(Me.txtGPODSCode)
        Me.Controls.Add(Me.lblGPODSCode)
        Me.Controls.Add(Me.txtGOCNumber)
        Me.Controls.Add(Me.lblGOCNumber)
        Me.Controls.Add(Me.txtGPPractice)
        Me.Controls.Add(Me.lblGPPractice)
        Me.Controls.Add(Me.txtGPTitle)
        Me.Controls.Add(Me.lblGPTitle)
        Me.Controls.Add(Me.txtGPSurname)
        Me.Controls.Add(Me.lblGPSurname)
        Me.Controls.Add(Me.txtGPForename)
        Me.Controls.Add(Me.lblGPForename)
        Me.Controls.Add(Me.lblPatientDetails)
        Me.Controls.Add(Me.txtSex)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.txtMobile)
        Me.Controls.Add(Me.lblMobile)
        Me.Controls.Add(Me.txtEveningPhone)
        Me.Controls.Add(Me.lblEveningPhone)
        Me.Controls.Add(Me.txtDayPhone)
        Me.Controls.Add(Me.lblDayPhone)
        Me.Controls.Add(Me.txtNHSNumber)
        Me.Controls.Add(Me.lblNHSNumber)
        Me.Controls.Add(Me.txtPostcode)
        Me.Controls.Add(Me.lblPostcode)
        Me.Controls.Add(Me.txtAddress5)
        Me.Controls.Add(Me.lblAddress5)
        Me.Controls.Add(Me.txtAddress4)
        Me.Controls.Add(Me.lblAddress4)
        Me.Controls.Add(Me.txtAddress3)
        Me.Controls.Add(Me.lblAddress3)
        Me.Controls.Add(Me.txtAddress2)
        Me.Controls.Add(Me.lblAddress2)
        Me.Controls.Add(Me.txtAddress1)
        Me.Controls.Add(Me.lblAddress1)
        Me.Controls.Add(Me.lblAge)
        Me.Controls.Add(Me.txtDOB)
        Me.Controls.Add(Me.lblDOBSex)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.txtSurname)
        Me.Controls.Add(Me.lblSurname)
        Me.Controls.Add(Me.txtForename)
        Me.Controls.Add(Me.lblForename)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnGetPDF)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnGPAddress)
        Me.Controls.Add(Me.btnGuardianDetails)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnJSONAudit)
        Me.Controls.Add(Me.btnCheckStatus)
        Me.Controls.Add(Me.btnGetDefaults)
        Me.Controls.Add(Me.pbPatient)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(1024, 768)
        Me.MinimumSize = New System.Drawing.Size(1024, 768)
        Me.Name = "Referral"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NHS Referral / Advice"
        CType(Me.dgvClinicalTerms, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGPAddress.ResumeLayout(False)
        Me.pnlGPAddress.PerformLayout()
        Me.pnlGuardianDetails.ResumeLayout(False)
        Me.pnlGuardianDetails.PerformLayout()
        Me.pnlClinicalTerms.ResumeLayout(False)
        Me.pnlClinicalTerms.PerformLayout()
        CType(Me.btnClinicalTerms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGetPDF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGPAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGuardianDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnJSONAudit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCheckStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGetDefaults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPatient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSpecialist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSpecialist.ResumeLayout(False)
        Me.pnlSpecialist.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
