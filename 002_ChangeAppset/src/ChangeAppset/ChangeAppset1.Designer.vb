Namespace ChangeAppset
Partial Class ChangeAppset1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChangeAppset1))
        Me.PassButt = New System.Windows.Forms.Button()
        Me.SQLServerComputerName = New System.Windows.Forms.Button()
        Me.SQLServerInstanceName = New System.Windows.Forms.Button()
        Me.SmillingPortButt = New System.Windows.Forms.Button()
        Me.BoardPortButt = New System.Windows.Forms.Button()
        Me.BrowsButt = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.SQLServerUsernameText = New System.Windows.Forms.TextBox()
        Me.SQLServerPasswordText = New System.Windows.Forms.TextBox()
        Me.SQLServerComputerNameText = New System.Windows.Forms.TextBox()
        Me.SQLServerInstanceNameText = New System.Windows.Forms.TextBox()
        Me.SmilingPortVal = New System.Windows.Forms.NumericUpDown()
        Me.BoardPortVal = New System.Windows.Forms.NumericUpDown()
        Me.ChangetomdbButt = New System.Windows.Forms.Button()
        Me.ChangetoASIButt = New System.Windows.Forms.Button()
        Me.LastBoardPortVal = New System.Windows.Forms.NumericUpDown()
        Me.LastSmilingPortVal = New System.Windows.Forms.NumericUpDown()
        Me.LastSQLServerInstanceNameText = New System.Windows.Forms.TextBox()
        Me.LastSQLServerComputerNameText = New System.Windows.Forms.TextBox()
        Me.LastSQLServerPasswordText = New System.Windows.Forms.TextBox()
        Me.LastSQLServerUsernameText = New System.Windows.Forms.TextBox()
        Me.LastDataBaseNameText = New System.Windows.Forms.TextBox()
        Me.DataBaseNameText = New System.Windows.Forms.TextBox()
        Me.DataBaseName = New System.Windows.Forms.Button()
        Me.CashEnabledButt = New System.Windows.Forms.Button()
        Me.LastStandByTimeIntervalVal = New System.Windows.Forms.NumericUpDown()
        Me.StandByTimeIntervalVal = New System.Windows.Forms.NumericUpDown()
        Me.StandByTimeIntervalButt = New System.Windows.Forms.Button()
        Me.PrinterIPButt = New System.Windows.Forms.Button()
        Me.LastPrinterIPVal = New System.Windows.Forms.TextBox()
        Me.PrinterIPVal = New System.Windows.Forms.TextBox()
        Me.LastSecurityLevelVal = New System.Windows.Forms.NumericUpDown()
        Me.SecurityLevelVal = New System.Windows.Forms.NumericUpDown()
        Me.SecurityLevel = New System.Windows.Forms.Button()
        Me.LastPrinterNameVal = New System.Windows.Forms.TextBox()
        Me.PrinterNameVal = New System.Windows.Forms.TextBox()
        Me.PrinterNameButt = New System.Windows.Forms.Button()
        Me.ElsePrintButt = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ScoopCheckBox = New System.Windows.Forms.CheckBox()
        Me.PackingCheckBox = New System.Windows.Forms.CheckBox()
        Me.PackageCheckBox = New System.Windows.Forms.CheckBox()
        Me.GiftCheckBox = New System.Windows.Forms.CheckBox()
        Me.KioskCheckBox = New System.Windows.Forms.CheckBox()
        Me.StoreCheckBox = New System.Windows.Forms.CheckBox()
        Me.FinanceCheckBox = New System.Windows.Forms.CheckBox()
        Me.SetStartValButt = New System.Windows.Forms.Button()
        Me.CreateDBButt = New System.Windows.Forms.Button()
        Me.ExecuteButt = New System.Windows.Forms.Button()
        Me.UserButt = New System.Windows.Forms.Button()
        Me.FastPrint = New System.Windows.Forms.Button()
        Me.LastLastUpdateVal = New System.Windows.Forms.TextBox()
        Me.LastUpdateVal = New System.Windows.Forms.TextBox()
        Me.LastUpdateButt = New System.Windows.Forms.Button()
        Me.Touch = New System.Windows.Forms.Button()
        Me.LastPOSIPVal = New System.Windows.Forms.TextBox()
        Me.POSIPVal = New System.Windows.Forms.TextBox()
        Me.POSIPButt = New System.Windows.Forms.Button()
        Me.WebCamVal = New System.Windows.Forms.CheckBox()
        Me.WebCamButt = New System.Windows.Forms.Button()
        Me.LastWebCamVal = New System.Windows.Forms.CheckBox()
        Me.LastSMSVal = New System.Windows.Forms.CheckBox()
        Me.SMSButt = New System.Windows.Forms.Button()
        Me.SMSVal = New System.Windows.Forms.CheckBox()
        Me.LastTouchVal = New System.Windows.Forms.CheckBox()
        Me.TouchVal = New System.Windows.Forms.CheckBox()
        Me.LastFastPrintVal = New System.Windows.Forms.CheckBox()
        Me.FastPrintVal = New System.Windows.Forms.CheckBox()
        Me.POSEnabledButt = New System.Windows.Forms.Button()
        Me.DisplayTypeButt = New System.Windows.Forms.Button()
        Me.DisplayTypeVal = New System.Windows.Forms.ComboBox()
        Me.LastDisplayTypeVal = New System.Windows.Forms.ComboBox()
        Me.LastElsePrintVal = New System.Windows.Forms.CheckBox()
        Me.ElsePrintVal = New System.Windows.Forms.CheckBox()
        Me.LastPriceUnitVal = New System.Windows.Forms.ComboBox()
        Me.PriceUnitVal = New System.Windows.Forms.ComboBox()
        Me.PriceUnitButt = New System.Windows.Forms.Button()
        Me.LastImageNecessaryVal = New System.Windows.Forms.CheckBox()
        Me.ImageNecessaryButt = New System.Windows.Forms.Button()
        Me.ImageNecessaryVal = New System.Windows.Forms.CheckBox()
        Me.LastPrintTypeVal = New System.Windows.Forms.ComboBox()
        Me.PrintTypeVal = New System.Windows.Forms.ComboBox()
        Me.PrintTypeButt = New System.Windows.Forms.Button()
        Me.LastPhoneVal = New System.Windows.Forms.CheckBox()
        Me.PhoneVal = New System.Windows.Forms.CheckBox()
        Me.PhoneButt = New System.Windows.Forms.Button()
        Me.LastTestStatusVal = New System.Windows.Forms.CheckBox()
        Me.TestStatusVal = New System.Windows.Forms.CheckBox()
        Me.TestStatusButt = New System.Windows.Forms.Button()
        Me.LastKioskPrintVal = New System.Windows.Forms.CheckBox()
        Me.KioskPrintVal = New System.Windows.Forms.CheckBox()
        Me.KioskPrintButt = New System.Windows.Forms.Button()
        Me.LanguageButt = New System.Windows.Forms.Button()
        Me.LastLanguageVal = New System.Windows.Forms.CheckBox()
        Me.LanguageVal = New System.Windows.Forms.CheckBox()
        Me.LastBarcodeOrGoodIDVal = New System.Windows.Forms.ComboBox()
        Me.BarcodeOrGoodIDVal = New System.Windows.Forms.ComboBox()
        Me.BarcodeOrGoodIDButt = New System.Windows.Forms.Button()
        Me.LastStoreIDVal = New System.Windows.Forms.NumericUpDown()
        Me.StoreIDVal = New System.Windows.Forms.NumericUpDown()
        Me.StoreIDButt = New System.Windows.Forms.Button()
        Me.LastMelliCodeVal = New System.Windows.Forms.CheckBox()
        Me.MelliCodeVal = New System.Windows.Forms.CheckBox()
        Me.MelliCodeButt = New System.Windows.Forms.Button()
        Me.LastBonEnabledVal = New System.Windows.Forms.CheckBox()
        Me.BonEnabledVal = New System.Windows.Forms.CheckBox()
        Me.BonEnabledButt = New System.Windows.Forms.Button()
        Me.LastCreditEnabledVal = New System.Windows.Forms.CheckBox()
        Me.CreditEnabledVal = New System.Windows.Forms.CheckBox()
        Me.CreditEnabledButt = New System.Windows.Forms.Button()
        Me.PartnerComButt = New System.Windows.Forms.Button()
        Me.LastAmountCheckingVal = New System.Windows.Forms.CheckBox()
        Me.AmountCheckingVal = New System.Windows.Forms.CheckBox()
        Me.AmountCheckingButt = New System.Windows.Forms.Button()
        Me.LastGetGuestNumberVal = New System.Windows.Forms.CheckBox()
        Me.GetGuestNumberVal = New System.Windows.Forms.CheckBox()
        Me.GetGuestNumberButt = New System.Windows.Forms.Button()
        Me.LastExibitionModeVal = New System.Windows.Forms.CheckBox()
        Me.ExibitionModeVal = New System.Windows.Forms.CheckBox()
        Me.ExibitionModeButt = New System.Windows.Forms.Button()
        Me.LastWeightModeVal = New System.Windows.Forms.ComboBox()
        Me.WeightModeVal = New System.Windows.Forms.ComboBox()
        Me.WeightModeButt = New System.Windows.Forms.Button()
        Me.LastCashEnabledVal = New System.Windows.Forms.ComboBox()
        Me.CashEnabledVal = New System.Windows.Forms.ComboBox()
        Me.LastPOSEnabledVal = New System.Windows.Forms.ComboBox()
        Me.POSEnabledVal = New System.Windows.Forms.ComboBox()
        Me.LastGetTableNumberVal = New System.Windows.Forms.CheckBox()
        Me.GetTableNumberVal = New System.Windows.Forms.CheckBox()
        Me.GetTableNumberButt = New System.Windows.Forms.Button()
        Me.LastPartnerComVal = New System.Windows.Forms.ComboBox()
        Me.PartnerComVal = New System.Windows.Forms.ComboBox()
        Me.LastGetLogVal = New System.Windows.Forms.CheckBox()
        Me.GetLogVal = New System.Windows.Forms.CheckBox()
        Me.GetLogButt = New System.Windows.Forms.Button()
        Me.LastPOSTestVal = New System.Windows.Forms.CheckBox()
        Me.POSTestVal = New System.Windows.Forms.CheckBox()
        Me.POSTestButt = New System.Windows.Forms.Button()
        Me.LastTrailVal = New System.Windows.Forms.CheckBox()
        Me.TrailVal = New System.Windows.Forms.CheckBox()
        Me.TrailButt = New System.Windows.Forms.Button()
        Me.IngredientCheckBox = New System.Windows.Forms.CheckBox()
        Me.BespokenCheckBox = New System.Windows.Forms.CheckBox()
        Me.TabletCheckBox = New System.Windows.Forms.CheckBox()
        Me.GoodCheckBox = New System.Windows.Forms.CheckBox()
        Me.OrderingCheckBox = New System.Windows.Forms.CheckBox()
        Me.LastNewVerificationVal = New System.Windows.Forms.CheckBox()
        Me.NewVerificationVal = New System.Windows.Forms.CheckBox()
        Me.NewVerificationButt = New System.Windows.Forms.Button()
        Me.PayrollCheckBox = New System.Windows.Forms.CheckBox()
        Me.CourierCheckBox = New System.Windows.Forms.CheckBox()
        Me.SaloonCheckBox = New System.Windows.Forms.CheckBox()
        Me.CbsmsCheckBox = New System.Windows.Forms.CheckBox()
        Me.LastSelectedLanguageComboBox = New System.Windows.Forms.ComboBox()
        Me.SelectedLanguageComboBox = New System.Windows.Forms.ComboBox()
        Me.SelectedLanguageButton = New System.Windows.Forms.Button()
        CType(Me.SmilingPortVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BoardPortVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LastBoardPortVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LastSmilingPortVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LastStandByTimeIntervalVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StandByTimeIntervalVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LastSecurityLevelVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SecurityLevelVal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.LastStoreIDVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StoreIDVal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PassButt
        '
        Me.PassButt.Location = New System.Drawing.Point(403, 51)
        Me.PassButt.Name = "PassButt"
        Me.PassButt.Size = New System.Drawing.Size(99, 23)
        Me.PassButt.TabIndex = 1
        Me.PassButt.TabStop = False
        Me.PassButt.Text = "Pass"
        Me.PassButt.UseVisualStyleBackColor = True
        '
        'SQLServerComputerName
        '
        Me.SQLServerComputerName.Location = New System.Drawing.Point(403, 77)
        Me.SQLServerComputerName.Name = "SQLServerComputerName"
        Me.SQLServerComputerName.Size = New System.Drawing.Size(99, 23)
        Me.SQLServerComputerName.TabIndex = 2
        Me.SQLServerComputerName.TabStop = False
        Me.SQLServerComputerName.Text = "SQLServerComputerName"
        Me.SQLServerComputerName.UseVisualStyleBackColor = True
        '
        'SQLServerInstanceName
        '
        Me.SQLServerInstanceName.Location = New System.Drawing.Point(403, 102)
        Me.SQLServerInstanceName.Name = "SQLServerInstanceName"
        Me.SQLServerInstanceName.Size = New System.Drawing.Size(99, 23)
        Me.SQLServerInstanceName.TabIndex = 3
        Me.SQLServerInstanceName.TabStop = False
        Me.SQLServerInstanceName.Text = "SQLServerInstanceName"
        Me.SQLServerInstanceName.UseVisualStyleBackColor = True
        '
        'SmillingPortButt
        '
        Me.SmillingPortButt.Location = New System.Drawing.Point(397, 352)
        Me.SmillingPortButt.Name = "SmillingPortButt"
        Me.SmillingPortButt.Size = New System.Drawing.Size(111, 23)
        Me.SmillingPortButt.TabIndex = 4
        Me.SmillingPortButt.TabStop = False
        Me.SmillingPortButt.Text = "SmilingPort"
        Me.SmillingPortButt.UseVisualStyleBackColor = True
        Me.SmillingPortButt.Visible = False
        '
        'BoardPortButt
        '
        Me.BoardPortButt.Location = New System.Drawing.Point(397, 375)
        Me.BoardPortButt.Name = "BoardPortButt"
        Me.BoardPortButt.Size = New System.Drawing.Size(111, 23)
        Me.BoardPortButt.TabIndex = 5
        Me.BoardPortButt.TabStop = False
        Me.BoardPortButt.Text = "CallerIDPort"
        Me.BoardPortButt.UseVisualStyleBackColor = True
        '
        'BrowsButt
        '
        Me.BrowsButt.Location = New System.Drawing.Point(281, 4)
        Me.BrowsButt.Name = "BrowsButt"
        Me.BrowsButt.Size = New System.Drawing.Size(56, 23)
        Me.BrowsButt.TabIndex = 6
        Me.BrowsButt.TabStop = False
        Me.BrowsButt.Text = "Brows"
        Me.BrowsButt.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(9, 6)
        Me.TextBox1.MaxLength = 512
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(266, 20)
        Me.TextBox1.TabIndex = 7
        Me.TextBox1.TabStop = False
        '
        'SQLServerUsernameText
        '
        Me.SQLServerUsernameText.Location = New System.Drawing.Point(209, 29)
        Me.SQLServerUsernameText.MaxLength = 256
        Me.SQLServerUsernameText.Name = "SQLServerUsernameText"
        Me.SQLServerUsernameText.Size = New System.Drawing.Size(187, 20)
        Me.SQLServerUsernameText.TabIndex = 1
        '
        'SQLServerPasswordText
        '
        Me.SQLServerPasswordText.Location = New System.Drawing.Point(209, 53)
        Me.SQLServerPasswordText.MaxLength = 256
        Me.SQLServerPasswordText.Name = "SQLServerPasswordText"
        Me.SQLServerPasswordText.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.SQLServerPasswordText.Size = New System.Drawing.Size(187, 20)
        Me.SQLServerPasswordText.TabIndex = 2
        Me.SQLServerPasswordText.UseSystemPasswordChar = True
        '
        'SQLServerComputerNameText
        '
        Me.SQLServerComputerNameText.Location = New System.Drawing.Point(209, 79)
        Me.SQLServerComputerNameText.MaxLength = 256
        Me.SQLServerComputerNameText.Name = "SQLServerComputerNameText"
        Me.SQLServerComputerNameText.Size = New System.Drawing.Size(187, 20)
        Me.SQLServerComputerNameText.TabIndex = 3
        '
        'SQLServerInstanceNameText
        '
        Me.SQLServerInstanceNameText.Location = New System.Drawing.Point(209, 104)
        Me.SQLServerInstanceNameText.MaxLength = 256
        Me.SQLServerInstanceNameText.Name = "SQLServerInstanceNameText"
        Me.SQLServerInstanceNameText.Size = New System.Drawing.Size(187, 20)
        Me.SQLServerInstanceNameText.TabIndex = 4
        '
        'SmilingPortVal
        '
        Me.SmilingPortVal.Location = New System.Drawing.Point(270, 355)
        Me.SmilingPortVal.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.SmilingPortVal.Name = "SmilingPortVal"
        Me.SmilingPortVal.Size = New System.Drawing.Size(48, 20)
        Me.SmilingPortVal.TabIndex = 14
        Me.SmilingPortVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SmilingPortVal.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.SmilingPortVal.Visible = False
        '
        'BoardPortVal
        '
        Me.BoardPortVal.Location = New System.Drawing.Point(270, 378)
        Me.BoardPortVal.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.BoardPortVal.Name = "BoardPortVal"
        Me.BoardPortVal.Size = New System.Drawing.Size(48, 20)
        Me.BoardPortVal.TabIndex = 15
        Me.BoardPortVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.BoardPortVal.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'ChangetomdbButt
        '
        Me.ChangetomdbButt.Location = New System.Drawing.Point(403, 1)
        Me.ChangetomdbButt.Name = "ChangetomdbButt"
        Me.ChangetomdbButt.Size = New System.Drawing.Size(99, 23)
        Me.ChangetomdbButt.TabIndex = 14
        Me.ChangetomdbButt.TabStop = False
        Me.ChangetomdbButt.Text = "Changetomdb"
        Me.ChangetomdbButt.UseVisualStyleBackColor = True
        Me.ChangetomdbButt.Visible = False
        '
        'ChangetoASIButt
        '
        Me.ChangetoASIButt.Location = New System.Drawing.Point(319, 1)
        Me.ChangetoASIButt.Name = "ChangetoASIButt"
        Me.ChangetoASIButt.Size = New System.Drawing.Size(78, 23)
        Me.ChangetoASIButt.TabIndex = 15
        Me.ChangetoASIButt.TabStop = False
        Me.ChangetoASIButt.Text = "ChangetoASI"
        Me.ChangetoASIButt.UseVisualStyleBackColor = True
        Me.ChangetoASIButt.Visible = False
        '
        'LastBoardPortVal
        '
        Me.LastBoardPortVal.Enabled = False
        Me.LastBoardPortVal.Location = New System.Drawing.Point(60, 378)
        Me.LastBoardPortVal.Name = "LastBoardPortVal"
        Me.LastBoardPortVal.ReadOnly = True
        Me.LastBoardPortVal.Size = New System.Drawing.Size(48, 20)
        Me.LastBoardPortVal.TabIndex = 21
        Me.LastBoardPortVal.TabStop = False
        Me.LastBoardPortVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LastBoardPortVal.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'LastSmilingPortVal
        '
        Me.LastSmilingPortVal.Enabled = False
        Me.LastSmilingPortVal.Location = New System.Drawing.Point(60, 355)
        Me.LastSmilingPortVal.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.LastSmilingPortVal.Name = "LastSmilingPortVal"
        Me.LastSmilingPortVal.ReadOnly = True
        Me.LastSmilingPortVal.Size = New System.Drawing.Size(48, 20)
        Me.LastSmilingPortVal.TabIndex = 20
        Me.LastSmilingPortVal.TabStop = False
        Me.LastSmilingPortVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LastSmilingPortVal.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.LastSmilingPortVal.Visible = False
        '
        'LastSQLServerInstanceNameText
        '
        Me.LastSQLServerInstanceNameText.Location = New System.Drawing.Point(8, 104)
        Me.LastSQLServerInstanceNameText.Name = "LastSQLServerInstanceNameText"
        Me.LastSQLServerInstanceNameText.ReadOnly = True
        Me.LastSQLServerInstanceNameText.Size = New System.Drawing.Size(197, 20)
        Me.LastSQLServerInstanceNameText.TabIndex = 19
        Me.LastSQLServerInstanceNameText.TabStop = False
        '
        'LastSQLServerComputerNameText
        '
        Me.LastSQLServerComputerNameText.Location = New System.Drawing.Point(8, 79)
        Me.LastSQLServerComputerNameText.Name = "LastSQLServerComputerNameText"
        Me.LastSQLServerComputerNameText.ReadOnly = True
        Me.LastSQLServerComputerNameText.Size = New System.Drawing.Size(197, 20)
        Me.LastSQLServerComputerNameText.TabIndex = 18
        Me.LastSQLServerComputerNameText.TabStop = False
        '
        'LastSQLServerPasswordText
        '
        Me.LastSQLServerPasswordText.Location = New System.Drawing.Point(8, 53)
        Me.LastSQLServerPasswordText.Name = "LastSQLServerPasswordText"
        Me.LastSQLServerPasswordText.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.LastSQLServerPasswordText.ReadOnly = True
        Me.LastSQLServerPasswordText.Size = New System.Drawing.Size(197, 20)
        Me.LastSQLServerPasswordText.TabIndex = 17
        Me.LastSQLServerPasswordText.TabStop = False
        Me.LastSQLServerPasswordText.UseSystemPasswordChar = True
        '
        'LastSQLServerUsernameText
        '
        Me.LastSQLServerUsernameText.Location = New System.Drawing.Point(8, 29)
        Me.LastSQLServerUsernameText.Name = "LastSQLServerUsernameText"
        Me.LastSQLServerUsernameText.ReadOnly = True
        Me.LastSQLServerUsernameText.Size = New System.Drawing.Size(197, 20)
        Me.LastSQLServerUsernameText.TabIndex = 16
        Me.LastSQLServerUsernameText.TabStop = False
        '
        'LastDataBaseNameText
        '
        Me.LastDataBaseNameText.Location = New System.Drawing.Point(8, 130)
        Me.LastDataBaseNameText.Name = "LastDataBaseNameText"
        Me.LastDataBaseNameText.ReadOnly = True
        Me.LastDataBaseNameText.Size = New System.Drawing.Size(197, 20)
        Me.LastDataBaseNameText.TabIndex = 24
        Me.LastDataBaseNameText.TabStop = False
        '
        'DataBaseNameText
        '
        Me.DataBaseNameText.Location = New System.Drawing.Point(209, 130)
        Me.DataBaseNameText.MaxLength = 256
        Me.DataBaseNameText.Name = "DataBaseNameText"
        Me.DataBaseNameText.Size = New System.Drawing.Size(187, 20)
        Me.DataBaseNameText.TabIndex = 5
        '
        'DataBaseName
        '
        Me.DataBaseName.Location = New System.Drawing.Point(403, 128)
        Me.DataBaseName.Name = "DataBaseName"
        Me.DataBaseName.Size = New System.Drawing.Size(99, 23)
        Me.DataBaseName.TabIndex = 22
        Me.DataBaseName.TabStop = False
        Me.DataBaseName.Text = "DataBaseName"
        Me.DataBaseName.UseVisualStyleBackColor = True
        '
        'CashEnabledButt
        '
        Me.CashEnabledButt.Location = New System.Drawing.Point(397, 764)
        Me.CashEnabledButt.Name = "CashEnabledButt"
        Me.CashEnabledButt.Size = New System.Drawing.Size(111, 23)
        Me.CashEnabledButt.TabIndex = 30
        Me.CashEnabledButt.TabStop = False
        Me.CashEnabledButt.Text = "CashEnabled"
        Me.CashEnabledButt.UseVisualStyleBackColor = True
        '
        'LastStandByTimeIntervalVal
        '
        Me.LastStandByTimeIntervalVal.Enabled = False
        Me.LastStandByTimeIntervalVal.Location = New System.Drawing.Point(60, 423)
        Me.LastStandByTimeIntervalVal.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.LastStandByTimeIntervalVal.Name = "LastStandByTimeIntervalVal"
        Me.LastStandByTimeIntervalVal.ReadOnly = True
        Me.LastStandByTimeIntervalVal.Size = New System.Drawing.Size(48, 20)
        Me.LastStandByTimeIntervalVal.TabIndex = 35
        Me.LastStandByTimeIntervalVal.TabStop = False
        Me.LastStandByTimeIntervalVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LastStandByTimeIntervalVal.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'StandByTimeIntervalVal
        '
        Me.StandByTimeIntervalVal.Location = New System.Drawing.Point(270, 423)
        Me.StandByTimeIntervalVal.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.StandByTimeIntervalVal.Name = "StandByTimeIntervalVal"
        Me.StandByTimeIntervalVal.Size = New System.Drawing.Size(48, 20)
        Me.StandByTimeIntervalVal.TabIndex = 17
        Me.StandByTimeIntervalVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.StandByTimeIntervalVal.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'StandByTimeIntervalButt
        '
        Me.StandByTimeIntervalButt.Location = New System.Drawing.Point(397, 420)
        Me.StandByTimeIntervalButt.Name = "StandByTimeIntervalButt"
        Me.StandByTimeIntervalButt.Size = New System.Drawing.Size(111, 23)
        Me.StandByTimeIntervalButt.TabIndex = 33
        Me.StandByTimeIntervalButt.TabStop = False
        Me.StandByTimeIntervalButt.Text = "StandByTimeInterval"
        Me.StandByTimeIntervalButt.UseVisualStyleBackColor = True
        '
        'PrinterIPButt
        '
        Me.PrinterIPButt.Location = New System.Drawing.Point(397, 442)
        Me.PrinterIPButt.Name = "PrinterIPButt"
        Me.PrinterIPButt.Size = New System.Drawing.Size(111, 23)
        Me.PrinterIPButt.TabIndex = 54
        Me.PrinterIPButt.TabStop = False
        Me.PrinterIPButt.Text = "PrinterIP"
        Me.PrinterIPButt.UseVisualStyleBackColor = True
        '
        'LastPrinterIPVal
        '
        Me.LastPrinterIPVal.Location = New System.Drawing.Point(32, 445)
        Me.LastPrinterIPVal.Name = "LastPrinterIPVal"
        Me.LastPrinterIPVal.ReadOnly = True
        Me.LastPrinterIPVal.Size = New System.Drawing.Size(131, 20)
        Me.LastPrinterIPVal.TabIndex = 56
        Me.LastPrinterIPVal.TabStop = False
        '
        'PrinterIPVal
        '
        Me.PrinterIPVal.Location = New System.Drawing.Point(241, 445)
        Me.PrinterIPVal.Name = "PrinterIPVal"
        Me.PrinterIPVal.Size = New System.Drawing.Size(120, 20)
        Me.PrinterIPVal.TabIndex = 18
        '
        'LastSecurityLevelVal
        '
        Me.LastSecurityLevelVal.Enabled = False
        Me.LastSecurityLevelVal.Location = New System.Drawing.Point(60, 401)
        Me.LastSecurityLevelVal.Name = "LastSecurityLevelVal"
        Me.LastSecurityLevelVal.ReadOnly = True
        Me.LastSecurityLevelVal.Size = New System.Drawing.Size(48, 20)
        Me.LastSecurityLevelVal.TabIndex = 59
        Me.LastSecurityLevelVal.TabStop = False
        Me.LastSecurityLevelVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SecurityLevelVal
        '
        Me.SecurityLevelVal.Location = New System.Drawing.Point(270, 401)
        Me.SecurityLevelVal.Name = "SecurityLevelVal"
        Me.SecurityLevelVal.Size = New System.Drawing.Size(48, 20)
        Me.SecurityLevelVal.TabIndex = 16
        Me.SecurityLevelVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SecurityLevel
        '
        Me.SecurityLevel.Location = New System.Drawing.Point(397, 398)
        Me.SecurityLevel.Name = "SecurityLevel"
        Me.SecurityLevel.Size = New System.Drawing.Size(111, 23)
        Me.SecurityLevel.TabIndex = 57
        Me.SecurityLevel.TabStop = False
        Me.SecurityLevel.Text = "SecurityLevel"
        Me.SecurityLevel.UseVisualStyleBackColor = True
        '
        'LastPrinterNameVal
        '
        Me.LastPrinterNameVal.Location = New System.Drawing.Point(32, 468)
        Me.LastPrinterNameVal.Name = "LastPrinterNameVal"
        Me.LastPrinterNameVal.ReadOnly = True
        Me.LastPrinterNameVal.Size = New System.Drawing.Size(131, 20)
        Me.LastPrinterNameVal.TabIndex = 77
        Me.LastPrinterNameVal.TabStop = False
        '
        'PrinterNameVal
        '
        Me.PrinterNameVal.Location = New System.Drawing.Point(241, 468)
        Me.PrinterNameVal.Name = "PrinterNameVal"
        Me.PrinterNameVal.Size = New System.Drawing.Size(120, 20)
        Me.PrinterNameVal.TabIndex = 19
        '
        'PrinterNameButt
        '
        Me.PrinterNameButt.Location = New System.Drawing.Point(397, 465)
        Me.PrinterNameButt.Name = "PrinterNameButt"
        Me.PrinterNameButt.Size = New System.Drawing.Size(111, 23)
        Me.PrinterNameButt.TabIndex = 75
        Me.PrinterNameButt.TabStop = False
        Me.PrinterNameButt.Text = "PrinterName"
        Me.PrinterNameButt.UseVisualStyleBackColor = True
        '
        'ElsePrintButt
        '
        Me.ElsePrintButt.Location = New System.Drawing.Point(397, 190)
        Me.ElsePrintButt.Name = "ElsePrintButt"
        Me.ElsePrintButt.Size = New System.Drawing.Size(111, 23)
        Me.ElsePrintButt.TabIndex = 78
        Me.ElsePrintButt.TabStop = False
        Me.ElsePrintButt.Text = "ElsePrint"
        Me.ElsePrintButt.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ScoopCheckBox)
        Me.Panel1.Controls.Add(Me.PackingCheckBox)
        Me.Panel1.Controls.Add(Me.PackageCheckBox)
        Me.Panel1.Controls.Add(Me.GiftCheckBox)
        Me.Panel1.Controls.Add(Me.KioskCheckBox)
        Me.Panel1.Controls.Add(Me.StoreCheckBox)
        Me.Panel1.Controls.Add(Me.FinanceCheckBox)
        Me.Panel1.Controls.Add(Me.SetStartValButt)
        Me.Panel1.Controls.Add(Me.CreateDBButt)
        Me.Panel1.Controls.Add(Me.ExecuteButt)
        Me.Panel1.Controls.Add(Me.LastDataBaseNameText)
        Me.Panel1.Controls.Add(Me.UserButt)
        Me.Panel1.Controls.Add(Me.PassButt)
        Me.Panel1.Controls.Add(Me.SQLServerComputerName)
        Me.Panel1.Controls.Add(Me.SQLServerInstanceName)
        Me.Panel1.Controls.Add(Me.SQLServerUsernameText)
        Me.Panel1.Controls.Add(Me.SQLServerPasswordText)
        Me.Panel1.Controls.Add(Me.SQLServerComputerNameText)
        Me.Panel1.Controls.Add(Me.SQLServerInstanceNameText)
        Me.Panel1.Controls.Add(Me.LastSQLServerUsernameText)
        Me.Panel1.Controls.Add(Me.LastSQLServerPasswordText)
        Me.Panel1.Controls.Add(Me.LastSQLServerComputerNameText)
        Me.Panel1.Controls.Add(Me.LastSQLServerInstanceNameText)
        Me.Panel1.Controls.Add(Me.DataBaseName)
        Me.Panel1.Controls.Add(Me.DataBaseNameText)
        Me.Panel1.Controls.Add(Me.ChangetoASIButt)
        Me.Panel1.Controls.Add(Me.ChangetomdbButt)
        Me.Panel1.Location = New System.Drawing.Point(6, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(597, 157)
        Me.Panel1.TabIndex = 81
        '
        'ScoopCheckBox
        '
        Me.ScoopCheckBox.AutoSize = True
        Me.ScoopCheckBox.Location = New System.Drawing.Point(516, 128)
        Me.ScoopCheckBox.Name = "CBScoop"
        Me.ScoopCheckBox.Size = New System.Drawing.Size(57, 17)
        Me.ScoopCheckBox.TabIndex = 187
        Me.ScoopCheckBox.Text = "Scoop"
        Me.ScoopCheckBox.UseVisualStyleBackColor = True
        '
        'PackingCheckBox
        '
        Me.PackingCheckBox.AutoSize = True
        Me.PackingCheckBox.Location = New System.Drawing.Point(516, 105)
        Me.PackingCheckBox.Name = "CBPacking"
        Me.PackingCheckBox.Size = New System.Drawing.Size(65, 17)
        Me.PackingCheckBox.TabIndex = 186
        Me.PackingCheckBox.Text = "Packing"
        Me.PackingCheckBox.UseVisualStyleBackColor = True
        '
        'PackageCheckBox
        '
        Me.PackageCheckBox.AutoSize = True
        Me.PackageCheckBox.Location = New System.Drawing.Point(516, 85)
        Me.PackageCheckBox.Name = "CBPackage"
        Me.PackageCheckBox.Size = New System.Drawing.Size(69, 17)
        Me.PackageCheckBox.TabIndex = 185
        Me.PackageCheckBox.Text = "Package"
        Me.PackageCheckBox.UseVisualStyleBackColor = True
        '
        'GiftCheckBox
        '
        Me.GiftCheckBox.AutoSize = True
        Me.GiftCheckBox.Location = New System.Drawing.Point(516, 65)
        Me.GiftCheckBox.Name = "CBGift"
        Me.GiftCheckBox.Size = New System.Drawing.Size(42, 17)
        Me.GiftCheckBox.TabIndex = 184
        Me.GiftCheckBox.Text = "Gift"
        Me.GiftCheckBox.UseVisualStyleBackColor = True
        '
        'KioskCheckBox
        '
        Me.KioskCheckBox.AutoSize = True
        Me.KioskCheckBox.Location = New System.Drawing.Point(516, 45)
        Me.KioskCheckBox.Name = "CBKiosk"
        Me.KioskCheckBox.Size = New System.Drawing.Size(52, 17)
        Me.KioskCheckBox.TabIndex = 183
        Me.KioskCheckBox.Text = "Kiosk"
        Me.KioskCheckBox.UseVisualStyleBackColor = True
        '
        'StoreCheckBox
        '
        Me.StoreCheckBox.AutoSize = True
        Me.StoreCheckBox.Location = New System.Drawing.Point(516, 25)
        Me.StoreCheckBox.Name = "CBStore"
        Me.StoreCheckBox.Size = New System.Drawing.Size(51, 17)
        Me.StoreCheckBox.TabIndex = 182
        Me.StoreCheckBox.Text = "Store"
        Me.StoreCheckBox.UseVisualStyleBackColor = True
        '
        'FinanceCheckBox
        '
        Me.FinanceCheckBox.AutoSize = True
        Me.FinanceCheckBox.Location = New System.Drawing.Point(516, 5)
        Me.FinanceCheckBox.Name = "CBAccounting"
        Me.FinanceCheckBox.Size = New System.Drawing.Size(80, 17)
        Me.FinanceCheckBox.TabIndex = 181
        Me.FinanceCheckBox.Text = "Accounting"
        Me.FinanceCheckBox.UseVisualStyleBackColor = True
        '
        'SetStartValButt
        '
        Me.SetStartValButt.Location = New System.Drawing.Point(403, 1)
        Me.SetStartValButt.Name = "SetStartValButt"
        Me.SetStartValButt.Size = New System.Drawing.Size(99, 23)
        Me.SetStartValButt.TabIndex = 180
        Me.SetStartValButt.TabStop = False
        Me.SetStartValButt.Text = "Set Start Date"
        Me.SetStartValButt.UseVisualStyleBackColor = True
        '
        'CreateDBButt
        '
        Me.CreateDBButt.Location = New System.Drawing.Point(403, 2)
        Me.CreateDBButt.Name = "CreateDBButt"
        Me.CreateDBButt.Size = New System.Drawing.Size(99, 23)
        Me.CreateDBButt.TabIndex = 179
        Me.CreateDBButt.TabStop = False
        Me.CreateDBButt.Text = "Create DB"
        Me.CreateDBButt.UseVisualStyleBackColor = True
        Me.CreateDBButt.Visible = False
        '
        'ExecuteButt
        '
        Me.ExecuteButt.Location = New System.Drawing.Point(336, 0)
        Me.ExecuteButt.Name = "ExecuteButt"
        Me.ExecuteButt.Size = New System.Drawing.Size(60, 23)
        Me.ExecuteButt.TabIndex = 178
        Me.ExecuteButt.TabStop = False
        Me.ExecuteButt.Text = "Execute"
        Me.ExecuteButt.UseVisualStyleBackColor = True
        '
        'UserButt
        '
        Me.UserButt.Location = New System.Drawing.Point(403, 26)
        Me.UserButt.Name = "UserButt"
        Me.UserButt.Size = New System.Drawing.Size(99, 23)
        Me.UserButt.TabIndex = 0
        Me.UserButt.TabStop = False
        Me.UserButt.Text = "User"
        Me.UserButt.UseVisualStyleBackColor = True
        '
        'FastPrint
        '
        Me.FastPrint.Location = New System.Drawing.Point(397, 260)
        Me.FastPrint.Name = "FastPrint"
        Me.FastPrint.Size = New System.Drawing.Size(111, 23)
        Me.FastPrint.TabIndex = 82
        Me.FastPrint.TabStop = False
        Me.FastPrint.Text = "FastPrint"
        Me.FastPrint.UseVisualStyleBackColor = True
        '
        'LastLastUpdateVal
        '
        Me.LastLastUpdateVal.Location = New System.Drawing.Point(32, 536)
        Me.LastLastUpdateVal.Name = "LastLastUpdateVal"
        Me.LastLastUpdateVal.ReadOnly = True
        Me.LastLastUpdateVal.Size = New System.Drawing.Size(131, 20)
        Me.LastLastUpdateVal.TabIndex = 87
        Me.LastLastUpdateVal.TabStop = False
        '
        'LastUpdateVal
        '
        Me.LastUpdateVal.Location = New System.Drawing.Point(241, 537)
        Me.LastUpdateVal.Name = "LastUpdateVal"
        Me.LastUpdateVal.Size = New System.Drawing.Size(120, 20)
        Me.LastUpdateVal.TabIndex = 22
        '
        'LastUpdateButt
        '
        Me.LastUpdateButt.Location = New System.Drawing.Point(397, 534)
        Me.LastUpdateButt.Name = "LastUpdateButt"
        Me.LastUpdateButt.Size = New System.Drawing.Size(111, 23)
        Me.LastUpdateButt.TabIndex = 85
        Me.LastUpdateButt.TabStop = False
        Me.LastUpdateButt.Text = "LastUpdate"
        Me.LastUpdateButt.UseVisualStyleBackColor = True
        '
        'Touch
        '
        Me.Touch.Location = New System.Drawing.Point(397, 237)
        Me.Touch.Name = "Touch"
        Me.Touch.Size = New System.Drawing.Size(111, 23)
        Me.Touch.TabIndex = 91
        Me.Touch.TabStop = False
        Me.Touch.Text = "Touch"
        Me.Touch.UseVisualStyleBackColor = True
        '
        'LastPOSIPVal
        '
        Me.LastPOSIPVal.Location = New System.Drawing.Point(32, 559)
        Me.LastPOSIPVal.Name = "LastPOSIPVal"
        Me.LastPOSIPVal.ReadOnly = True
        Me.LastPOSIPVal.Size = New System.Drawing.Size(131, 20)
        Me.LastPOSIPVal.TabIndex = 96
        Me.LastPOSIPVal.TabStop = False
        '
        'POSIPVal
        '
        Me.POSIPVal.Location = New System.Drawing.Point(241, 560)
        Me.POSIPVal.Name = "POSIPVal"
        Me.POSIPVal.Size = New System.Drawing.Size(120, 20)
        Me.POSIPVal.TabIndex = 23
        '
        'POSIPButt
        '
        Me.POSIPButt.Location = New System.Drawing.Point(397, 557)
        Me.POSIPButt.Name = "POSIPButt"
        Me.POSIPButt.Size = New System.Drawing.Size(111, 23)
        Me.POSIPButt.TabIndex = 94
        Me.POSIPButt.TabStop = False
        Me.POSIPButt.Text = "POS-IP/COM-Port"
        Me.POSIPButt.UseVisualStyleBackColor = True
        '
        'WebCamVal
        '
        Me.WebCamVal.AutoSize = True
        Me.WebCamVal.Location = New System.Drawing.Point(290, 723)
        Me.WebCamVal.Name = "WebCamVal"
        Me.WebCamVal.Size = New System.Drawing.Size(15, 14)
        Me.WebCamVal.TabIndex = 29
        Me.WebCamVal.UseVisualStyleBackColor = True
        '
        'WebCamButt
        '
        Me.WebCamButt.Location = New System.Drawing.Point(397, 718)
        Me.WebCamButt.Name = "WebCamButt"
        Me.WebCamButt.Size = New System.Drawing.Size(111, 23)
        Me.WebCamButt.TabIndex = 98
        Me.WebCamButt.TabStop = False
        Me.WebCamButt.Text = "WebCam"
        Me.WebCamButt.UseVisualStyleBackColor = True
        '
        'LastWebCamVal
        '
        Me.LastWebCamVal.AutoSize = True
        Me.LastWebCamVal.Enabled = False
        Me.LastWebCamVal.Location = New System.Drawing.Point(93, 723)
        Me.LastWebCamVal.Name = "LastWebCamVal"
        Me.LastWebCamVal.Size = New System.Drawing.Size(15, 14)
        Me.LastWebCamVal.TabIndex = 99
        Me.LastWebCamVal.TabStop = False
        Me.LastWebCamVal.UseVisualStyleBackColor = True
        '
        'LastSMSVal
        '
        Me.LastSMSVal.AutoSize = True
        Me.LastSMSVal.Enabled = False
        Me.LastSMSVal.Location = New System.Drawing.Point(93, 746)
        Me.LastSMSVal.Name = "LastSMSVal"
        Me.LastSMSVal.Size = New System.Drawing.Size(15, 14)
        Me.LastSMSVal.TabIndex = 102
        Me.LastSMSVal.TabStop = False
        Me.LastSMSVal.UseVisualStyleBackColor = True
        '
        'SMSButt
        '
        Me.SMSButt.Location = New System.Drawing.Point(397, 741)
        Me.SMSButt.Name = "SMSButt"
        Me.SMSButt.Size = New System.Drawing.Size(111, 23)
        Me.SMSButt.TabIndex = 101
        Me.SMSButt.TabStop = False
        Me.SMSButt.Text = "SMS"
        Me.SMSButt.UseVisualStyleBackColor = True
        '
        'SMSVal
        '
        Me.SMSVal.AutoSize = True
        Me.SMSVal.Location = New System.Drawing.Point(290, 746)
        Me.SMSVal.Name = "SMSVal"
        Me.SMSVal.Size = New System.Drawing.Size(15, 14)
        Me.SMSVal.TabIndex = 30
        Me.SMSVal.UseVisualStyleBackColor = True
        '
        'LastTouchVal
        '
        Me.LastTouchVal.AutoSize = True
        Me.LastTouchVal.Enabled = False
        Me.LastTouchVal.Location = New System.Drawing.Point(93, 242)
        Me.LastTouchVal.Name = "LastTouchVal"
        Me.LastTouchVal.Size = New System.Drawing.Size(15, 14)
        Me.LastTouchVal.TabIndex = 104
        Me.LastTouchVal.TabStop = False
        Me.LastTouchVal.UseVisualStyleBackColor = True
        '
        'TouchVal
        '
        Me.TouchVal.AutoSize = True
        Me.TouchVal.Location = New System.Drawing.Point(290, 242)
        Me.TouchVal.Name = "TouchVal"
        Me.TouchVal.Size = New System.Drawing.Size(15, 14)
        Me.TouchVal.TabIndex = 9
        Me.TouchVal.UseVisualStyleBackColor = True
        '
        'LastFastPrintVal
        '
        Me.LastFastPrintVal.AutoSize = True
        Me.LastFastPrintVal.Enabled = False
        Me.LastFastPrintVal.Location = New System.Drawing.Point(93, 265)
        Me.LastFastPrintVal.Name = "LastFastPrintVal"
        Me.LastFastPrintVal.Size = New System.Drawing.Size(15, 14)
        Me.LastFastPrintVal.TabIndex = 106
        Me.LastFastPrintVal.TabStop = False
        Me.LastFastPrintVal.UseVisualStyleBackColor = True
        '
        'FastPrintVal
        '
        Me.FastPrintVal.AutoSize = True
        Me.FastPrintVal.Location = New System.Drawing.Point(290, 265)
        Me.FastPrintVal.Name = "FastPrintVal"
        Me.FastPrintVal.Size = New System.Drawing.Size(15, 14)
        Me.FastPrintVal.TabIndex = 10
        Me.FastPrintVal.UseVisualStyleBackColor = True
        '
        'POSEnabledButt
        '
        Me.POSEnabledButt.Location = New System.Drawing.Point(397, 787)
        Me.POSEnabledButt.Name = "POSEnabledButt"
        Me.POSEnabledButt.Size = New System.Drawing.Size(111, 23)
        Me.POSEnabledButt.TabIndex = 109
        Me.POSEnabledButt.TabStop = False
        Me.POSEnabledButt.Text = "POSEnabled"
        Me.POSEnabledButt.UseVisualStyleBackColor = True
        '
        'DisplayTypeButt
        '
        Me.DisplayTypeButt.Location = New System.Drawing.Point(397, 580)
        Me.DisplayTypeButt.Name = "DisplayTypeButt"
        Me.DisplayTypeButt.Size = New System.Drawing.Size(111, 23)
        Me.DisplayTypeButt.TabIndex = 112
        Me.DisplayTypeButt.TabStop = False
        Me.DisplayTypeButt.Text = "DisplayType"
        Me.DisplayTypeButt.UseVisualStyleBackColor = True
        '
        'DisplayTypeVal
        '
        Me.DisplayTypeVal.FormattingEnabled = True
        Me.DisplayTypeVal.Location = New System.Drawing.Point(241, 582)
        Me.DisplayTypeVal.Name = "DisplayTypeVal"
        Me.DisplayTypeVal.Size = New System.Drawing.Size(120, 21)
        Me.DisplayTypeVal.TabIndex = 24
        '
        'LastDisplayTypeVal
        '
        Me.LastDisplayTypeVal.Enabled = False
        Me.LastDisplayTypeVal.FormattingEnabled = True
        Me.LastDisplayTypeVal.Location = New System.Drawing.Point(32, 582)
        Me.LastDisplayTypeVal.Name = "LastDisplayTypeVal"
        Me.LastDisplayTypeVal.Size = New System.Drawing.Size(131, 21)
        Me.LastDisplayTypeVal.TabIndex = 114
        Me.LastDisplayTypeVal.TabStop = False
        '
        'LastElsePrintVal
        '
        Me.LastElsePrintVal.AutoSize = True
        Me.LastElsePrintVal.Enabled = False
        Me.LastElsePrintVal.Location = New System.Drawing.Point(93, 195)
        Me.LastElsePrintVal.Name = "LastElsePrintVal"
        Me.LastElsePrintVal.Size = New System.Drawing.Size(15, 14)
        Me.LastElsePrintVal.TabIndex = 116
        Me.LastElsePrintVal.TabStop = False
        Me.LastElsePrintVal.UseVisualStyleBackColor = True
        '
        'ElsePrintVal
        '
        Me.ElsePrintVal.AutoSize = True
        Me.ElsePrintVal.Location = New System.Drawing.Point(290, 195)
        Me.ElsePrintVal.Name = "ElsePrintVal"
        Me.ElsePrintVal.Size = New System.Drawing.Size(15, 14)
        Me.ElsePrintVal.TabIndex = 7
        Me.ElsePrintVal.UseVisualStyleBackColor = True
        '
        'LastPriceUnitVal
        '
        Me.LastPriceUnitVal.Enabled = False
        Me.LastPriceUnitVal.FormattingEnabled = True
        Me.LastPriceUnitVal.Location = New System.Drawing.Point(32, 605)
        Me.LastPriceUnitVal.Name = "LastPriceUnitVal"
        Me.LastPriceUnitVal.Size = New System.Drawing.Size(131, 21)
        Me.LastPriceUnitVal.TabIndex = 119
        Me.LastPriceUnitVal.TabStop = False
        '
        'PriceUnitVal
        '
        Me.PriceUnitVal.FormattingEnabled = True
        Me.PriceUnitVal.Location = New System.Drawing.Point(241, 605)
        Me.PriceUnitVal.Name = "PriceUnitVal"
        Me.PriceUnitVal.Size = New System.Drawing.Size(120, 21)
        Me.PriceUnitVal.TabIndex = 25
        '
        'PriceUnitButt
        '
        Me.PriceUnitButt.Location = New System.Drawing.Point(397, 603)
        Me.PriceUnitButt.Name = "PriceUnitButt"
        Me.PriceUnitButt.Size = New System.Drawing.Size(111, 23)
        Me.PriceUnitButt.TabIndex = 117
        Me.PriceUnitButt.TabStop = False
        Me.PriceUnitButt.Text = "PriceUnit"
        Me.PriceUnitButt.UseVisualStyleBackColor = True
        '
        'LastImageNecessaryVal
        '
        Me.LastImageNecessaryVal.AutoSize = True
        Me.LastImageNecessaryVal.Enabled = False
        Me.LastImageNecessaryVal.Location = New System.Drawing.Point(93, 700)
        Me.LastImageNecessaryVal.Name = "LastImageNecessaryVal"
        Me.LastImageNecessaryVal.Size = New System.Drawing.Size(15, 14)
        Me.LastImageNecessaryVal.TabIndex = 122
        Me.LastImageNecessaryVal.TabStop = False
        Me.LastImageNecessaryVal.UseVisualStyleBackColor = True
        '
        'ImageNecessaryButt
        '
        Me.ImageNecessaryButt.Location = New System.Drawing.Point(397, 695)
        Me.ImageNecessaryButt.Name = "ImageNecessaryButt"
        Me.ImageNecessaryButt.Size = New System.Drawing.Size(111, 23)
        Me.ImageNecessaryButt.TabIndex = 121
        Me.ImageNecessaryButt.TabStop = False
        Me.ImageNecessaryButt.Text = "ImageNecessary"
        Me.ImageNecessaryButt.UseVisualStyleBackColor = True
        '
        'ImageNecessaryVal
        '
        Me.ImageNecessaryVal.AutoSize = True
        Me.ImageNecessaryVal.Location = New System.Drawing.Point(290, 700)
        Me.ImageNecessaryVal.Name = "ImageNecessaryVal"
        Me.ImageNecessaryVal.Size = New System.Drawing.Size(15, 14)
        Me.ImageNecessaryVal.TabIndex = 28
        Me.ImageNecessaryVal.UseVisualStyleBackColor = True
        '
        'LastPrintTypeVal
        '
        Me.LastPrintTypeVal.Enabled = False
        Me.LastPrintTypeVal.FormattingEnabled = True
        Me.LastPrintTypeVal.Location = New System.Drawing.Point(32, 490)
        Me.LastPrintTypeVal.Name = "LastPrintTypeVal"
        Me.LastPrintTypeVal.Size = New System.Drawing.Size(131, 21)
        Me.LastPrintTypeVal.TabIndex = 125
        Me.LastPrintTypeVal.TabStop = False
        '
        'PrintTypeVal
        '
        Me.PrintTypeVal.FormattingEnabled = True
        Me.PrintTypeVal.Location = New System.Drawing.Point(241, 490)
        Me.PrintTypeVal.Name = "PrintTypeVal"
        Me.PrintTypeVal.Size = New System.Drawing.Size(120, 21)
        Me.PrintTypeVal.TabIndex = 20
        '
        'PrintTypeButt
        '
        Me.PrintTypeButt.Location = New System.Drawing.Point(397, 488)
        Me.PrintTypeButt.Name = "PrintTypeButt"
        Me.PrintTypeButt.Size = New System.Drawing.Size(111, 23)
        Me.PrintTypeButt.TabIndex = 123
        Me.PrintTypeButt.TabStop = False
        Me.PrintTypeButt.Text = "PrintType"
        Me.PrintTypeButt.UseVisualStyleBackColor = True
        '
        'LastPhoneVal
        '
        Me.LastPhoneVal.AutoSize = True
        Me.LastPhoneVal.Enabled = False
        Me.LastPhoneVal.Location = New System.Drawing.Point(93, 861)
        Me.LastPhoneVal.Name = "LastPhoneVal"
        Me.LastPhoneVal.Size = New System.Drawing.Size(15, 14)
        Me.LastPhoneVal.TabIndex = 128
        Me.LastPhoneVal.TabStop = False
        Me.LastPhoneVal.UseVisualStyleBackColor = True
        '
        'PhoneVal
        '
        Me.PhoneVal.AutoSize = True
        Me.PhoneVal.Location = New System.Drawing.Point(290, 861)
        Me.PhoneVal.Name = "PhoneVal"
        Me.PhoneVal.Size = New System.Drawing.Size(15, 14)
        Me.PhoneVal.TabIndex = 35
        Me.PhoneVal.UseVisualStyleBackColor = True
        '
        'PhoneButt
        '
        Me.PhoneButt.Location = New System.Drawing.Point(397, 856)
        Me.PhoneButt.Name = "PhoneButt"
        Me.PhoneButt.Size = New System.Drawing.Size(111, 23)
        Me.PhoneButt.TabIndex = 126
        Me.PhoneButt.TabStop = False
        Me.PhoneButt.Text = "Phone"
        Me.PhoneButt.UseVisualStyleBackColor = True
        '
        'LastTestStatusVal
        '
        Me.LastTestStatusVal.AutoSize = True
        Me.LastTestStatusVal.Enabled = False
        Me.LastTestStatusVal.Location = New System.Drawing.Point(93, 219)
        Me.LastTestStatusVal.Name = "LastTestStatusVal"
        Me.LastTestStatusVal.Size = New System.Drawing.Size(15, 14)
        Me.LastTestStatusVal.TabIndex = 131
        Me.LastTestStatusVal.TabStop = False
        Me.LastTestStatusVal.UseVisualStyleBackColor = True
        '
        'TestStatusVal
        '
        Me.TestStatusVal.AutoSize = True
        Me.TestStatusVal.Location = New System.Drawing.Point(290, 219)
        Me.TestStatusVal.Name = "TestStatusVal"
        Me.TestStatusVal.Size = New System.Drawing.Size(15, 14)
        Me.TestStatusVal.TabIndex = 8
        Me.TestStatusVal.UseVisualStyleBackColor = True
        '
        'TestStatusButt
        '
        Me.TestStatusButt.Location = New System.Drawing.Point(397, 214)
        Me.TestStatusButt.Name = "TestStatusButt"
        Me.TestStatusButt.Size = New System.Drawing.Size(111, 23)
        Me.TestStatusButt.TabIndex = 129
        Me.TestStatusButt.TabStop = False
        Me.TestStatusButt.Text = "TestStatus"
        Me.TestStatusButt.UseVisualStyleBackColor = True
        '
        'LastKioskPrintVal
        '
        Me.LastKioskPrintVal.AutoSize = True
        Me.LastKioskPrintVal.Enabled = False
        Me.LastKioskPrintVal.Location = New System.Drawing.Point(93, 172)
        Me.LastKioskPrintVal.Name = "LastKioskPrintVal"
        Me.LastKioskPrintVal.Size = New System.Drawing.Size(15, 14)
        Me.LastKioskPrintVal.TabIndex = 134
        Me.LastKioskPrintVal.TabStop = False
        Me.LastKioskPrintVal.UseVisualStyleBackColor = True
        '
        'KioskPrintVal
        '
        Me.KioskPrintVal.AutoSize = True
        Me.KioskPrintVal.Location = New System.Drawing.Point(290, 172)
        Me.KioskPrintVal.Name = "KioskPrintVal"
        Me.KioskPrintVal.Size = New System.Drawing.Size(15, 14)
        Me.KioskPrintVal.TabIndex = 6
        Me.KioskPrintVal.UseVisualStyleBackColor = True
        '
        'KioskPrintButt
        '
        Me.KioskPrintButt.Location = New System.Drawing.Point(397, 167)
        Me.KioskPrintButt.Name = "KioskPrintButt"
        Me.KioskPrintButt.Size = New System.Drawing.Size(111, 23)
        Me.KioskPrintButt.TabIndex = 133
        Me.KioskPrintButt.TabStop = False
        Me.KioskPrintButt.Text = "KioskPrint"
        Me.KioskPrintButt.UseVisualStyleBackColor = True
        '
        'LanguageButt
        '
        Me.LanguageButt.Location = New System.Drawing.Point(397, 649)
        Me.LanguageButt.Name = "LanguageButt"
        Me.LanguageButt.Size = New System.Drawing.Size(111, 23)
        Me.LanguageButt.TabIndex = 136
        Me.LanguageButt.TabStop = False
        Me.LanguageButt.Text = "Multy Language"
        Me.LanguageButt.UseVisualStyleBackColor = True
        '
        'LastLanguageVal
        '
        Me.LastLanguageVal.AutoSize = True
        Me.LastLanguageVal.Enabled = False
        Me.LastLanguageVal.Location = New System.Drawing.Point(93, 655)
        Me.LastLanguageVal.Name = "LastLanguageVal"
        Me.LastLanguageVal.Size = New System.Drawing.Size(15, 14)
        Me.LastLanguageVal.TabIndex = 138
        Me.LastLanguageVal.TabStop = False
        Me.LastLanguageVal.UseVisualStyleBackColor = True
        '
        'LanguageVal
        '
        Me.LanguageVal.AutoSize = True
        Me.LanguageVal.Location = New System.Drawing.Point(290, 655)
        Me.LanguageVal.Name = "LanguageVal"
        Me.LanguageVal.Size = New System.Drawing.Size(15, 14)
        Me.LanguageVal.TabIndex = 27
        Me.LanguageVal.UseVisualStyleBackColor = True
        '
        'LastBarcodeOrGoodIDVal
        '
        Me.LastBarcodeOrGoodIDVal.Enabled = False
        Me.LastBarcodeOrGoodIDVal.FormattingEnabled = True
        Me.LastBarcodeOrGoodIDVal.Items.AddRange(New Object() {"Barcode", "GoodID", "Select"})
        Me.LastBarcodeOrGoodIDVal.Location = New System.Drawing.Point(32, 628)
        Me.LastBarcodeOrGoodIDVal.Name = "LastBarcodeOrGoodIDVal"
        Me.LastBarcodeOrGoodIDVal.Size = New System.Drawing.Size(131, 21)
        Me.LastBarcodeOrGoodIDVal.TabIndex = 141
        Me.LastBarcodeOrGoodIDVal.TabStop = False
        '
        'BarcodeOrGoodIDVal
        '
        Me.BarcodeOrGoodIDVal.FormattingEnabled = True
        Me.BarcodeOrGoodIDVal.Items.AddRange(New Object() {"Barcode", "GoodID", "Select"})
        Me.BarcodeOrGoodIDVal.Location = New System.Drawing.Point(241, 628)
        Me.BarcodeOrGoodIDVal.Name = "BarcodeOrGoodIDVal"
        Me.BarcodeOrGoodIDVal.Size = New System.Drawing.Size(120, 21)
        Me.BarcodeOrGoodIDVal.TabIndex = 26
        '
        'BarcodeOrGoodIDButt
        '
        Me.BarcodeOrGoodIDButt.Location = New System.Drawing.Point(397, 626)
        Me.BarcodeOrGoodIDButt.Name = "BarcodeOrGoodIDButt"
        Me.BarcodeOrGoodIDButt.Size = New System.Drawing.Size(111, 23)
        Me.BarcodeOrGoodIDButt.TabIndex = 140
        Me.BarcodeOrGoodIDButt.TabStop = False
        Me.BarcodeOrGoodIDButt.Text = "Barcode/ID/Sel"
        Me.BarcodeOrGoodIDButt.UseVisualStyleBackColor = True
        '
        'LastStoreIDVal
        '
        Me.LastStoreIDVal.Enabled = False
        Me.LastStoreIDVal.Location = New System.Drawing.Point(60, 401)
        Me.LastStoreIDVal.Name = "LastStoreIDVal"
        Me.LastStoreIDVal.ReadOnly = True
        Me.LastStoreIDVal.Size = New System.Drawing.Size(48, 20)
        Me.LastStoreIDVal.TabIndex = 144
        Me.LastStoreIDVal.TabStop = False
        Me.LastStoreIDVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LastStoreIDVal.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.LastStoreIDVal.Visible = False
        '
        'StoreIDVal
        '
        Me.StoreIDVal.Location = New System.Drawing.Point(270, 401)
        Me.StoreIDVal.Name = "StoreIDVal"
        Me.StoreIDVal.Size = New System.Drawing.Size(48, 20)
        Me.StoreIDVal.TabIndex = 142
        Me.StoreIDVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.StoreIDVal.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.StoreIDVal.Visible = False
        '
        'StoreIDButt
        '
        Me.StoreIDButt.Location = New System.Drawing.Point(397, 398)
        Me.StoreIDButt.Name = "StoreIDButt"
        Me.StoreIDButt.Size = New System.Drawing.Size(111, 23)
        Me.StoreIDButt.TabIndex = 143
        Me.StoreIDButt.TabStop = False
        Me.StoreIDButt.Text = "StoreID"
        Me.StoreIDButt.UseVisualStyleBackColor = True
        Me.StoreIDButt.Visible = False
        '
        'LastMelliCodeVal
        '
        Me.LastMelliCodeVal.AutoSize = True
        Me.LastMelliCodeVal.Enabled = False
        Me.LastMelliCodeVal.Location = New System.Drawing.Point(93, 885)
        Me.LastMelliCodeVal.Name = "LastMelliCodeVal"
        Me.LastMelliCodeVal.Size = New System.Drawing.Size(15, 14)
        Me.LastMelliCodeVal.TabIndex = 147
        Me.LastMelliCodeVal.TabStop = False
        Me.LastMelliCodeVal.UseVisualStyleBackColor = True
        '
        'MelliCodeVal
        '
        Me.MelliCodeVal.AutoSize = True
        Me.MelliCodeVal.Location = New System.Drawing.Point(290, 885)
        Me.MelliCodeVal.Name = "MelliCodeVal"
        Me.MelliCodeVal.Size = New System.Drawing.Size(15, 14)
        Me.MelliCodeVal.TabIndex = 36
        Me.MelliCodeVal.UseVisualStyleBackColor = True
        '
        'MelliCodeButt
        '
        Me.MelliCodeButt.Location = New System.Drawing.Point(397, 880)
        Me.MelliCodeButt.Name = "MelliCodeButt"
        Me.MelliCodeButt.Size = New System.Drawing.Size(111, 23)
        Me.MelliCodeButt.TabIndex = 146
        Me.MelliCodeButt.TabStop = False
        Me.MelliCodeButt.Text = "MelliCode"
        Me.MelliCodeButt.UseVisualStyleBackColor = True
        '
        'LastBonEnabledVal
        '
        Me.LastBonEnabledVal.AutoSize = True
        Me.LastBonEnabledVal.Enabled = False
        Me.LastBonEnabledVal.Location = New System.Drawing.Point(93, 815)
        Me.LastBonEnabledVal.Name = "LastBonEnabledVal"
        Me.LastBonEnabledVal.Size = New System.Drawing.Size(15, 14)
        Me.LastBonEnabledVal.TabIndex = 150
        Me.LastBonEnabledVal.TabStop = False
        Me.LastBonEnabledVal.UseVisualStyleBackColor = True
        '
        'BonEnabledVal
        '
        Me.BonEnabledVal.AutoSize = True
        Me.BonEnabledVal.Location = New System.Drawing.Point(290, 815)
        Me.BonEnabledVal.Name = "BonEnabledVal"
        Me.BonEnabledVal.Size = New System.Drawing.Size(15, 14)
        Me.BonEnabledVal.TabIndex = 33
        Me.BonEnabledVal.UseVisualStyleBackColor = True
        '
        'BonEnabledButt
        '
        Me.BonEnabledButt.Location = New System.Drawing.Point(397, 810)
        Me.BonEnabledButt.Name = "BonEnabledButt"
        Me.BonEnabledButt.Size = New System.Drawing.Size(111, 23)
        Me.BonEnabledButt.TabIndex = 149
        Me.BonEnabledButt.TabStop = False
        Me.BonEnabledButt.Text = "BonEnabled"
        Me.BonEnabledButt.UseVisualStyleBackColor = True
        '
        'LastCreditEnabledVal
        '
        Me.LastCreditEnabledVal.AutoSize = True
        Me.LastCreditEnabledVal.Enabled = False
        Me.LastCreditEnabledVal.Location = New System.Drawing.Point(93, 838)
        Me.LastCreditEnabledVal.Name = "LastCreditEnabledVal"
        Me.LastCreditEnabledVal.Size = New System.Drawing.Size(15, 14)
        Me.LastCreditEnabledVal.TabIndex = 153
        Me.LastCreditEnabledVal.TabStop = False
        Me.LastCreditEnabledVal.UseVisualStyleBackColor = True
        '
        'CreditEnabledVal
        '
        Me.CreditEnabledVal.AutoSize = True
        Me.CreditEnabledVal.Location = New System.Drawing.Point(290, 838)
        Me.CreditEnabledVal.Name = "CreditEnabledVal"
        Me.CreditEnabledVal.Size = New System.Drawing.Size(15, 14)
        Me.CreditEnabledVal.TabIndex = 34
        Me.CreditEnabledVal.UseVisualStyleBackColor = True
        '
        'CreditEnabledButt
        '
        Me.CreditEnabledButt.Location = New System.Drawing.Point(397, 833)
        Me.CreditEnabledButt.Name = "CreditEnabledButt"
        Me.CreditEnabledButt.Size = New System.Drawing.Size(111, 23)
        Me.CreditEnabledButt.TabIndex = 152
        Me.CreditEnabledButt.TabStop = False
        Me.CreditEnabledButt.Text = "CreditEnabled"
        Me.CreditEnabledButt.UseVisualStyleBackColor = True
        '
        'PartnerComButt
        '
        Me.PartnerComButt.Location = New System.Drawing.Point(397, 928)
        Me.PartnerComButt.Name = "PartnerComButt"
        Me.PartnerComButt.Size = New System.Drawing.Size(111, 23)
        Me.PartnerComButt.TabIndex = 155
        Me.PartnerComButt.TabStop = False
        Me.PartnerComButt.Text = "PartnerCom"
        Me.PartnerComButt.UseVisualStyleBackColor = True
        '
        'LastAmountCheckingVal
        '
        Me.LastAmountCheckingVal.AutoSize = True
        Me.LastAmountCheckingVal.Enabled = False
        Me.LastAmountCheckingVal.Location = New System.Drawing.Point(93, 957)
        Me.LastAmountCheckingVal.Name = "LastAmountCheckingVal"
        Me.LastAmountCheckingVal.Size = New System.Drawing.Size(15, 14)
        Me.LastAmountCheckingVal.TabIndex = 159
        Me.LastAmountCheckingVal.TabStop = False
        Me.LastAmountCheckingVal.UseVisualStyleBackColor = True
        '
        'AmountCheckingVal
        '
        Me.AmountCheckingVal.AutoSize = True
        Me.AmountCheckingVal.Location = New System.Drawing.Point(290, 957)
        Me.AmountCheckingVal.Name = "AmountCheckingVal"
        Me.AmountCheckingVal.Size = New System.Drawing.Size(15, 14)
        Me.AmountCheckingVal.TabIndex = 39
        Me.AmountCheckingVal.UseVisualStyleBackColor = True
        '
        'AmountCheckingButt
        '
        Me.AmountCheckingButt.Location = New System.Drawing.Point(397, 952)
        Me.AmountCheckingButt.Name = "AmountCheckingButt"
        Me.AmountCheckingButt.Size = New System.Drawing.Size(111, 23)
        Me.AmountCheckingButt.TabIndex = 158
        Me.AmountCheckingButt.TabStop = False
        Me.AmountCheckingButt.Text = "AmountChecking"
        Me.AmountCheckingButt.UseVisualStyleBackColor = True
        '
        'LastGetGuestNumberVal
        '
        Me.LastGetGuestNumberVal.AutoSize = True
        Me.LastGetGuestNumberVal.Enabled = False
        Me.LastGetGuestNumberVal.Location = New System.Drawing.Point(93, 981)
        Me.LastGetGuestNumberVal.Name = "LastGetGuestNumberVal"
        Me.LastGetGuestNumberVal.Size = New System.Drawing.Size(15, 14)
        Me.LastGetGuestNumberVal.TabIndex = 162
        Me.LastGetGuestNumberVal.TabStop = False
        Me.LastGetGuestNumberVal.UseVisualStyleBackColor = True
        '
        'GetGuestNumberVal
        '
        Me.GetGuestNumberVal.AutoSize = True
        Me.GetGuestNumberVal.Location = New System.Drawing.Point(290, 981)
        Me.GetGuestNumberVal.Name = "GetGuestNumberVal"
        Me.GetGuestNumberVal.Size = New System.Drawing.Size(15, 14)
        Me.GetGuestNumberVal.TabIndex = 40
        Me.GetGuestNumberVal.UseVisualStyleBackColor = True
        '
        'GetGuestNumberButt
        '
        Me.GetGuestNumberButt.Location = New System.Drawing.Point(397, 976)
        Me.GetGuestNumberButt.Name = "GetGuestNumberButt"
        Me.GetGuestNumberButt.Size = New System.Drawing.Size(111, 23)
        Me.GetGuestNumberButt.TabIndex = 161
        Me.GetGuestNumberButt.TabStop = False
        Me.GetGuestNumberButt.Text = "GetGuestNumber"
        Me.GetGuestNumberButt.UseVisualStyleBackColor = True
        '
        'LastExibitionModeVal
        '
        Me.LastExibitionModeVal.AutoSize = True
        Me.LastExibitionModeVal.Enabled = False
        Me.LastExibitionModeVal.Location = New System.Drawing.Point(93, 1005)
        Me.LastExibitionModeVal.Name = "LastExibitionModeVal"
        Me.LastExibitionModeVal.Size = New System.Drawing.Size(15, 14)
        Me.LastExibitionModeVal.TabIndex = 165
        Me.LastExibitionModeVal.TabStop = False
        Me.LastExibitionModeVal.UseVisualStyleBackColor = True
        '
        'ExibitionModeVal
        '
        Me.ExibitionModeVal.AutoSize = True
        Me.ExibitionModeVal.Location = New System.Drawing.Point(290, 1005)
        Me.ExibitionModeVal.Name = "ExibitionModeVal"
        Me.ExibitionModeVal.Size = New System.Drawing.Size(15, 14)
        Me.ExibitionModeVal.TabIndex = 163
        Me.ExibitionModeVal.UseVisualStyleBackColor = True
        '
        'ExibitionModeButt
        '
        Me.ExibitionModeButt.Location = New System.Drawing.Point(397, 1000)
        Me.ExibitionModeButt.Name = "ExibitionModeButt"
        Me.ExibitionModeButt.Size = New System.Drawing.Size(111, 23)
        Me.ExibitionModeButt.TabIndex = 164
        Me.ExibitionModeButt.TabStop = False
        Me.ExibitionModeButt.Text = "Exibition Mode"
        Me.ExibitionModeButt.UseVisualStyleBackColor = True
        '
        'LastWeightModeVal
        '
        Me.LastWeightModeVal.Enabled = False
        Me.LastWeightModeVal.FormattingEnabled = True
        Me.LastWeightModeVal.Items.AddRange(New Object() {"M Type", "C Type", "Z Type"})
        Me.LastWeightModeVal.Location = New System.Drawing.Point(32, 513)
        Me.LastWeightModeVal.Name = "LastWeightModeVal"
        Me.LastWeightModeVal.Size = New System.Drawing.Size(131, 21)
        Me.LastWeightModeVal.TabIndex = 168
        Me.LastWeightModeVal.TabStop = False
        '
        'WeightModeVal
        '
        Me.WeightModeVal.FormattingEnabled = True
        Me.WeightModeVal.Items.AddRange(New Object() {"M Type", "C Type", "Z Type"})
        Me.WeightModeVal.Location = New System.Drawing.Point(241, 513)
        Me.WeightModeVal.Name = "WeightModeVal"
        Me.WeightModeVal.Size = New System.Drawing.Size(120, 21)
        Me.WeightModeVal.TabIndex = 21
        '
        'WeightModeButt
        '
        Me.WeightModeButt.Location = New System.Drawing.Point(397, 511)
        Me.WeightModeButt.Name = "WeightModeButt"
        Me.WeightModeButt.Size = New System.Drawing.Size(111, 23)
        Me.WeightModeButt.TabIndex = 167
        Me.WeightModeButt.TabStop = False
        Me.WeightModeButt.Text = "Weight Mode"
        Me.WeightModeButt.UseVisualStyleBackColor = True
        '
        'LastCashEnabledVal
        '
        Me.LastCashEnabledVal.Enabled = False
        Me.LastCashEnabledVal.FormattingEnabled = True
        Me.LastCashEnabledVal.Items.AddRange(New Object() {"Barcode", "GoodID"})
        Me.LastCashEnabledVal.Location = New System.Drawing.Point(33, 766)
        Me.LastCashEnabledVal.Name = "LastCashEnabledVal"
        Me.LastCashEnabledVal.Size = New System.Drawing.Size(131, 21)
        Me.LastCashEnabledVal.TabIndex = 170
        Me.LastCashEnabledVal.TabStop = False
        '
        'CashEnabledVal
        '
        Me.CashEnabledVal.FormattingEnabled = True
        Me.CashEnabledVal.Items.AddRange(New Object() {"Barcode", "GoodID"})
        Me.CashEnabledVal.Location = New System.Drawing.Point(242, 766)
        Me.CashEnabledVal.Name = "CashEnabledVal"
        Me.CashEnabledVal.Size = New System.Drawing.Size(120, 21)
        Me.CashEnabledVal.TabIndex = 31
        '
        'LastPOSEnabledVal
        '
        Me.LastPOSEnabledVal.Enabled = False
        Me.LastPOSEnabledVal.FormattingEnabled = True
        Me.LastPOSEnabledVal.Items.AddRange(New Object() {"Barcode", "GoodID"})
        Me.LastPOSEnabledVal.Location = New System.Drawing.Point(33, 789)
        Me.LastPOSEnabledVal.Name = "LastPOSEnabledVal"
        Me.LastPOSEnabledVal.Size = New System.Drawing.Size(131, 21)
        Me.LastPOSEnabledVal.TabIndex = 172
        Me.LastPOSEnabledVal.TabStop = False
        '
        'POSEnabledVal
        '
        Me.POSEnabledVal.FormattingEnabled = True
        Me.POSEnabledVal.Items.AddRange(New Object() {"Barcode", "GoodID"})
        Me.POSEnabledVal.Location = New System.Drawing.Point(242, 789)
        Me.POSEnabledVal.Name = "POSEnabledVal"
        Me.POSEnabledVal.Size = New System.Drawing.Size(120, 21)
        Me.POSEnabledVal.TabIndex = 32
        '
        'LastGetTableNumberVal
        '
        Me.LastGetTableNumberVal.AutoSize = True
        Me.LastGetTableNumberVal.Enabled = False
        Me.LastGetTableNumberVal.Location = New System.Drawing.Point(93, 909)
        Me.LastGetTableNumberVal.Name = "LastGetTableNumberVal"
        Me.LastGetTableNumberVal.Size = New System.Drawing.Size(15, 14)
        Me.LastGetTableNumberVal.TabIndex = 175
        Me.LastGetTableNumberVal.TabStop = False
        Me.LastGetTableNumberVal.UseVisualStyleBackColor = True
        '
        'GetTableNumberVal
        '
        Me.GetTableNumberVal.AutoSize = True
        Me.GetTableNumberVal.Location = New System.Drawing.Point(290, 909)
        Me.GetTableNumberVal.Name = "GetTableNumberVal"
        Me.GetTableNumberVal.Size = New System.Drawing.Size(15, 14)
        Me.GetTableNumberVal.TabIndex = 37
        Me.GetTableNumberVal.UseVisualStyleBackColor = True
        '
        'GetTableNumberButt
        '
        Me.GetTableNumberButt.Location = New System.Drawing.Point(397, 904)
        Me.GetTableNumberButt.Name = "GetTableNumberButt"
        Me.GetTableNumberButt.Size = New System.Drawing.Size(111, 23)
        Me.GetTableNumberButt.TabIndex = 174
        Me.GetTableNumberButt.TabStop = False
        Me.GetTableNumberButt.Text = "GetTable/PagerNumber"
        Me.GetTableNumberButt.UseVisualStyleBackColor = True
        '
        'LastPartnerComVal
        '
        Me.LastPartnerComVal.Enabled = False
        Me.LastPartnerComVal.FormattingEnabled = True
        Me.LastPartnerComVal.Items.AddRange(New Object() {"Non", "Arya", "Niku", "Sina", "Nira", "Hamsafar", "Jonoub", "Gheshm", "TeleKish", "TebPardaz", "Tarashe", "Rayavaran", "MashhadMS", "Safar724", "Rozaneh", "Peyvand", "MicroAfzar"})
        Me.LastPartnerComVal.Location = New System.Drawing.Point(32, 930)
        Me.LastPartnerComVal.Name = "LastPartnerComVal"
        Me.LastPartnerComVal.Size = New System.Drawing.Size(131, 21)
        Me.LastPartnerComVal.TabIndex = 177
        Me.LastPartnerComVal.TabStop = False
        '
        'PartnerComVal
        '
        Me.PartnerComVal.FormattingEnabled = True
        Me.PartnerComVal.Items.AddRange(New Object() {"Non", "Arya", "Niku", "Sina", "Nira", "Hamsafar", "Jonoub", "Gheshm", "TeleKish", "TebPardaz", "Tarashe", "Rayavaran", "MashhadMS", "Safar724", "Rozaneh", "Peyvand", "MicroAfzar"})
        Me.PartnerComVal.Location = New System.Drawing.Point(241, 930)
        Me.PartnerComVal.Name = "PartnerComVal"
        Me.PartnerComVal.Size = New System.Drawing.Size(120, 21)
        Me.PartnerComVal.TabIndex = 28
        '
        'LastGetLogVal
        '
        Me.LastGetLogVal.AutoSize = True
        Me.LastGetLogVal.Enabled = False
        Me.LastGetLogVal.Location = New System.Drawing.Point(93, 288)
        Me.LastGetLogVal.Name = "LastGetLogVal"
        Me.LastGetLogVal.Size = New System.Drawing.Size(15, 14)
        Me.LastGetLogVal.TabIndex = 180
        Me.LastGetLogVal.TabStop = False
        Me.LastGetLogVal.UseVisualStyleBackColor = True
        '
        'GetLogVal
        '
        Me.GetLogVal.AutoSize = True
        Me.GetLogVal.Location = New System.Drawing.Point(290, 288)
        Me.GetLogVal.Name = "GetLogVal"
        Me.GetLogVal.Size = New System.Drawing.Size(15, 14)
        Me.GetLogVal.TabIndex = 11
        Me.GetLogVal.UseVisualStyleBackColor = True
        '
        'GetLogButt
        '
        Me.GetLogButt.Location = New System.Drawing.Point(397, 283)
        Me.GetLogButt.Name = "GetLogButt"
        Me.GetLogButt.Size = New System.Drawing.Size(111, 23)
        Me.GetLogButt.TabIndex = 179
        Me.GetLogButt.TabStop = False
        Me.GetLogButt.Text = "Get Log"
        Me.GetLogButt.UseVisualStyleBackColor = True
        '
        'LastPOSTestVal
        '
        Me.LastPOSTestVal.AutoSize = True
        Me.LastPOSTestVal.Enabled = False
        Me.LastPOSTestVal.Location = New System.Drawing.Point(93, 311)
        Me.LastPOSTestVal.Name = "LastPOSTestVal"
        Me.LastPOSTestVal.Size = New System.Drawing.Size(15, 14)
        Me.LastPOSTestVal.TabIndex = 183
        Me.LastPOSTestVal.TabStop = False
        Me.LastPOSTestVal.UseVisualStyleBackColor = True
        '
        'POSTestVal
        '
        Me.POSTestVal.AutoSize = True
        Me.POSTestVal.Location = New System.Drawing.Point(290, 311)
        Me.POSTestVal.Name = "POSTestVal"
        Me.POSTestVal.Size = New System.Drawing.Size(15, 14)
        Me.POSTestVal.TabIndex = 12
        Me.POSTestVal.UseVisualStyleBackColor = True
        '
        'POSTestButt
        '
        Me.POSTestButt.Location = New System.Drawing.Point(397, 306)
        Me.POSTestButt.Name = "POSTestButt"
        Me.POSTestButt.Size = New System.Drawing.Size(111, 23)
        Me.POSTestButt.TabIndex = 182
        Me.POSTestButt.TabStop = False
        Me.POSTestButt.Text = "POS Test"
        Me.POSTestButt.UseVisualStyleBackColor = True
        '
        'LastTrailVal
        '
        Me.LastTrailVal.AutoSize = True
        Me.LastTrailVal.Enabled = False
        Me.LastTrailVal.Location = New System.Drawing.Point(93, 357)
        Me.LastTrailVal.Name = "LastTrailVal"
        Me.LastTrailVal.Size = New System.Drawing.Size(15, 14)
        Me.LastTrailVal.TabIndex = 186
        Me.LastTrailVal.TabStop = False
        Me.LastTrailVal.UseVisualStyleBackColor = True
        '
        'TrailVal
        '
        Me.TrailVal.AutoSize = True
        Me.TrailVal.Location = New System.Drawing.Point(290, 357)
        Me.TrailVal.Name = "TrailVal"
        Me.TrailVal.Size = New System.Drawing.Size(15, 14)
        Me.TrailVal.TabIndex = 13
        Me.TrailVal.UseVisualStyleBackColor = True
        '
        'TrailButt
        '
        Me.TrailButt.Location = New System.Drawing.Point(397, 352)
        Me.TrailButt.Name = "TrailButt"
        Me.TrailButt.Size = New System.Drawing.Size(111, 23)
        Me.TrailButt.TabIndex = 185
        Me.TrailButt.TabStop = False
        Me.TrailButt.Text = "Trail"
        Me.TrailButt.UseVisualStyleBackColor = True
        '
        'IngredientCheckBox
        '
        Me.IngredientCheckBox.AutoSize = True
        Me.IngredientCheckBox.Location = New System.Drawing.Point(522, 155)
        Me.IngredientCheckBox.Name = "CBIngredient"
        Me.IngredientCheckBox.Size = New System.Drawing.Size(73, 17)
        Me.IngredientCheckBox.TabIndex = 188
        Me.IngredientCheckBox.Text = "Ingredient"
        Me.IngredientCheckBox.UseVisualStyleBackColor = True
        '
        'BespokenCheckBox
        '
        Me.BespokenCheckBox.AutoSize = True
        Me.BespokenCheckBox.Location = New System.Drawing.Point(522, 178)
        Me.BespokenCheckBox.Name = "CBBespoken"
        Me.BespokenCheckBox.Size = New System.Drawing.Size(74, 17)
        Me.BespokenCheckBox.TabIndex = 189
        Me.BespokenCheckBox.Text = "Bespoken"
        Me.BespokenCheckBox.UseVisualStyleBackColor = True
        '
        'TabletCheckBox
        '
        Me.TabletCheckBox.AutoSize = True
        Me.TabletCheckBox.Location = New System.Drawing.Point(522, 201)
        Me.TabletCheckBox.Name = "CBTablet"
        Me.TabletCheckBox.Size = New System.Drawing.Size(56, 17)
        Me.TabletCheckBox.TabIndex = 190
        Me.TabletCheckBox.Text = "Tablet"
        Me.TabletCheckBox.UseVisualStyleBackColor = True
        '
        'GoodCheckBox
        '
        Me.GoodCheckBox.AutoSize = True
        Me.GoodCheckBox.Location = New System.Drawing.Point(522, 224)
        Me.GoodCheckBox.Name = "CBGood"
        Me.GoodCheckBox.Size = New System.Drawing.Size(52, 17)
        Me.GoodCheckBox.TabIndex = 191
        Me.GoodCheckBox.Text = "Good"
        Me.GoodCheckBox.UseVisualStyleBackColor = True
        '
        'OrderingCheckBox
        '
        Me.OrderingCheckBox.AutoSize = True
        Me.OrderingCheckBox.Location = New System.Drawing.Point(522, 247)
        Me.OrderingCheckBox.Name = "CBOrdering"
        Me.OrderingCheckBox.Size = New System.Drawing.Size(66, 17)
        Me.OrderingCheckBox.TabIndex = 192
        Me.OrderingCheckBox.Text = "Ordering"
        Me.OrderingCheckBox.UseVisualStyleBackColor = True
        '
        'LastNewVerificationVal
        '
        Me.LastNewVerificationVal.AutoSize = True
        Me.LastNewVerificationVal.Enabled = False
        Me.LastNewVerificationVal.Location = New System.Drawing.Point(93, 334)
        Me.LastNewVerificationVal.Name = "LastNewVerificationVal"
        Me.LastNewVerificationVal.Size = New System.Drawing.Size(15, 14)
        Me.LastNewVerificationVal.TabIndex = 195
        Me.LastNewVerificationVal.TabStop = False
        Me.LastNewVerificationVal.UseVisualStyleBackColor = True
        '
        'NewVerificationVal
        '
        Me.NewVerificationVal.AutoSize = True
        Me.NewVerificationVal.Location = New System.Drawing.Point(290, 334)
        Me.NewVerificationVal.Name = "NewVerificationVal"
        Me.NewVerificationVal.Size = New System.Drawing.Size(15, 14)
        Me.NewVerificationVal.TabIndex = 13
        Me.NewVerificationVal.UseVisualStyleBackColor = True
        '
        'NewVerificationButt
        '
        Me.NewVerificationButt.Location = New System.Drawing.Point(397, 329)
        Me.NewVerificationButt.Name = "NewVerificationButt"
        Me.NewVerificationButt.Size = New System.Drawing.Size(111, 23)
        Me.NewVerificationButt.TabIndex = 194
        Me.NewVerificationButt.TabStop = False
        Me.NewVerificationButt.Text = "POS Freez"
        Me.NewVerificationButt.UseVisualStyleBackColor = True
        '
        'PayrollCheckBox
        '
        Me.PayrollCheckBox.AutoSize = True
        Me.PayrollCheckBox.Location = New System.Drawing.Point(522, 270)
        Me.PayrollCheckBox.Name = "CBPayroll"
        Me.PayrollCheckBox.Size = New System.Drawing.Size(57, 17)
        Me.PayrollCheckBox.TabIndex = 196
        Me.PayrollCheckBox.Text = "Payroll"
        Me.PayrollCheckBox.UseVisualStyleBackColor = True
        '
        'CourierCheckBox
        '
        Me.CourierCheckBox.AutoSize = True
        Me.CourierCheckBox.Location = New System.Drawing.Point(522, 293)
        Me.CourierCheckBox.Name = "CBCustomerCourier"
        Me.CourierCheckBox.Size = New System.Drawing.Size(106, 17)
        Me.CourierCheckBox.TabIndex = 197
        Me.CourierCheckBox.Text = "Customer Courier"
        Me.CourierCheckBox.UseVisualStyleBackColor = True
        '
        'SaloonCheckBox
        '
        Me.SaloonCheckBox.AutoSize = True
        Me.SaloonCheckBox.Location = New System.Drawing.Point(522, 316)
        Me.SaloonCheckBox.Name = "CBSaloonTablePager"
        Me.SaloonCheckBox.Size = New System.Drawing.Size(120, 17)
        Me.SaloonCheckBox.TabIndex = 198
        Me.SaloonCheckBox.Text = "Saloon Table Pager"
        Me.SaloonCheckBox.UseVisualStyleBackColor = True
        '
        'CbsmsCheckBox
        '
        Me.CbsmsCheckBox.AutoSize = True
        Me.CbsmsCheckBox.Location = New System.Drawing.Point(522, 339)
        Me.CbsmsCheckBox.Name = "CBSMS"
        Me.CbsmsCheckBox.Size = New System.Drawing.Size(49, 17)
        Me.CbsmsCheckBox.TabIndex = 199
        Me.CbsmsCheckBox.Text = "SMS"
        Me.CbsmsCheckBox.UseVisualStyleBackColor = True
        '
        'LastSelectedLanguageComboBox
        '
        Me.LastSelectedLanguageComboBox.Enabled = False
        Me.LastSelectedLanguageComboBox.FormattingEnabled = True
        Me.LastSelectedLanguageComboBox.Location = New System.Drawing.Point(32, 674)
        Me.LastSelectedLanguageComboBox.Name = "LastSelectedLanguageVal"
        Me.LastSelectedLanguageComboBox.Size = New System.Drawing.Size(131, 21)
        Me.LastSelectedLanguageComboBox.TabIndex = 202
        Me.LastSelectedLanguageComboBox.TabStop = False
        '
        'SelectedLanguageComboBox
        '
        Me.SelectedLanguageComboBox.FormattingEnabled = True
        Me.SelectedLanguageComboBox.Location = New System.Drawing.Point(241, 674)
        Me.SelectedLanguageComboBox.Name = "SelectedLanguageVal"
        Me.SelectedLanguageComboBox.Size = New System.Drawing.Size(120, 21)
        Me.SelectedLanguageComboBox.TabIndex = 200
        '
        'SelectedLanguageButton
        '
        Me.SelectedLanguageButton.Location = New System.Drawing.Point(397, 672)
        Me.SelectedLanguageButton.Name = "SelectedLanguageButt"
        Me.SelectedLanguageButton.Size = New System.Drawing.Size(111, 23)
        Me.SelectedLanguageButton.TabIndex = 201
        Me.SelectedLanguageButton.TabStop = False
        Me.SelectedLanguageButton.Text = "Selected Language"
        Me.SelectedLanguageButton.UseVisualStyleBackColor = True
        '
        'ChangeAppset1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(659, 741)
        Me.Controls.Add(Me.LastSelectedLanguageComboBox)
        Me.Controls.Add(Me.SelectedLanguageComboBox)
        Me.Controls.Add(Me.SelectedLanguageButton)
        Me.Controls.Add(Me.CbsmsCheckBox)
        Me.Controls.Add(Me.SaloonCheckBox)
        Me.Controls.Add(Me.CourierCheckBox)
        Me.Controls.Add(Me.PayrollCheckBox)
        Me.Controls.Add(Me.LastNewVerificationVal)
        Me.Controls.Add(Me.NewVerificationVal)
        Me.Controls.Add(Me.NewVerificationButt)
        Me.Controls.Add(Me.OrderingCheckBox)
        Me.Controls.Add(Me.GoodCheckBox)
        Me.Controls.Add(Me.TabletCheckBox)
        Me.Controls.Add(Me.BespokenCheckBox)
        Me.Controls.Add(Me.IngredientCheckBox)
        Me.Controls.Add(Me.LastTrailVal)
        Me.Controls.Add(Me.TrailVal)
        Me.Controls.Add(Me.TrailButt)
        Me.Controls.Add(Me.LastPOSTestVal)
        Me.Controls.Add(Me.POSTestVal)
        Me.Controls.Add(Me.POSTestButt)
        Me.Controls.Add(Me.LastGetLogVal)
        Me.Controls.Add(Me.GetLogVal)
        Me.Controls.Add(Me.GetLogButt)
        Me.Controls.Add(Me.LastPartnerComVal)
        Me.Controls.Add(Me.PartnerComVal)
        Me.Controls.Add(Me.LastGetTableNumberVal)
        Me.Controls.Add(Me.GetTableNumberVal)
        Me.Controls.Add(Me.GetTableNumberButt)
        Me.Controls.Add(Me.LastPOSEnabledVal)
        Me.Controls.Add(Me.POSEnabledVal)
        Me.Controls.Add(Me.LastCashEnabledVal)
        Me.Controls.Add(Me.CashEnabledVal)
        Me.Controls.Add(Me.LastWeightModeVal)
        Me.Controls.Add(Me.WeightModeVal)
        Me.Controls.Add(Me.WeightModeButt)
        Me.Controls.Add(Me.LastExibitionModeVal)
        Me.Controls.Add(Me.ExibitionModeVal)
        Me.Controls.Add(Me.ExibitionModeButt)
        Me.Controls.Add(Me.LastGetGuestNumberVal)
        Me.Controls.Add(Me.GetGuestNumberVal)
        Me.Controls.Add(Me.GetGuestNumberButt)
        Me.Controls.Add(Me.LastAmountCheckingVal)
        Me.Controls.Add(Me.AmountCheckingVal)
        Me.Controls.Add(Me.AmountCheckingButt)
        Me.Controls.Add(Me.PartnerComButt)
        Me.Controls.Add(Me.LastCreditEnabledVal)
        Me.Controls.Add(Me.CreditEnabledVal)
        Me.Controls.Add(Me.CreditEnabledButt)
        Me.Controls.Add(Me.LastBonEnabledVal)
        Me.Controls.Add(Me.BonEnabledVal)
        Me.Controls.Add(Me.BonEnabledButt)
        Me.Controls.Add(Me.LastMelliCodeVal)
        Me.Controls.Add(Me.MelliCodeVal)
        Me.Controls.Add(Me.MelliCodeButt)
        Me.Controls.Add(Me.LastStoreIDVal)
        Me.Controls.Add(Me.StoreIDButt)
        Me.Controls.Add(Me.LastBarcodeOrGoodIDVal)
        Me.Controls.Add(Me.BarcodeOrGoodIDVal)
        Me.Controls.Add(Me.BarcodeOrGoodIDButt)
        Me.Controls.Add(Me.LastLanguageVal)
        Me.Controls.Add(Me.LanguageVal)
        Me.Controls.Add(Me.LanguageButt)
        Me.Controls.Add(Me.LastKioskPrintVal)
        Me.Controls.Add(Me.KioskPrintVal)
        Me.Controls.Add(Me.KioskPrintButt)
        Me.Controls.Add(Me.LastTestStatusVal)
        Me.Controls.Add(Me.TestStatusVal)
        Me.Controls.Add(Me.TestStatusButt)
        Me.Controls.Add(Me.LastPhoneVal)
        Me.Controls.Add(Me.PhoneVal)
        Me.Controls.Add(Me.PhoneButt)
        Me.Controls.Add(Me.LastPrintTypeVal)
        Me.Controls.Add(Me.PrintTypeVal)
        Me.Controls.Add(Me.PrintTypeButt)
        Me.Controls.Add(Me.LastImageNecessaryVal)
        Me.Controls.Add(Me.ImageNecessaryButt)
        Me.Controls.Add(Me.ImageNecessaryVal)
        Me.Controls.Add(Me.LastElsePrintVal)
        Me.Controls.Add(Me.ElsePrintVal)
        Me.Controls.Add(Me.POSEnabledButt)
        Me.Controls.Add(Me.LastFastPrintVal)
        Me.Controls.Add(Me.FastPrintVal)
        Me.Controls.Add(Me.LastTouchVal)
        Me.Controls.Add(Me.TouchVal)
        Me.Controls.Add(Me.LastSMSVal)
        Me.Controls.Add(Me.SMSButt)
        Me.Controls.Add(Me.SMSVal)
        Me.Controls.Add(Me.LastWebCamVal)
        Me.Controls.Add(Me.WebCamButt)
        Me.Controls.Add(Me.WebCamVal)
        Me.Controls.Add(Me.LastPOSIPVal)
        Me.Controls.Add(Me.POSIPVal)
        Me.Controls.Add(Me.POSIPButt)
        Me.Controls.Add(Me.Touch)
        Me.Controls.Add(Me.LastLastUpdateVal)
        Me.Controls.Add(Me.LastUpdateVal)
        Me.Controls.Add(Me.LastUpdateButt)
        Me.Controls.Add(Me.FastPrint)
        Me.Controls.Add(Me.ElsePrintButt)
        Me.Controls.Add(Me.LastPrinterNameVal)
        Me.Controls.Add(Me.PrinterNameVal)
        Me.Controls.Add(Me.PrinterNameButt)
        Me.Controls.Add(Me.LastSecurityLevelVal)
        Me.Controls.Add(Me.SecurityLevelVal)
        Me.Controls.Add(Me.SecurityLevel)
        Me.Controls.Add(Me.LastPrinterIPVal)
        Me.Controls.Add(Me.PrinterIPVal)
        Me.Controls.Add(Me.PrinterIPButt)
        Me.Controls.Add(Me.LastStandByTimeIntervalVal)
        Me.Controls.Add(Me.StandByTimeIntervalVal)
        Me.Controls.Add(Me.CashEnabledButt)
        Me.Controls.Add(Me.LastBoardPortVal)
        Me.Controls.Add(Me.LastSmilingPortVal)
        Me.Controls.Add(Me.BoardPortVal)
        Me.Controls.Add(Me.SmilingPortVal)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.BrowsButt)
        Me.Controls.Add(Me.BoardPortButt)
        Me.Controls.Add(Me.SmillingPortButt)
        Me.Controls.Add(Me.LastPriceUnitVal)
        Me.Controls.Add(Me.PriceUnitVal)
        Me.Controls.Add(Me.PriceUnitButt)
        Me.Controls.Add(Me.LastDisplayTypeVal)
        Me.Controls.Add(Me.DisplayTypeVal)
        Me.Controls.Add(Me.DisplayTypeButt)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StandByTimeIntervalButt)
        Me.Controls.Add(Me.StoreIDVal)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ChangeAppset1"
        Me.Text = "ChangeAppset"
        CType(Me.SmilingPortVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BoardPortVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LastBoardPortVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LastSmilingPortVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LastStandByTimeIntervalVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StandByTimeIntervalVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LastSecurityLevelVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SecurityLevelVal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.LastStoreIDVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StoreIDVal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PassButt As System.Windows.Forms.Button
    Friend WithEvents SQLServerComputerName As System.Windows.Forms.Button
    Friend WithEvents SQLServerInstanceName As System.Windows.Forms.Button
    Friend WithEvents SmillingPortButt As System.Windows.Forms.Button
    Friend WithEvents BoardPortButt As System.Windows.Forms.Button
    Friend WithEvents BrowsButt As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents SQLServerUsernameText As System.Windows.Forms.TextBox
    Friend WithEvents SQLServerPasswordText As System.Windows.Forms.TextBox
    Friend WithEvents SQLServerComputerNameText As System.Windows.Forms.TextBox
    Friend WithEvents SQLServerInstanceNameText As System.Windows.Forms.TextBox
    Friend WithEvents SmilingPortVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents BoardPortVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents ChangetomdbButt As System.Windows.Forms.Button
    Friend WithEvents ChangetoASIButt As System.Windows.Forms.Button
    Friend WithEvents LastBoardPortVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents LastSmilingPortVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents LastSQLServerInstanceNameText As System.Windows.Forms.TextBox
    Friend WithEvents LastSQLServerComputerNameText As System.Windows.Forms.TextBox
    Friend WithEvents LastSQLServerPasswordText As System.Windows.Forms.TextBox
    Friend WithEvents LastSQLServerUsernameText As System.Windows.Forms.TextBox
    Friend WithEvents LastDataBaseNameText As System.Windows.Forms.TextBox
    Friend WithEvents DataBaseNameText As System.Windows.Forms.TextBox
    Friend WithEvents DataBaseName As System.Windows.Forms.Button
    Friend WithEvents CashEnabledButt As System.Windows.Forms.Button
    Friend WithEvents LastStandByTimeIntervalVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents StandByTimeIntervalVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents StandByTimeIntervalButt As System.Windows.Forms.Button
    Friend WithEvents PrinterIPButt As System.Windows.Forms.Button
    Friend WithEvents LastPrinterIPVal As System.Windows.Forms.TextBox
    Friend WithEvents PrinterIPVal As System.Windows.Forms.TextBox
    Friend WithEvents LastSecurityLevelVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents SecurityLevelVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents SecurityLevel As System.Windows.Forms.Button
    Friend WithEvents LastPrinterNameVal As System.Windows.Forms.TextBox
    Friend WithEvents PrinterNameVal As System.Windows.Forms.TextBox
    Friend WithEvents PrinterNameButt As System.Windows.Forms.Button
    Friend WithEvents ElsePrintButt As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SetStartValButt As System.Windows.Forms.Button
    Friend WithEvents CreateDBButt As System.Windows.Forms.Button
    Friend WithEvents ExecuteButt As System.Windows.Forms.Button
    Friend WithEvents UserButt As System.Windows.Forms.Button
    Friend WithEvents FastPrint As System.Windows.Forms.Button
    Friend WithEvents LastLastUpdateVal As System.Windows.Forms.TextBox
    Friend WithEvents LastUpdateVal As System.Windows.Forms.TextBox
    Friend WithEvents LastUpdateButt As System.Windows.Forms.Button
    Friend WithEvents Touch As System.Windows.Forms.Button
    Friend WithEvents LastPOSIPVal As System.Windows.Forms.TextBox
    Friend WithEvents POSIPVal As System.Windows.Forms.TextBox
    Friend WithEvents POSIPButt As System.Windows.Forms.Button
    Friend WithEvents WebCamVal As System.Windows.Forms.CheckBox
    Friend WithEvents WebCamButt As System.Windows.Forms.Button
    Friend WithEvents LastWebCamVal As System.Windows.Forms.CheckBox
    Friend WithEvents LastSMSVal As System.Windows.Forms.CheckBox
    Friend WithEvents SMSButt As System.Windows.Forms.Button
    Friend WithEvents SMSVal As System.Windows.Forms.CheckBox
    Friend WithEvents LastTouchVal As System.Windows.Forms.CheckBox
    Friend WithEvents TouchVal As System.Windows.Forms.CheckBox
    Friend WithEvents LastFastPrintVal As System.Windows.Forms.CheckBox
    Friend WithEvents FastPrintVal As System.Windows.Forms.CheckBox
    Friend WithEvents POSEnabledButt As System.Windows.Forms.Button
    Friend WithEvents DisplayTypeButt As System.Windows.Forms.Button
    Friend WithEvents DisplayTypeVal As System.Windows.Forms.ComboBox
    Friend WithEvents LastDisplayTypeVal As System.Windows.Forms.ComboBox
    Friend WithEvents LastElsePrintVal As System.Windows.Forms.CheckBox
    Friend WithEvents ElsePrintVal As System.Windows.Forms.CheckBox
    Friend WithEvents LastPriceUnitVal As System.Windows.Forms.ComboBox
    Friend WithEvents PriceUnitVal As System.Windows.Forms.ComboBox
    Friend WithEvents PriceUnitButt As System.Windows.Forms.Button
    Friend WithEvents LastImageNecessaryVal As System.Windows.Forms.CheckBox
    Friend WithEvents ImageNecessaryButt As System.Windows.Forms.Button
    Friend WithEvents ImageNecessaryVal As System.Windows.Forms.CheckBox
    Friend WithEvents LastPrintTypeVal As System.Windows.Forms.ComboBox
    Friend WithEvents PrintTypeVal As System.Windows.Forms.ComboBox
    Friend WithEvents PrintTypeButt As System.Windows.Forms.Button
    Friend WithEvents LastPhoneVal As System.Windows.Forms.CheckBox
    Friend WithEvents PhoneVal As System.Windows.Forms.CheckBox
    Friend WithEvents PhoneButt As System.Windows.Forms.Button
    Friend WithEvents LastTestStatusVal As System.Windows.Forms.CheckBox
    Friend WithEvents TestStatusVal As System.Windows.Forms.CheckBox
    Friend WithEvents TestStatusButt As System.Windows.Forms.Button
    Friend WithEvents LastKioskPrintVal As System.Windows.Forms.CheckBox
    Friend WithEvents KioskPrintVal As System.Windows.Forms.CheckBox
    Friend WithEvents KioskPrintButt As System.Windows.Forms.Button
    Friend WithEvents LanguageButt As System.Windows.Forms.Button
    Friend WithEvents LastLanguageVal As System.Windows.Forms.CheckBox
    Friend WithEvents LanguageVal As System.Windows.Forms.CheckBox
    Friend WithEvents LastBarcodeOrGoodIDVal As System.Windows.Forms.ComboBox
    Friend WithEvents BarcodeOrGoodIDVal As System.Windows.Forms.ComboBox
    Friend WithEvents BarcodeOrGoodIDButt As System.Windows.Forms.Button
    Friend WithEvents LastStoreIDVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents StoreIDVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents StoreIDButt As System.Windows.Forms.Button
    Friend WithEvents LastMelliCodeVal As System.Windows.Forms.CheckBox
    Friend WithEvents MelliCodeVal As System.Windows.Forms.CheckBox
    Friend WithEvents MelliCodeButt As System.Windows.Forms.Button
    Friend WithEvents LastBonEnabledVal As System.Windows.Forms.CheckBox
    Friend WithEvents BonEnabledVal As System.Windows.Forms.CheckBox
    Friend WithEvents BonEnabledButt As System.Windows.Forms.Button
    Friend WithEvents LastCreditEnabledVal As System.Windows.Forms.CheckBox
    Friend WithEvents CreditEnabledVal As System.Windows.Forms.CheckBox
    Friend WithEvents CreditEnabledButt As System.Windows.Forms.Button
    Friend WithEvents PartnerComButt As System.Windows.Forms.Button
    Friend WithEvents LastAmountCheckingVal As System.Windows.Forms.CheckBox
    Friend WithEvents AmountCheckingVal As System.Windows.Forms.CheckBox
    Friend WithEvents AmountCheckingButt As System.Windows.Forms.Button
    Friend WithEvents LastGetGuestNumberVal As System.Windows.Forms.CheckBox
    Friend WithEvents GetGuestNumberVal As System.Windows.Forms.CheckBox
    Friend WithEvents GetGuestNumberButt As System.Windows.Forms.Button
    Friend WithEvents LastExibitionModeVal As System.Windows.Forms.CheckBox
    Friend WithEvents ExibitionModeVal As System.Windows.Forms.CheckBox
    Friend WithEvents ExibitionModeButt As System.Windows.Forms.Button
    Friend WithEvents LastWeightModeVal As System.Windows.Forms.ComboBox
    Friend WithEvents WeightModeVal As System.Windows.Forms.ComboBox
    Friend WithEvents WeightModeButt As System.Windows.Forms.Button
    Friend WithEvents LastCashEnabledVal As System.Windows.Forms.ComboBox
    Friend WithEvents CashEnabledVal As System.Windows.Forms.ComboBox
    Friend WithEvents LastPOSEnabledVal As System.Windows.Forms.ComboBox
    Friend WithEvents POSEnabledVal As System.Windows.Forms.ComboBox
    Friend WithEvents LastGetTableNumberVal As System.Windows.Forms.CheckBox
    Friend WithEvents GetTableNumberVal As System.Windows.Forms.CheckBox
    Friend WithEvents GetTableNumberButt As System.Windows.Forms.Button
    Friend WithEvents LastPartnerComVal As System.Windows.Forms.ComboBox
    Friend WithEvents PartnerComVal As System.Windows.Forms.ComboBox
    Friend WithEvents LastGetLogVal As System.Windows.Forms.CheckBox
    Friend WithEvents GetLogVal As System.Windows.Forms.CheckBox
    Friend WithEvents GetLogButt As System.Windows.Forms.Button
    Friend WithEvents LastPOSTestVal As System.Windows.Forms.CheckBox
    Friend WithEvents POSTestVal As System.Windows.Forms.CheckBox
    Friend WithEvents POSTestButt As System.Windows.Forms.Button
    Friend WithEvents LastTrailVal As System.Windows.Forms.CheckBox
    Friend WithEvents TrailVal As System.Windows.Forms.CheckBox
    Friend WithEvents TrailButt As System.Windows.Forms.Button
    Friend WithEvents LastNewVerificationVal As System.Windows.Forms.CheckBox
    Friend WithEvents NewVerificationVal As System.Windows.Forms.CheckBox
    Friend WithEvents NewVerificationButt As System.Windows.Forms.Button
End Class
End Namespace
