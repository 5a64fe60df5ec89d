Partial Class frmStart
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label40 = New System.Windows.Forms.Label
        Me.lblVoltMax = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.lblSpannung = New System.Windows.Forms.Label
        Me.lblStrom = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnEingabeConfig = New System.Windows.Forms.Button
        Me.txtCellProBal = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.txtStromGesamt = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtSpannungGesamt = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtAnzGesamt = New System.Windows.Forms.TextBox
        Me.txtAnzModule = New System.Windows.Forms.TextBox
        Me.txtAnzZellen = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.dgrCellVolt = New System.Windows.Forms.DataGridView
        Me.btnTabVoll = New System.Windows.Forms.Button
        Me.Label56 = New System.Windows.Forms.Label
        Me.udObere = New System.Windows.Forms.NumericUpDown
        Me.udUntere = New System.Windows.Forms.NumericUpDown
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnInfo = New System.Windows.Forms.ToolStripButton
        Me.btnAscii = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnEnde = New System.Windows.Forms.ToolStripButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.sbrStatus = New System.Windows.Forms.StatusStrip
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Tab = New System.Windows.Forms.TabControl
        Me.tabStart = New System.Windows.Forms.TabPage
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.tabDirect = New System.Windows.Forms.TabPage
        Me.tabMon = New System.Windows.Forms.TabPage
        Me.tabConfig = New System.Windows.Forms.TabPage
        Me.txtTermSend = New System.Windows.Forms.TextBox
        Me.txtTermRec = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblC_Startup = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.pnlDirectSende = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label_port = New System.Windows.Forms.Label
        Me.cboComPort = New System.Windows.Forms.ComboBox
        Me.Label_Baud = New System.Windows.Forms.Label
        Me.cboBaudRate = New System.Windows.Forms.ComboBox
        Me.btnComOpen = New System.Windows.Forms.Button
        Me.btnComClose = New System.Windows.Forms.Button
        Me.picOpen = New System.Windows.Forms.PictureBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboHandshake = New System.Windows.Forms.ComboBox
        Me.btnNewPort = New System.Windows.Forms.Button
        Me.cboDataBits = New System.Windows.Forms.ComboBox
        Me.cboParity = New System.Windows.Forms.ComboBox
        Me.cboStopBits = New System.Windows.Forms.ComboBox
        Me.Label_Handshake = New System.Windows.Forms.Label
        Me.Label_Data = New System.Windows.Forms.Label
        Me.Label1_Parity = New System.Windows.Forms.Label
        Me.Label1_Stop = New System.Windows.Forms.Label
        Me.pnlCom = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.TimerZyklus = New System.Windows.Forms.Timer(Me.components)
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.ntxtAnzahl = New System.Windows.Forms.NumericUpDown
        Me.ntxtStart = New System.Windows.Forms.NumericUpDown
        Me.cboFunc = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.ntxtAdr = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblHeader = New System.Windows.Forms.Label
        Me.lblDaten = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtCRC = New System.Windows.Forms.TextBox
        Me.dgvDataSend = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdWriteRTU = New System.Windows.Forms.Button
        Me.lblDataRec2 = New System.Windows.Forms.Label
        Me.lblDataRec1 = New System.Windows.Forms.Label
        Me.lblDataRec0 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.dgvDataRec = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.txtRecDataCRC0 = New System.Windows.Forms.TextBox
        Me.txtRecDataCRC2 = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtRecDataCRC3 = New System.Windows.Forms.TextBox
        Me.txtRecDataCRC1 = New System.Windows.Forms.TextBox
        Me.pnlMonitor = New System.Windows.Forms.Panel
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblVersion_Startup = New System.Windows.Forms.Label
        Me.lblReceive_Direct = New System.Windows.Forms.Label
        Me.pnlConfig1 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.rbSeriell = New System.Windows.Forms.RadioButton
        Me.rbParallel = New System.Windows.Forms.RadioButton
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.dgvParameter = New System.Windows.Forms.DataGridView
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.btnPaamWrite = New System.Windows.Forms.Button
        Me.btnParamRead = New System.Windows.Forms.Button
        Me.btnWerkseinstellung = New System.Windows.Forms.Button
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label28 = New System.Windows.Forms.Label
        Me.btnParamdateiLesen = New System.Windows.Forms.Button
        Me.btnParamdateiSpeichern = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.lblFehleranz = New System.Windows.Forms.Label
        Me.lblFehler = New System.Windows.Forms.Label
        Me.btnZLesen = New System.Windows.Forms.Button
        Me.btn1Lesen = New System.Windows.Forms.Button
        Me.lblRelais = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.picR3 = New System.Windows.Forms.PictureBox
        Me.picR2 = New System.Windows.Forms.PictureBox
        Me.picR1 = New System.Windows.Forms.PictureBox
        Me.lblLes = New System.Windows.Forms.Label
        Me.timMonitor = New System.Windows.Forms.Timer(Me.components)
        Me.picZyklusLes = New System.Windows.Forms.PictureBox
        Me.ofdParamFile = New System.Windows.Forms.OpenFileDialog
        Me.sfdParamFile = New System.Windows.Forms.SaveFileDialog
        Me.dgvDataDezimal = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.lblPcTime = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.lblTimerDataRec = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.udZyklus = New System.Windows.Forms.NumericUpDown
        Me.btnTimerOff = New System.Windows.Forms.Button
        Me.btnTimerOn = New System.Windows.Forms.Button
        Me.Label25 = New System.Windows.Forms.Label
        Me.Comm1 = New System.IO.Ports.SerialPort(Me.components)
        Me.btnLog = New System.Windows.Forms.ToolStripButton
        Me.timLogbuch = New System.Windows.Forms.Timer(Me.components)
        Me.tblSlaves = New System.Windows.Forms.TableLayoutPanel
        Me.indBMS3 = New System.Windows.Forms.Label
        Me.indBMS2 = New System.Windows.Forms.Label
        Me.indBMS1 = New System.Windows.Forms.Label
        Me.txtStartup = New System.Windows.Forms.TextBox
        Me.indBMS4 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.cmdClearTerm = New System.Windows.Forms.Button
        Me.btnClearCellVolt = New System.Windows.Forms.Button
        Me.btnStartUp = New System.Windows.Forms.ToolStripButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblBytes = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.pnlDirectRelais = New System.Windows.Forms.Panel
        Me.Label55 = New System.Windows.Forms.Label
        Me.chkRel4Time = New System.Windows.Forms.CheckBox
        Me.lblRel4 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.chkRelais3 = New System.Windows.Forms.CheckBox
        Me.chkRelais2 = New System.Windows.Forms.CheckBox
        Me.chkRelais1 = New System.Windows.Forms.CheckBox
        Me.btnServiceOn = New System.Windows.Forms.Button
        Me.lblRel3 = New System.Windows.Forms.Label
        Me.lblRel2 = New System.Windows.Forms.Label
        Me.lblRel1 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.lblCC = New System.Windows.Forms.Label
        Me.lblCoil = New System.Windows.Forms.Label
        Me.lblTimeRead = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.lblVoltMean = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.lblVoltMin = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnInfo, Me.btnAscii, Me.ToolStripSeparator1, Me.btnLog, Me.btnStartUp, Me.btnEnde})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Text = "-"
        '
        'btnInfo
        '
        Me.btnInfo.Name = "btnInfo"
        Me.btnInfo.Text = "Info"
        '
        'btnAscii
        '
        Me.btnAscii.Name = "btnAscii"
        Me.btnAscii.Text = "ASCII"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'btnLog
        '
        Me.btnLog.Name = "btnLog"
        Me.btnLog.Text = "Logbuch"
        '
        'btnStartUp
        '
        Me.btnStartUp.Name = "btnStartUp"
        Me.btnStartUp.Text = "Start up"
        '
        'btnEnde
        '
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Text = "Ende"
        '
        'Tab
        '
        Me.Tab.Controls.Add(Me.tabStart)
        Me.Tab.Controls.Add(Me.tabDirect)
        Me.Tab.Controls.Add(Me.tabMon)
        Me.Tab.Controls.Add(Me.tabConfig)
        Me.Tab.Location = New System.Drawing.Point(3, 28)
        Me.Tab.Name = "Tab"
        Me.Tab.Size = New System.Drawing.Size(1057, 680)
        '
        'tabStart
        '
        Me.tabStart.Controls.Add(Me.Label3)
        Me.tabStart.Controls.Add(Me.lblVersion_Startup)
        Me.tabStart.Controls.Add(Me.PictureBox1)
        Me.tabStart.Controls.Add(Me.Label1)
        Me.tabStart.Controls.Add(Me.txtStartup)
        Me.tabStart.Controls.Add(Me.lblC_Startup)
        Me.tabStart.Controls.Add(Me.Label2)
        Me.tabStart.Controls.Add(Me.Label15)
        Me.tabStart.Controls.Add(Me.tblSlaves)
        Me.tabStart.Controls.Add(Me.Label35)
        Me.tabStart.Controls.Add(Me.Label41)
        Me.tabStart.Controls.Add(Me.Label46)
        Me.tabStart.Controls.Add(Me.Label47)
        Me.tabStart.Name = "tabStart"
        Me.tabStart.Text = "Start"
        '
        'tabDirect
        '
        Me.tabDirect.Controls.Add(Me.pnlCom)
        Me.tabDirect.Controls.Add(Me.pnlDirectSende)
        Me.tabDirect.Controls.Add(Me.pnlDirectRelais)
        Me.tabDirect.Controls.Add(Me.Panel3)
        Me.tabDirect.Controls.Add(Me.Panel5)
        Me.tabDirect.Name = "tabDirect"
        Me.tabDirect.Text = "Direkt"
        '
        'tabMon
        '
        Me.tabMon.Controls.Add(Me.pnlMonitor)
        Me.tabMon.Controls.Add(Me.GroupBox1)
        Me.tabMon.Name = "tabMon"
        Me.tabMon.Text = "Monitor"
        '
        'tabConfig
        '
        Me.tabConfig.Controls.Add(Me.Panel9)
        Me.tabConfig.Controls.Add(Me.pnlConfig1)
        Me.tabConfig.Name = "tabConfig"
        Me.tabConfig.Text = "Konfiguration"
        '
        'txtTermSend
        '
        Me.txtTermSend.Multiline = True
        Me.txtTermSend.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTermSend.Location = New System.Drawing.Point(0, 712)
        Me.txtTermSend.Name = "txtTermSend"
        Me.txtTermSend.Size = New System.Drawing.Size(541, 11)
        '
        'txtTermRec
        '
        Me.txtTermRec.Multiline = True
        Me.txtTermRec.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTermRec.Location = New System.Drawing.Point(541, 712)
        Me.txtTermRec.Name = "txtTermRec"
        Me.txtTermRec.Size = New System.Drawing.Size(541, 11)
        '
        'sbrStatus
        '
        Me.sbrStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1})
        Me.sbrStatus.Name = "sbrStatus"
        Me.sbrStatus.Text = "-"
        '
        'StatusLabel1
        '
        Me.StatusLabel1.Name = "StatusLabel1"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(20, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(500, 40)
        Me.Label3.Text = "Battery-Monitor"
        '
        'lblVersion_Startup
        '
        Me.lblVersion_Startup.Location = New System.Drawing.Point(20, 60)
        Me.lblVersion_Startup.Name = "lblVersion_Startup"
        Me.lblVersion_Startup.Size = New System.Drawing.Size(500, 20)
        Me.lblVersion_Startup.Text = "Batteriemonitor für CMC 1 bis 4 über Modbus RTU"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(560, 290)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(220, 160)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(500, 20)
        Me.Label1.Text = "Beim Start werden Schnittstelle und Geräte abgefragt:"
        '
        'txtStartup
        '
        Me.txtStartup.Multiline = True
        Me.txtStartup.ReadOnly = True
        Me.txtStartup.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStartup.Location = New System.Drawing.Point(20, 120)
        Me.txtStartup.Name = "txtStartup"
        Me.txtStartup.Size = New System.Drawing.Size(500, 420)
        '
        'lblC_Startup
        '
        Me.lblC_Startup.Location = New System.Drawing.Point(20, 550)
        Me.lblC_Startup.Name = "lblC_Startup"
        Me.lblC_Startup.Size = New System.Drawing.Size(500, 20)
        Me.lblC_Startup.Text = """Start up"" in der Werkzeugleiste fragt nochmal ab."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(20, 575)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(500, 20)
        Me.Label2.Text = "Parameter der CMC: Register ""Konfiguration"""
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(560, 95)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(220, 20)
        Me.Label15.Text = "Gefundene CMC:"
        '
        'tblSlaves
        '
        Me.tblSlaves.Controls.Add(Me.indBMS1, 0, 0)
        Me.tblSlaves.Controls.Add(Me.indBMS2, 1, 0)
        Me.tblSlaves.Controls.Add(Me.indBMS3, 2, 0)
        Me.tblSlaves.Controls.Add(Me.indBMS4, 3, 0)
        Me.tblSlaves.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tblSlaves.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tblSlaves.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tblSlaves.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tblSlaves.ColumnCount = 4
        Me.tblSlaves.RowCount = 1
        Me.tblSlaves.Location = New System.Drawing.Point(560, 120)
        Me.tblSlaves.Name = "tblSlaves"
        Me.tblSlaves.Size = New System.Drawing.Size(440, 40)
        '
        'indBMS1
        '
        Me.indBMS1.BackColor = System.Drawing.Color.LightGray
        Me.indBMS1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.indBMS1.Name = "indBMS1"
        Me.indBMS1.Size = New System.Drawing.Size(100, 30)
        Me.indBMS1.Text = "No CMC 1"
        '
        'indBMS2
        '
        Me.indBMS2.BackColor = System.Drawing.Color.LightGray
        Me.indBMS2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.indBMS2.Name = "indBMS2"
        Me.indBMS2.Size = New System.Drawing.Size(100, 30)
        Me.indBMS2.Text = "No CMC 2"
        '
        'indBMS3
        '
        Me.indBMS3.BackColor = System.Drawing.Color.LightGray
        Me.indBMS3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.indBMS3.Name = "indBMS3"
        Me.indBMS3.Size = New System.Drawing.Size(100, 30)
        Me.indBMS3.Text = "No CMC 3"
        '
        'indBMS4
        '
        Me.indBMS4.BackColor = System.Drawing.Color.LightGray
        Me.indBMS4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.indBMS4.Name = "indBMS4"
        Me.indBMS4.Size = New System.Drawing.Size(100, 30)
        Me.indBMS4.Text = "No CMC 4"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(560, 175)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(440, 20)
        Me.Label35.Text = "Grün: CMC hat geantwortet"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(560, 200)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(440, 20)
        Me.Label41.Text = "Grau: keine Antwort unter dieser Adresse"
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(560, 225)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(440, 20)
        Me.Label46.Text = "Port und Schnittstelle: Register ""Direkt"""
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(560, 250)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(440, 20)
        Me.Label47.Text = "Zellspannungen: Register ""Monitor"""
        '
        'pnlCom
        '
        Me.pnlCom.Controls.Add(Me.Label_port)
        Me.pnlCom.Controls.Add(Me.cboComPort)
        Me.pnlCom.Controls.Add(Me.Label_Baud)
        Me.pnlCom.Controls.Add(Me.cboBaudRate)
        Me.pnlCom.Controls.Add(Me.Label_Data)
        Me.pnlCom.Controls.Add(Me.cboDataBits)
        Me.pnlCom.Controls.Add(Me.Label1_Parity)
        Me.pnlCom.Controls.Add(Me.cboParity)
        Me.pnlCom.Controls.Add(Me.Label1_Stop)
        Me.pnlCom.Controls.Add(Me.cboStopBits)
        Me.pnlCom.Controls.Add(Me.Label_Handshake)
        Me.pnlCom.Controls.Add(Me.cboHandshake)
        Me.pnlCom.Controls.Add(Me.btnNewPort)
        Me.pnlCom.Controls.Add(Me.btnComOpen)
        Me.pnlCom.Controls.Add(Me.btnComClose)
        Me.pnlCom.Controls.Add(Me.Label7)
        Me.pnlCom.Controls.Add(Me.picOpen)
        Me.pnlCom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCom.Location = New System.Drawing.Point(5, 5)
        Me.pnlCom.Name = "pnlCom"
        Me.pnlCom.Size = New System.Drawing.Size(250, 300)
        '
        'Label_port
        '
        Me.Label_port.Location = New System.Drawing.Point(5, 10)
        Me.Label_port.Name = "Label_port"
        Me.Label_port.Size = New System.Drawing.Size(70, 20)
        Me.Label_port.Text = "Port"
        '
        'cboComPort
        '
        Me.cboComPort.Location = New System.Drawing.Point(80, 7)
        Me.cboComPort.Name = "cboComPort"
        Me.cboComPort.Size = New System.Drawing.Size(160, 21)
        '
        'Label_Baud
        '
        Me.Label_Baud.Location = New System.Drawing.Point(5, 40)
        Me.Label_Baud.Name = "Label_Baud"
        Me.Label_Baud.Size = New System.Drawing.Size(70, 20)
        Me.Label_Baud.Text = "Baud"
        '
        'cboBaudRate
        '
        Me.cboBaudRate.Items.AddRange(New Object() {"9600", "19200", "38400", "57600", "115200"})
        Me.cboBaudRate.Location = New System.Drawing.Point(80, 37)
        Me.cboBaudRate.Name = "cboBaudRate"
        Me.cboBaudRate.Size = New System.Drawing.Size(160, 21)
        '
        'Label_Data
        '
        Me.Label_Data.Location = New System.Drawing.Point(5, 70)
        Me.Label_Data.Name = "Label_Data"
        Me.Label_Data.Size = New System.Drawing.Size(70, 20)
        Me.Label_Data.Text = "Datenbits"
        '
        'cboDataBits
        '
        Me.cboDataBits.Items.AddRange(New Object() {"7", "8"})
        Me.cboDataBits.Location = New System.Drawing.Point(80, 67)
        Me.cboDataBits.Name = "cboDataBits"
        Me.cboDataBits.Size = New System.Drawing.Size(160, 21)
        '
        'Label1_Parity
        '
        Me.Label1_Parity.Location = New System.Drawing.Point(5, 100)
        Me.Label1_Parity.Name = "Label1_Parity"
        Me.Label1_Parity.Size = New System.Drawing.Size(70, 20)
        Me.Label1_Parity.Text = "Parität"
        '
        'cboParity
        '
        Me.cboParity.Items.AddRange(New Object() {"None", "Even", "Odd"})
        Me.cboParity.Location = New System.Drawing.Point(80, 97)
        Me.cboParity.Name = "cboParity"
        Me.cboParity.Size = New System.Drawing.Size(160, 21)
        '
        'Label1_Stop
        '
        Me.Label1_Stop.Location = New System.Drawing.Point(5, 130)
        Me.Label1_Stop.Name = "Label1_Stop"
        Me.Label1_Stop.Size = New System.Drawing.Size(70, 20)
        Me.Label1_Stop.Text = "Stopbits"
        '
        'cboStopBits
        '
        Me.cboStopBits.Items.AddRange(New Object() {"None", "One", "Two"})
        Me.cboStopBits.Location = New System.Drawing.Point(80, 127)
        Me.cboStopBits.Name = "cboStopBits"
        Me.cboStopBits.Size = New System.Drawing.Size(160, 21)
        '
        'Label_Handshake
        '
        Me.Label_Handshake.Location = New System.Drawing.Point(5, 160)
        Me.Label_Handshake.Name = "Label_Handshake"
        Me.Label_Handshake.Size = New System.Drawing.Size(70, 20)
        Me.Label_Handshake.Text = "Handshake"
        '
        'cboHandshake
        '
        Me.cboHandshake.Items.AddRange(New Object() {"None", "XOnXOff", "RequestToSend", "RequestToSendXOnXOff"})
        Me.cboHandshake.Location = New System.Drawing.Point(80, 157)
        Me.cboHandshake.Name = "cboHandshake"
        Me.cboHandshake.Size = New System.Drawing.Size(160, 21)
        '
        'btnNewPort
        '
        Me.btnNewPort.Location = New System.Drawing.Point(5, 195)
        Me.btnNewPort.Name = "btnNewPort"
        Me.btnNewPort.Size = New System.Drawing.Size(75, 25)
        Me.btnNewPort.Text = "Suchen"
        '
        'btnComOpen
        '
        Me.btnComOpen.Location = New System.Drawing.Point(85, 195)
        Me.btnComOpen.Name = "btnComOpen"
        Me.btnComOpen.Size = New System.Drawing.Size(75, 25)
        Me.btnComOpen.Text = "Öffnen"
        '
        'btnComClose
        '
        Me.btnComClose.Location = New System.Drawing.Point(165, 195)
        Me.btnComClose.Name = "btnComClose"
        Me.btnComClose.Size = New System.Drawing.Size(75, 25)
        Me.btnComClose.Text = "Schließen"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(5, 237)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 20)
        Me.Label7.Text = "Status"
        '
        'picOpen
        '
        Me.picOpen.BackColor = System.Drawing.Color.Gray
        Me.picOpen.Location = New System.Drawing.Point(80, 235)
        Me.picOpen.Name = "picOpen"
        Me.picOpen.Size = New System.Drawing.Size(20, 20)
        '
        'pnlDirectSende
        '
        Me.pnlDirectSende.Controls.Add(Me.lblBytes)
        Me.pnlDirectSende.Controls.Add(Me.dgvDataSend)
        Me.pnlDirectSende.Controls.Add(Me.lblHeader)
        Me.pnlDirectSende.Controls.Add(Me.Label9)
        Me.pnlDirectSende.Controls.Add(Me.ntxtAdr)
        Me.pnlDirectSende.Controls.Add(Me.Label10)
        Me.pnlDirectSende.Controls.Add(Me.cboFunc)
        Me.pnlDirectSende.Controls.Add(Me.Label11)
        Me.pnlDirectSende.Controls.Add(Me.ntxtStart)
        Me.pnlDirectSende.Controls.Add(Me.Label12)
        Me.pnlDirectSende.Controls.Add(Me.ntxtAnzahl)
        Me.pnlDirectSende.Controls.Add(Me.Label13)
        Me.pnlDirectSende.Controls.Add(Me.txtCRC)
        Me.pnlDirectSende.Controls.Add(Me.Label54)
        Me.pnlDirectSende.Controls.Add(Me.Label14)
        Me.pnlDirectSende.Controls.Add(Me.lblDaten)
        Me.pnlDirectSende.Controls.Add(Me.cmdWriteRTU)
        Me.pnlDirectSende.Controls.Add(Me.Label30)
        Me.pnlDirectSende.Controls.Add(Me.udZyklus)
        Me.pnlDirectSende.Controls.Add(Me.btnTimerOn)
        Me.pnlDirectSende.Controls.Add(Me.btnTimerOff)
        Me.pnlDirectSende.Controls.Add(Me.Label25)
        Me.pnlDirectSende.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDirectSende.Location = New System.Drawing.Point(265, 5)
        Me.pnlDirectSende.Name = "pnlDirectSende"
        Me.pnlDirectSende.Size = New System.Drawing.Size(520, 300)
        '
        'lblBytes
        '
        Me.lblBytes.Location = New System.Drawing.Point(355, 130)
        Me.lblBytes.Name = "lblBytes"
        Me.lblBytes.Size = New System.Drawing.Size(40, 20)
        '
        'dgvDataSend
        '
        Me.dgvDataSend.AllowUserToAddRows = False
        Me.dgvDataSend.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.dgvDataSend.Location = New System.Drawing.Point(5, 185)
        Me.dgvDataSend.Name = "dgvDataSend"
        Me.dgvDataSend.Size = New System.Drawing.Size(510, 60)
        '
        'lblHeader
        '
        Me.lblHeader.Location = New System.Drawing.Point(90, 130)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(130, 20)
        Me.lblHeader.Text = "01 04 0000 0001"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(5, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 20)
        Me.Label9.Text = "Adresse"
        '
        'ntxtAdr
        '
        Me.ntxtAdr.Minimum = New Decimal(1)
        Me.ntxtAdr.Maximum = New Decimal(247)
        Me.ntxtAdr.Location = New System.Drawing.Point(90, 7)
        Me.ntxtAdr.Name = "ntxtAdr"
        Me.ntxtAdr.Size = New System.Drawing.Size(60, 20)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(5, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 20)
        Me.Label10.Text = "Funktion"
        '
        'cboFunc
        '
        Me.cboFunc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFunc.Items.AddRange(New Object() {"04 Read Input Registers", "16 Write Multiple Registers"})
        Me.cboFunc.Location = New System.Drawing.Point(90, 37)
        Me.cboFunc.Name = "cboFunc"
        Me.cboFunc.Size = New System.Drawing.Size(220, 21)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(5, 70)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 20)
        Me.Label11.Text = "Start"
        '
        'ntxtStart
        '
        Me.ntxtStart.Maximum = New Decimal(65535)
        Me.ntxtStart.Location = New System.Drawing.Point(90, 67)
        Me.ntxtStart.Name = "ntxtStart"
        Me.ntxtStart.Size = New System.Drawing.Size(80, 20)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(5, 100)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 20)
        Me.Label12.Text = "Anzahl"
        '
        'ntxtAnzahl
        '
        Me.ntxtAnzahl.Minimum = New Decimal(1)
        Me.ntxtAnzahl.Maximum = New Decimal(125)
        Me.ntxtAnzahl.Location = New System.Drawing.Point(90, 97)
        Me.ntxtAnzahl.Name = "ntxtAnzahl"
        Me.ntxtAnzahl.Size = New System.Drawing.Size(60, 20)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(5, 130)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 20)
        Me.Label13.Text = "Header"
        '
        'txtCRC
        '
        Me.txtCRC.Location = New System.Drawing.Point(225, 127)
        Me.txtCRC.Name = "txtCRC"
        Me.txtCRC.Size = New System.Drawing.Size(60, 20)
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(300, 130)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(50, 20)
        Me.Label54.Text = "Bytes"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(5, 160)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 20)
        Me.Label14.Text = "Daten"
        '
        'lblDaten
        '
        Me.lblDaten.Location = New System.Drawing.Point(90, 160)
        Me.lblDaten.Name = "lblDaten"
        Me.lblDaten.Size = New System.Drawing.Size(420, 20)
        '
        'cmdWriteRTU
        '
        Me.cmdWriteRTU.Location = New System.Drawing.Point(5, 258)
        Me.cmdWriteRTU.Name = "cmdWriteRTU"
        Me.cmdWriteRTU.Size = New System.Drawing.Size(90, 30)
        Me.cmdWriteRTU.Text = "Senden"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(105, 265)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(70, 20)
        Me.Label30.Text = "Zyklus [s]"
        '
        'udZyklus
        '
        Me.udZyklus.DecimalPlaces = 1
        Me.udZyklus.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.udZyklus.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.udZyklus.Value = New Decimal(1)
        Me.udZyklus.Location = New System.Drawing.Point(180, 262)
        Me.udZyklus.Name = "udZyklus"
        Me.udZyklus.Size = New System.Drawing.Size(60, 20)
        '
        'btnTimerOn
        '
        Me.btnTimerOn.Location = New System.Drawing.Point(250, 258)
        Me.btnTimerOn.Name = "btnTimerOn"
        Me.btnTimerOn.Size = New System.Drawing.Size(60, 30)
        Me.btnTimerOn.Text = "Start"
        '
        'btnTimerOff
        '
        Me.btnTimerOff.Location = New System.Drawing.Point(315, 258)
        Me.btnTimerOff.Name = "btnTimerOff"
        Me.btnTimerOff.Size = New System.Drawing.Size(60, 30)
        Me.btnTimerOff.Text = "Stop"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(380, 265)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(130, 20)
        Me.Label25.Text = "zyklisch senden"
        '
        'pnlDirectRelais
        '
        Me.pnlDirectRelais.Controls.Add(Me.Label8)
        Me.pnlDirectRelais.Controls.Add(Me.lblRel1)
        Me.pnlDirectRelais.Controls.Add(Me.lblRel2)
        Me.pnlDirectRelais.Controls.Add(Me.lblRel3)
        Me.pnlDirectRelais.Controls.Add(Me.lblRel4)
        Me.pnlDirectRelais.Controls.Add(Me.Label33)
        Me.pnlDirectRelais.Controls.Add(Me.Label43)
        Me.pnlDirectRelais.Controls.Add(Me.btnServiceOn)
        Me.pnlDirectRelais.Controls.Add(Me.Label55)
        Me.pnlDirectRelais.Controls.Add(Me.chkRelais1)
        Me.pnlDirectRelais.Controls.Add(Me.chkRelais2)
        Me.pnlDirectRelais.Controls.Add(Me.chkRelais3)
        Me.pnlDirectRelais.Controls.Add(Me.chkRel4Time)
        Me.pnlDirectRelais.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDirectRelais.Location = New System.Drawing.Point(795, 5)
        Me.pnlDirectRelais.Name = "pnlDirectRelais"
        Me.pnlDirectRelais.Size = New System.Drawing.Size(245, 300)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(220, 20)
        Me.Label8.Text = "Relais (Klick schaltet)"
        '
        'lblRel1
        '
        Me.lblRel1.BackColor = System.Drawing.Color.Gray
        Me.lblRel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRel1.Location = New System.Drawing.Point(10, 35)
        Me.lblRel1.Name = "lblRel1"
        Me.lblRel1.Size = New System.Drawing.Size(100, 25)
        Me.lblRel1.Text = "Relais 1"
        '
        'lblRel2
        '
        Me.lblRel2.BackColor = System.Drawing.Color.Gray
        Me.lblRel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRel2.Location = New System.Drawing.Point(10, 65)
        Me.lblRel2.Name = "lblRel2"
        Me.lblRel2.Size = New System.Drawing.Size(100, 25)
        Me.lblRel2.Text = "Relais 2"
        '
        'lblRel3
        '
        Me.lblRel3.BackColor = System.Drawing.Color.Gray
        Me.lblRel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRel3.Location = New System.Drawing.Point(10, 95)
        Me.lblRel3.Name = "lblRel3"
        Me.lblRel3.Size = New System.Drawing.Size(100, 25)
        Me.lblRel3.Text = "Relais 3"
        '
        'lblRel4
        '
        Me.lblRel4.BackColor = System.Drawing.Color.Gray
        Me.lblRel4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRel4.Location = New System.Drawing.Point(10, 125)
        Me.lblRel4.Name = "lblRel4"
        Me.lblRel4.Size = New System.Drawing.Size(100, 25)
        Me.lblRel4.Text = "Relais 4"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(120, 40)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(115, 20)
        Me.Label33.Text = "Grün: ein"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(120, 70)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(115, 20)
        Me.Label43.Text = "Grau: aus"
        '
        'btnServiceOn
        '
        Me.btnServiceOn.BackColor = System.Drawing.Color.White
        Me.btnServiceOn.Location = New System.Drawing.Point(10, 160)
        Me.btnServiceOn.Name = "btnServiceOn"
        Me.btnServiceOn.Size = New System.Drawing.Size(150, 30)
        Me.btnServiceOn.Text = "Servicemode ein"
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(10, 195)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(220, 20)
        Me.Label55.Text = "Im Servicemode einzeln:"
        '
        'chkRelais1
        '
        Me.chkRelais1.Enabled = False
        Me.chkRelais1.Location = New System.Drawing.Point(10, 220)
        Me.chkRelais1.Name = "chkRelais1"
        Me.chkRelais1.Size = New System.Drawing.Size(100, 20)
        Me.chkRelais1.Text = "Relais 1"
        '
        'chkRelais2
        '
        Me.chkRelais2.Enabled = False
        Me.chkRelais2.Location = New System.Drawing.Point(10, 245)
        Me.chkRelais2.Name = "chkRelais2"
        Me.chkRelais2.Size = New System.Drawing.Size(100, 20)
        Me.chkRelais2.Text = "Relais 2"
        '
        'chkRelais3
        '
        Me.chkRelais3.Enabled = False
        Me.chkRelais3.Location = New System.Drawing.Point(10, 270)
        Me.chkRelais3.Name = "chkRelais3"
        Me.chkRelais3.Size = New System.Drawing.Size(100, 20)
        Me.chkRelais3.Text = "Relais 3"
        '
        'chkRel4Time
        '
        Me.chkRel4Time.Enabled = False
        Me.chkRel4Time.Location = New System.Drawing.Point(120, 220)
        Me.chkRel4Time.Name = "chkRel4Time"
        Me.chkRel4Time.Size = New System.Drawing.Size(115, 20)
        Me.chkRel4Time.Text = "Relais 4"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.lblReceive_Direct)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.lblDataRec0)
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.lblDataRec1)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Controls.Add(Me.lblDataRec2)
        Me.Panel3.Controls.Add(Me.Label21)
        Me.Panel3.Controls.Add(Me.txtRecDataCRC0)
        Me.Panel3.Controls.Add(Me.txtRecDataCRC1)
        Me.Panel3.Controls.Add(Me.Label22)
        Me.Panel3.Controls.Add(Me.txtRecDataCRC2)
        Me.Panel3.Controls.Add(Me.txtRecDataCRC3)
        Me.Panel3.Controls.Add(Me.Label29)
        Me.Panel3.Controls.Add(Me.dgvDataRec)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(5, 315)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(520, 330)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(5, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 20)
        Me.Label6.Text = "Empfangen"
        '
        'lblReceive_Direct
        '
        Me.lblReceive_Direct.Location = New System.Drawing.Point(80, 5)
        Me.lblReceive_Direct.Name = "lblReceive_Direct"
        Me.lblReceive_Direct.Size = New System.Drawing.Size(430, 40)
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(5, 55)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(55, 20)
        Me.Label17.Text = "Adresse"
        '
        'lblDataRec0
        '
        Me.lblDataRec0.Location = New System.Drawing.Point(60, 55)
        Me.lblDataRec0.Name = "lblDataRec0"
        Me.lblDataRec0.Size = New System.Drawing.Size(30, 20)
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(100, 55)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(60, 20)
        Me.Label18.Text = "Funktion"
        '
        'lblDataRec1
        '
        Me.lblDataRec1.Location = New System.Drawing.Point(160, 55)
        Me.lblDataRec1.Name = "lblDataRec1"
        Me.lblDataRec1.Size = New System.Drawing.Size(30, 20)
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(200, 55)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(45, 20)
        Me.Label19.Text = "Bytes"
        '
        'lblDataRec2
        '
        Me.lblDataRec2.Location = New System.Drawing.Point(245, 55)
        Me.lblDataRec2.Name = "lblDataRec2"
        Me.lblDataRec2.Size = New System.Drawing.Size(30, 20)
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(5, 85)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(100, 20)
        Me.Label21.Text = "CRC empfangen"
        '
        'txtRecDataCRC0
        '
        Me.txtRecDataCRC0.Location = New System.Drawing.Point(105, 82)
        Me.txtRecDataCRC0.Name = "txtRecDataCRC0"
        Me.txtRecDataCRC0.Size = New System.Drawing.Size(30, 20)
        '
        'txtRecDataCRC1
        '
        Me.txtRecDataCRC1.Location = New System.Drawing.Point(140, 82)
        Me.txtRecDataCRC1.Name = "txtRecDataCRC1"
        Me.txtRecDataCRC1.Size = New System.Drawing.Size(30, 20)
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(185, 85)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(100, 20)
        Me.Label22.Text = "CRC berechnet"
        '
        'txtRecDataCRC2
        '
        Me.txtRecDataCRC2.Location = New System.Drawing.Point(285, 82)
        Me.txtRecDataCRC2.Name = "txtRecDataCRC2"
        Me.txtRecDataCRC2.Size = New System.Drawing.Size(30, 20)
        '
        'txtRecDataCRC3
        '
        Me.txtRecDataCRC3.Location = New System.Drawing.Point(320, 82)
        Me.txtRecDataCRC3.Name = "txtRecDataCRC3"
        Me.txtRecDataCRC3.Size = New System.Drawing.Size(30, 20)
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(360, 85)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(150, 20)
        Me.Label29.Text = "(Low, High)"
        '
        'dgvDataRec
        '
        Me.dgvDataRec.AllowUserToAddRows = False
        Me.dgvDataRec.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.dgvDataRec.Location = New System.Drawing.Point(5, 110)
        Me.dgvDataRec.Name = "dgvDataRec"
        Me.dgvDataRec.Size = New System.Drawing.Size(510, 215)
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Controls.Add(Me.Label20)
        Me.Panel5.Controls.Add(Me.lblTimerDataRec)
        Me.Panel5.Controls.Add(Me.cmdClearTerm)
        Me.Panel5.Controls.Add(Me.dgvDataDezimal)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Location = New System.Drawing.Point(535, 315)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(505, 330)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(5, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(200, 20)
        Me.Label5.Text = "Daten dezimal"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(5, 30)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(100, 20)
        Me.Label20.Text = "Letzte Antwort"
        '
        'lblTimerDataRec
        '
        Me.lblTimerDataRec.Location = New System.Drawing.Point(110, 30)
        Me.lblTimerDataRec.Name = "lblTimerDataRec"
        Me.lblTimerDataRec.Size = New System.Drawing.Size(150, 20)
        '
        'cmdClearTerm
        '
        Me.cmdClearTerm.Location = New System.Drawing.Point(360, 25)
        Me.cmdClearTerm.Name = "cmdClearTerm"
        Me.cmdClearTerm.Size = New System.Drawing.Size(135, 25)
        Me.cmdClearTerm.Text = "Terminal löschen"
        '
        'dgvDataDezimal
        '
        Me.dgvDataDezimal.AllowUserToAddRows = False
        Me.dgvDataDezimal.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8})
        Me.dgvDataDezimal.Location = New System.Drawing.Point(5, 55)
        Me.dgvDataDezimal.Name = "dgvDataDezimal"
        Me.dgvDataDezimal.Size = New System.Drawing.Size(495, 270)
        '
        'pnlMonitor
        '
        Me.pnlMonitor.Controls.Add(Me.dgrCellVolt)
        Me.pnlMonitor.Controls.Add(Me.btn1Lesen)
        Me.pnlMonitor.Controls.Add(Me.btnZLesen)
        Me.pnlMonitor.Controls.Add(Me.picZyklusLes)
        Me.pnlMonitor.Controls.Add(Me.lblLes)
        Me.pnlMonitor.Controls.Add(Me.btnTabVoll)
        Me.pnlMonitor.Controls.Add(Me.btnClearCellVolt)
        Me.pnlMonitor.Controls.Add(Me.Label56)
        Me.pnlMonitor.Controls.Add(Me.Label57)
        Me.pnlMonitor.Controls.Add(Me.udObere)
        Me.pnlMonitor.Controls.Add(Me.Label58)
        Me.pnlMonitor.Controls.Add(Me.udUntere)
        Me.pnlMonitor.Controls.Add(Me.Label48)
        Me.pnlMonitor.Controls.Add(Me.lblPcTime)
        Me.pnlMonitor.Controls.Add(Me.Label34)
        Me.pnlMonitor.Controls.Add(Me.lblFehleranz)
        Me.pnlMonitor.Controls.Add(Me.lblFehler)
        Me.pnlMonitor.Controls.Add(Me.lblStatus)
        Me.pnlMonitor.Controls.Add(Me.Label45)
        Me.pnlMonitor.Controls.Add(Me.lblRelais)
        Me.pnlMonitor.Controls.Add(Me.picR1)
        Me.pnlMonitor.Controls.Add(Me.picR2)
        Me.pnlMonitor.Controls.Add(Me.picR3)
        Me.pnlMonitor.Controls.Add(Me.Label32)
        Me.pnlMonitor.Controls.Add(Me.lblSpannung)
        Me.pnlMonitor.Controls.Add(Me.Label36)
        Me.pnlMonitor.Controls.Add(Me.lblStrom)
        Me.pnlMonitor.Controls.Add(Me.Label40)
        Me.pnlMonitor.Controls.Add(Me.lblVoltMax)
        Me.pnlMonitor.Controls.Add(Me.Label38)
        Me.pnlMonitor.Controls.Add(Me.lblVoltMin)
        Me.pnlMonitor.Controls.Add(Me.Label44)
        Me.pnlMonitor.Controls.Add(Me.lblVoltMean)
        Me.pnlMonitor.Controls.Add(Me.Label49)
        Me.pnlMonitor.Controls.Add(Me.lblTimeRead)
        Me.pnlMonitor.Controls.Add(Me.Label50)
        Me.pnlMonitor.Controls.Add(Me.Label37)
        Me.pnlMonitor.Controls.Add(Me.Label51)
        Me.pnlMonitor.Controls.Add(Me.lblCC)
        Me.pnlMonitor.Controls.Add(Me.Label52)
        Me.pnlMonitor.Controls.Add(Me.Label39)
        Me.pnlMonitor.Controls.Add(Me.Label53)
        Me.pnlMonitor.Controls.Add(Me.lblCoil)
        Me.pnlMonitor.Controls.Add(Me.Label42)
        Me.pnlMonitor.Location = New System.Drawing.Point(5, 5)
        Me.pnlMonitor.Name = "pnlMonitor"
        Me.pnlMonitor.Size = New System.Drawing.Size(1022, 440)
        '
        'dgrCellVolt
        '
        Me.dgrCellVolt.AllowUserToAddRows = False
        Me.dgrCellVolt.Location = New System.Drawing.Point(5, 5)
        Me.dgrCellVolt.Name = "dgrCellVolt"
        Me.dgrCellVolt.RowTemplate.Height = 40
        Me.dgrCellVolt.Size = New System.Drawing.Size(1002, 195)
        '
        'btn1Lesen
        '
        Me.btn1Lesen.Location = New System.Drawing.Point(5, 208)
        Me.btn1Lesen.Name = "btn1Lesen"
        Me.btn1Lesen.Size = New System.Drawing.Size(120, 30)
        Me.btn1Lesen.Text = "Einmal lesen"
        '
        'btnZLesen
        '
        Me.btnZLesen.BackColor = System.Drawing.Color.LightGray
        Me.btnZLesen.Location = New System.Drawing.Point(135, 208)
        Me.btnZLesen.Name = "btnZLesen"
        Me.btnZLesen.Size = New System.Drawing.Size(120, 30)
        Me.btnZLesen.Text = "Zyklisch Lesen"
        '
        'picZyklusLes
        '
        Me.picZyklusLes.BackColor = System.Drawing.Color.Blue
        Me.picZyklusLes.Location = New System.Drawing.Point(135, 241)
        Me.picZyklusLes.Name = "picZyklusLes"
        Me.picZyklusLes.Size = New System.Drawing.Size(12, 6)
        '
        'lblLes
        '
        Me.lblLes.Visible = False
        Me.lblLes.Location = New System.Drawing.Point(265, 215)
        Me.lblLes.Name = "lblLes"
        Me.lblLes.Size = New System.Drawing.Size(100, 20)
        Me.lblLes.Text = "liest ..."
        '
        'btnTabVoll
        '
        Me.btnTabVoll.Location = New System.Drawing.Point(380, 208)
        Me.btnTabVoll.Name = "btnTabVoll"
        Me.btnTabVoll.Size = New System.Drawing.Size(110, 30)
        Me.btnTabVoll.Text = "Testwerte"
        '
        'btnClearCellVolt
        '
        Me.btnClearCellVolt.Location = New System.Drawing.Point(500, 208)
        Me.btnClearCellVolt.Name = "btnClearCellVolt"
        Me.btnClearCellVolt.Size = New System.Drawing.Size(110, 30)
        Me.btnClearCellVolt.Text = "Tabelle löschen"
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(630, 215)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(90, 20)
        Me.Label56.Text = "Grenzen [V]:"
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(720, 215)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(45, 20)
        Me.Label57.Text = "Obere"
        '
        'udObere
        '
        Me.udObere.DecimalPlaces = 2
        Me.udObere.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.udObere.Maximum = New Decimal(5)
        Me.udObere.Value = New Decimal(New Integer() {425, 0, 0, 131072})
        Me.udObere.Location = New System.Drawing.Point(765, 212)
        Me.udObere.Name = "udObere"
        Me.udObere.Size = New System.Drawing.Size(60, 20)
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(840, 215)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(45, 20)
        Me.Label58.Text = "Untere"
        '
        'udUntere
        '
        Me.udUntere.DecimalPlaces = 2
        Me.udUntere.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.udUntere.Maximum = New Decimal(5)
        Me.udUntere.Value = New Decimal(New Integer() {320, 0, 0, 131072})
        Me.udUntere.Location = New System.Drawing.Point(885, 212)
        Me.udUntere.Name = "udUntere"
        Me.udUntere.Size = New System.Drawing.Size(60, 20)
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(5, 260)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(90, 20)
        Me.Label48.Text = "PC-Zeit"
        '
        'lblPcTime
        '
        Me.lblPcTime.Location = New System.Drawing.Point(95, 260)
        Me.lblPcTime.Name = "lblPcTime"
        Me.lblPcTime.Size = New System.Drawing.Size(130, 20)
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(240, 260)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(90, 20)
        Me.Label34.Text = "Fehler"
        '
        'lblFehleranz
        '
        Me.lblFehleranz.Location = New System.Drawing.Point(330, 260)
        Me.lblFehleranz.Name = "lblFehleranz"
        Me.lblFehleranz.Size = New System.Drawing.Size(60, 20)
        '
        'lblFehler
        '
        Me.lblFehler.Location = New System.Drawing.Point(400, 260)
        Me.lblFehler.Name = "lblFehler"
        Me.lblFehler.Size = New System.Drawing.Size(150, 20)
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(560, 260)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(150, 20)
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(5, 290)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(90, 20)
        Me.Label45.Text = "Relais"
        '
        'lblRelais
        '
        Me.lblRelais.Location = New System.Drawing.Point(95, 290)
        Me.lblRelais.Name = "lblRelais"
        Me.lblRelais.Size = New System.Drawing.Size(60, 20)
        '
        'picR1
        '
        Me.picR1.BackColor = System.Drawing.Color.Gray
        Me.picR1.Location = New System.Drawing.Point(160, 290)
        Me.picR1.Name = "picR1"
        Me.picR1.Size = New System.Drawing.Size(20, 20)
        '
        'picR2
        '
        Me.picR2.BackColor = System.Drawing.Color.Gray
        Me.picR2.Location = New System.Drawing.Point(185, 290)
        Me.picR2.Name = "picR2"
        Me.picR2.Size = New System.Drawing.Size(20, 20)
        '
        'picR3
        '
        Me.picR3.BackColor = System.Drawing.Color.Gray
        Me.picR3.Location = New System.Drawing.Point(210, 290)
        Me.picR3.Name = "picR3"
        Me.picR3.Size = New System.Drawing.Size(20, 20)
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(240, 290)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(90, 20)
        Me.Label32.Text = "Spannung [V]"
        '
        'lblSpannung
        '
        Me.lblSpannung.Location = New System.Drawing.Point(330, 290)
        Me.lblSpannung.Name = "lblSpannung"
        Me.lblSpannung.Size = New System.Drawing.Size(60, 20)
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(400, 290)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(70, 20)
        Me.Label36.Text = "Strom"
        '
        'lblStrom
        '
        Me.lblStrom.Location = New System.Drawing.Point(470, 290)
        Me.lblStrom.Name = "lblStrom"
        Me.lblStrom.Size = New System.Drawing.Size(60, 20)
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(5, 320)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(90, 20)
        Me.Label40.Text = "U max [V]"
        '
        'lblVoltMax
        '
        Me.lblVoltMax.Location = New System.Drawing.Point(95, 320)
        Me.lblVoltMax.Name = "lblVoltMax"
        Me.lblVoltMax.Size = New System.Drawing.Size(60, 20)
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(240, 320)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(90, 20)
        Me.Label38.Text = "U min [V]"
        '
        'lblVoltMin
        '
        Me.lblVoltMin.Location = New System.Drawing.Point(330, 320)
        Me.lblVoltMin.Name = "lblVoltMin"
        Me.lblVoltMin.Size = New System.Drawing.Size(60, 20)
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(400, 320)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(70, 20)
        Me.Label44.Text = "U mittel [V]"
        '
        'lblVoltMean
        '
        Me.lblVoltMean.Location = New System.Drawing.Point(470, 320)
        Me.lblVoltMean.Name = "lblVoltMean"
        Me.lblVoltMean.Size = New System.Drawing.Size(60, 20)
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(5, 350)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(90, 20)
        Me.Label49.Text = "Zeit CMC"
        '
        'lblTimeRead
        '
        Me.lblTimeRead.Location = New System.Drawing.Point(95, 350)
        Me.lblTimeRead.Name = "lblTimeRead"
        Me.lblTimeRead.Size = New System.Drawing.Size(100, 20)
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(200, 350)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(40, 20)
        Me.Label50.Text = "Hex"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(240, 350)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(90, 20)
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(5, 380)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(90, 20)
        Me.Label51.Text = "Coulomb"
        '
        'lblCC
        '
        Me.lblCC.Location = New System.Drawing.Point(95, 380)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(100, 20)
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(200, 380)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(40, 20)
        Me.Label52.Text = "Hex"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(240, 380)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(90, 20)
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(5, 410)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(90, 20)
        Me.Label53.Text = "Coil"
        '
        'lblCoil
        '
        Me.lblCoil.Location = New System.Drawing.Point(95, 410)
        Me.lblCoil.Name = "lblCoil"
        Me.lblCoil.Size = New System.Drawing.Size(100, 20)
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(200, 410)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(200, 20)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtAnzZellen)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.txtAnzModule)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.txtAnzGesamt)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.txtSpannungGesamt)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.txtStromGesamt)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.txtCellProBal)
        Me.GroupBox1.Controls.Add(Me.btnEingabeConfig)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 450)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(700, 190)
        Me.GroupBox1.Text = "Konfiguration"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(10, 25)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(130, 20)
        Me.Label16.Text = "Zellen pro Modul"
        '
        'txtAnzZellen
        '
        Me.txtAnzZellen.ReadOnly = True
        Me.txtAnzZellen.BackColor = System.Drawing.Color.MistyRose
        Me.txtAnzZellen.Location = New System.Drawing.Point(145, 22)
        Me.txtAnzZellen.Name = "txtAnzZellen"
        Me.txtAnzZellen.Size = New System.Drawing.Size(60, 20)
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(10, 55)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(130, 20)
        Me.Label23.Text = "Anzahl Module"
        '
        'txtAnzModule
        '
        Me.txtAnzModule.ReadOnly = True
        Me.txtAnzModule.BackColor = System.Drawing.Color.MistyRose
        Me.txtAnzModule.Location = New System.Drawing.Point(145, 52)
        Me.txtAnzModule.Name = "txtAnzModule"
        Me.txtAnzModule.Size = New System.Drawing.Size(60, 20)
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(10, 85)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(130, 20)
        Me.Label24.Text = "Zellen gesamt"
        '
        'txtAnzGesamt
        '
        Me.txtAnzGesamt.ReadOnly = True
        Me.txtAnzGesamt.BackColor = System.Drawing.Color.MistyRose
        Me.txtAnzGesamt.Location = New System.Drawing.Point(145, 82)
        Me.txtAnzGesamt.Name = "txtAnzGesamt"
        Me.txtAnzGesamt.Size = New System.Drawing.Size(60, 20)
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(240, 25)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(150, 20)
        Me.Label26.Text = "Spannung gesamt [V]"
        '
        'txtSpannungGesamt
        '
        Me.txtSpannungGesamt.ReadOnly = True
        Me.txtSpannungGesamt.BackColor = System.Drawing.Color.MistyRose
        Me.txtSpannungGesamt.Location = New System.Drawing.Point(395, 22)
        Me.txtSpannungGesamt.Name = "txtSpannungGesamt"
        Me.txtSpannungGesamt.Size = New System.Drawing.Size(60, 20)
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(240, 55)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(150, 20)
        Me.Label27.Text = "Strom gesamt [A]"
        '
        'txtStromGesamt
        '
        Me.txtStromGesamt.ReadOnly = True
        Me.txtStromGesamt.BackColor = System.Drawing.Color.MistyRose
        Me.txtStromGesamt.Location = New System.Drawing.Point(395, 52)
        Me.txtStromGesamt.Name = "txtStromGesamt"
        Me.txtStromGesamt.Size = New System.Drawing.Size(60, 20)
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(240, 85)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(150, 20)
        Me.Label31.Text = "Zellen pro Balancer"
        '
        'txtCellProBal
        '
        Me.txtCellProBal.ReadOnly = True
        Me.txtCellProBal.BackColor = System.Drawing.Color.MistyRose
        Me.txtCellProBal.Location = New System.Drawing.Point(395, 82)
        Me.txtCellProBal.Name = "txtCellProBal"
        Me.txtCellProBal.Size = New System.Drawing.Size(60, 20)
        '
        'btnEingabeConfig
        '
        Me.btnEingabeConfig.Location = New System.Drawing.Point(10, 130)
        Me.btnEingabeConfig.Name = "btnEingabeConfig"
        Me.btnEingabeConfig.Size = New System.Drawing.Size(200, 30)
        Me.btnEingabeConfig.Text = "Daten ändern nur zum Test"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.dgvParameter)
        Me.Panel9.Controls.Add(Me.btnParamRead)
        Me.Panel9.Controls.Add(Me.btnPaamWrite)
        Me.Panel9.Controls.Add(Me.btnWerkseinstellung)
        Me.Panel9.Controls.Add(Me.btnParamdateiLesen)
        Me.Panel9.Controls.Add(Me.btnParamdateiSpeichern)
        Me.Panel9.Controls.Add(Me.Label28)
        Me.Panel9.Controls.Add(Me.PictureBox2)
        Me.Panel9.Controls.Add(Me.PictureBox3)
        Me.Panel9.Location = New System.Drawing.Point(5, 5)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(800, 640)
        '
        'dgvParameter
        '
        Me.dgvParameter.AllowUserToAddRows = False
        Me.dgvParameter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column3, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
        Me.dgvParameter.Location = New System.Drawing.Point(5, 5)
        Me.dgvParameter.Name = "dgvParameter"
        Me.dgvParameter.Size = New System.Drawing.Size(560, 630)
        '
        'btnParamRead
        '
        Me.btnParamRead.Location = New System.Drawing.Point(580, 5)
        Me.btnParamRead.Name = "btnParamRead"
        Me.btnParamRead.Size = New System.Drawing.Size(200, 30)
        Me.btnParamRead.Text = "Parameter aus CMC lesen"
        '
        'btnPaamWrite
        '
        Me.btnPaamWrite.Location = New System.Drawing.Point(580, 40)
        Me.btnPaamWrite.Name = "btnPaamWrite"
        Me.btnPaamWrite.Size = New System.Drawing.Size(200, 30)
        Me.btnPaamWrite.Text = "Parameter in CMC schreiben"
        '
        'btnWerkseinstellung
        '
        Me.btnWerkseinstellung.Location = New System.Drawing.Point(580, 75)
        Me.btnWerkseinstellung.Name = "btnWerkseinstellung"
        Me.btnWerkseinstellung.Size = New System.Drawing.Size(200, 30)
        Me.btnWerkseinstellung.Text = "Werkseinstellung"
        '
        'btnParamdateiLesen
        '
        Me.btnParamdateiLesen.Location = New System.Drawing.Point(580, 110)
        Me.btnParamdateiLesen.Name = "btnParamdateiLesen"
        Me.btnParamdateiLesen.Size = New System.Drawing.Size(200, 30)
        Me.btnParamdateiLesen.Text = "Parameterdatei lesen"
        '
        'btnParamdateiSpeichern
        '
        Me.btnParamdateiSpeichern.Location = New System.Drawing.Point(580, 145)
        Me.btnParamdateiSpeichern.Name = "btnParamdateiSpeichern"
        Me.btnParamdateiSpeichern.Size = New System.Drawing.Size(200, 30)
        Me.btnParamdateiSpeichern.Text = "Parameterdatei speichern"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(580, 185)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(200, 40)
        Me.Label28.Text = "Parameterdateien: *.PAR"
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(580, 235)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(200, 150)
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(580, 395)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(200, 150)
        '
        'pnlConfig1
        '
        Me.pnlConfig1.Controls.Add(Me.Label4)
        Me.pnlConfig1.Controls.Add(Me.rbSeriell)
        Me.pnlConfig1.Controls.Add(Me.rbParallel)
        Me.pnlConfig1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlConfig1.Location = New System.Drawing.Point(815, 5)
        Me.pnlConfig1.Name = "pnlConfig1"
        Me.pnlConfig1.Size = New System.Drawing.Size(220, 100)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(5, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(200, 20)
        Me.Label4.Text = "Verschaltung der Module"
        '
        'rbSeriell
        '
        Me.rbSeriell.Checked = True
        Me.rbSeriell.Location = New System.Drawing.Point(5, 30)
        Me.rbSeriell.Name = "rbSeriell"
        Me.rbSeriell.Size = New System.Drawing.Size(100, 20)
        Me.rbSeriell.Text = "Seriell"
        '
        'rbParallel
        '
        Me.rbParallel.Location = New System.Drawing.Point(5, 55)
        Me.rbParallel.Name = "rbParallel"
        Me.rbParallel.Size = New System.Drawing.Size(100, 20)
        Me.rbParallel.Text = "Parallel"
        '
        'Column1
        '
        Me.Column1.HeaderText = "Wert 1"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 41
        '
        'Column2
        '
        Me.Column2.HeaderText = "Wert 2"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 41
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "1"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 41
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "2"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 41
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "1"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Width = 41
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "2"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Width = 41
        '
        'Column3
        '
        Me.Column3.HeaderText = "Parameter"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 250
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Wert"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 100
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Umrechnung"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 150
        '
        'Comm1
        '
        Me.Comm1.BaudRate = 19200
        '
        'timLogbuch
        '
        Me.timLogbuch.Interval = 10000
        '
        'frmStart
        '
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Tab)
        Me.Controls.Add(Me.txtTermSend)
        Me.Controls.Add(Me.txtTermRec)
        Me.Controls.Add(Me.sbrStatus)
        Me.Name = "frmStart"
        Me.Size = New System.Drawing.Size(1092, 785)
        Me.Text = "Battery-Monitor"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnInfo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAscii As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents sbrStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Tab As System.Windows.Forms.TabControl
    Friend WithEvents tabStart As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tabDirect As System.Windows.Forms.TabPage
    Friend WithEvents tabMon As System.Windows.Forms.TabPage
    Friend WithEvents tabConfig As System.Windows.Forms.TabPage
    Friend WithEvents txtTermSend As System.Windows.Forms.TextBox
    Friend WithEvents txtTermRec As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblC_Startup As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlDirectSende As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label_port As System.Windows.Forms.Label
    Friend WithEvents cboComPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Baud As System.Windows.Forms.Label
    Friend WithEvents cboBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents btnComOpen As System.Windows.Forms.Button
    Friend WithEvents btnComClose As System.Windows.Forms.Button
    Friend WithEvents picOpen As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboHandshake As System.Windows.Forms.ComboBox
    Friend WithEvents btnNewPort As System.Windows.Forms.Button
    Friend WithEvents cboDataBits As System.Windows.Forms.ComboBox
    Friend WithEvents cboParity As System.Windows.Forms.ComboBox
    Friend WithEvents cboStopBits As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Handshake As System.Windows.Forms.Label
    Friend WithEvents Label_Data As System.Windows.Forms.Label
    Friend WithEvents Label1_Parity As System.Windows.Forms.Label
    Friend WithEvents Label1_Stop As System.Windows.Forms.Label
    Friend WithEvents pnlCom As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TimerZyklus As System.Windows.Forms.Timer
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ntxtAnzahl As System.Windows.Forms.NumericUpDown
    Friend WithEvents ntxtStart As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboFunc As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ntxtAdr As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblDaten As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCRC As System.Windows.Forms.TextBox
    Friend WithEvents dgvDataSend As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdWriteRTU As System.Windows.Forms.Button
    Friend WithEvents lblDataRec2 As System.Windows.Forms.Label
    Friend WithEvents lblDataRec1 As System.Windows.Forms.Label
    Friend WithEvents lblDataRec0 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents dgvDataRec As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtRecDataCRC0 As System.Windows.Forms.TextBox
    Friend WithEvents txtRecDataCRC2 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtRecDataCRC3 As System.Windows.Forms.TextBox
    Friend WithEvents txtRecDataCRC1 As System.Windows.Forms.TextBox
    Friend WithEvents pnlMonitor As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblVersion_Startup As System.Windows.Forms.Label
    Friend WithEvents lblReceive_Direct As System.Windows.Forms.Label
    Friend WithEvents pnlConfig1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents rbSeriell As System.Windows.Forms.RadioButton
    Friend WithEvents rbParallel As System.Windows.Forms.RadioButton

End Class
