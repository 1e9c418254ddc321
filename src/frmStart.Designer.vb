<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStart
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabGCU73 = New System.Windows.Forms.TabPage()
        Me.tabGCU = New System.Windows.Forms.TabPage()
        Me.tabKL = New System.Windows.Forms.TabPage()
        Me.tabIND = New System.Windows.Forms.TabPage()
        Me.tabFAZ5 = New System.Windows.Forms.TabPage()
        Me.tabFAZ15 = New System.Windows.Forms.TabPage()
        Me.tabFAZMettler = New System.Windows.Forms.TabPage()
        Me.dgvGCU73 = New System.Windows.Forms.DataGridView()
        Me.btnVerbindenGCU73 = New System.Windows.Forms.Button()
        Me.btnTrennenGCU73 = New System.Windows.Forms.Button()
        Me.cboProtGCU73 = New System.Windows.Forms.ComboBox()
        Me.chkKontGCU73 = New System.Windows.Forms.CheckBox()
        Me.btnAbfrageGCU73 = New System.Windows.Forms.Button()
        Me.btnStartGCU73 = New System.Windows.Forms.Button()
        Me.btnAnhaltenGCU73 = New System.Windows.Forms.Button()
        Me.btnFortsetzenGCU73 = New System.Windows.Forms.Button()
        Me.btnNullstellenGCU73 = New System.Windows.Forms.Button()
        Me.grpSeriellGCU73 = New System.Windows.Forms.GroupBox()
        Me.lblComGCU73 = New System.Windows.Forms.Label()
        Me.numComGCU73 = New System.Windows.Forms.NumericUpDown()
        Me.lblBaudGCU73 = New System.Windows.Forms.Label()
        Me.cboBaudGCU73 = New System.Windows.Forms.ComboBox()
        Me.lblParitätGCU73 = New System.Windows.Forms.Label()
        Me.cboParitätGCU73 = New System.Windows.Forms.ComboBox()
        Me.lblBitsGCU73 = New System.Windows.Forms.Label()
        Me.numBitsGCU73 = New System.Windows.Forms.NumericUpDown()
        Me.btnÖffnenGCU73 = New System.Windows.Forms.Button()
        Me.btnSendenGCU73 = New System.Windows.Forms.Button()
        Me.btnSchließenGCU73 = New System.Windows.Forms.Button()
        Me.lblStatusGCU73 = New System.Windows.Forms.Label()
        Me.lstWerteGCU73 = New System.Windows.Forms.ListBox()
        Me.rtbGCU73 = New System.Windows.Forms.RichTextBox()
        Me.dgvGCU = New System.Windows.Forms.DataGridView()
        Me.btnVerbindenGCU = New System.Windows.Forms.Button()
        Me.btnTrennenGCU = New System.Windows.Forms.Button()
        Me.cboProtGCU = New System.Windows.Forms.ComboBox()
        Me.chkKontGCU = New System.Windows.Forms.CheckBox()
        Me.btnAbfrageGCU = New System.Windows.Forms.Button()
        Me.btnVorhaltGCU = New System.Windows.Forms.Button()
        Me.btnStartGCU = New System.Windows.Forms.Button()
        Me.btnAnhaltenGCU = New System.Windows.Forms.Button()
        Me.btnFortsetzenGCU = New System.Windows.Forms.Button()
        Me.btnTarierenGCU = New System.Windows.Forms.Button()
        Me.btnMesswertLöschenGCU = New System.Windows.Forms.Button()
        Me.btnResetGCU = New System.Windows.Forms.Button()
        Me.btnSpeicherLöschenGCU = New System.Windows.Forms.Button()
        Me.numSollwertGCU = New System.Windows.Forms.NumericUpDown()
        Me.btnSollwertGCU = New System.Windows.Forms.Button()
        Me.numKorrekturfaktorGCU = New System.Windows.Forms.NumericUpDown()
        Me.btnKorrekturfaktorGCU = New System.Windows.Forms.Button()
        Me.grpSeriellGCU = New System.Windows.Forms.GroupBox()
        Me.lblComGCU = New System.Windows.Forms.Label()
        Me.numComGCU = New System.Windows.Forms.NumericUpDown()
        Me.lblBaudGCU = New System.Windows.Forms.Label()
        Me.cboBaudGCU = New System.Windows.Forms.ComboBox()
        Me.lblParitätGCU = New System.Windows.Forms.Label()
        Me.cboParitätGCU = New System.Windows.Forms.ComboBox()
        Me.lblBitsGCU = New System.Windows.Forms.Label()
        Me.numBitsGCU = New System.Windows.Forms.NumericUpDown()
        Me.btnÖffnenGCU = New System.Windows.Forms.Button()
        Me.btnSendenGCU = New System.Windows.Forms.Button()
        Me.btnSchließenGCU = New System.Windows.Forms.Button()
        Me.lblStatusGCU = New System.Windows.Forms.Label()
        Me.lstWerteGCU = New System.Windows.Forms.ListBox()
        Me.rtbGCU = New System.Windows.Forms.RichTextBox()
        Me.dgvKL = New System.Windows.Forms.DataGridView()
        Me.btnVerbindenKL = New System.Windows.Forms.Button()
        Me.btnTrennenKL = New System.Windows.Forms.Button()
        Me.btnStartKL = New System.Windows.Forms.Button()
        Me.btnEingängeKL = New System.Windows.Forms.Button()
        Me.btnLCDLöschenKL = New System.Windows.Forms.Button()
        Me.chkLCDSperrenKL = New System.Windows.Forms.CheckBox()
        Me.txtSchlüsselKL = New System.Windows.Forms.TextBox()
        Me.btnSchlüsselKL = New System.Windows.Forms.Button()
        Me.lblBuzzerDauerKL = New System.Windows.Forms.Label()
        Me.numBuzzerDauerKL = New System.Windows.Forms.NumericUpDown()
        Me.lblBuzzerAnzahlKL = New System.Windows.Forms.Label()
        Me.numBuzzerAnzahlKL = New System.Windows.Forms.NumericUpDown()
        Me.btnBuzzerKL = New System.Windows.Forms.Button()
        Me.lblRelaisNrKL = New System.Windows.Forms.Label()
        Me.numRelaisNrKL = New System.Windows.Forms.NumericUpDown()
        Me.chkRelaisEinKL = New System.Windows.Forms.CheckBox()
        Me.lblRelaisDauerKL = New System.Windows.Forms.Label()
        Me.numRelaisDauerKL = New System.Windows.Forms.NumericUpDown()
        Me.btnRelaisKL = New System.Windows.Forms.Button()
        Me.lblLCDXKL = New System.Windows.Forms.Label()
        Me.numLCDXKL = New System.Windows.Forms.NumericUpDown()
        Me.lblLCDYKL = New System.Windows.Forms.Label()
        Me.numLCDYKL = New System.Windows.Forms.NumericUpDown()
        Me.lblLCDGrößeKL = New System.Windows.Forms.Label()
        Me.numLCDGrößeKL = New System.Windows.Forms.NumericUpDown()
        Me.txtLCDKL = New System.Windows.Forms.TextBox()
        Me.btnLCDTextKL = New System.Windows.Forms.Button()
        Me.btnKarteVorhaltenKL = New System.Windows.Forms.Button()
        Me.btnStörungKL = New System.Windows.Forms.Button()
        Me.btnKarteErkanntKL = New System.Windows.Forms.Button()
        Me.btnKarteUngültigKL = New System.Windows.Forms.Button()
        Me.btnNachstartKL = New System.Windows.Forms.Button()
        Me.btnLeineZiehenKL = New System.Windows.Forms.Button()
        Me.btnDosierungLäuftKL = New System.Windows.Forms.Button()
        Me.lblStatusKL = New System.Windows.Forms.Label()
        Me.lstWerteKL = New System.Windows.Forms.ListBox()
        Me.rtbKL = New System.Windows.Forms.RichTextBox()
        Me.dgvIND = New System.Windows.Forms.DataGridView()
        Me.btnVerbindenIND = New System.Windows.Forms.Button()
        Me.btnTrennenIND = New System.Windows.Forms.Button()
        Me.btnProtokollIND = New System.Windows.Forms.Button()
        Me.lblStatusIND = New System.Windows.Forms.Label()
        Me.lstWerteIND = New System.Windows.Forms.ListBox()
        Me.rtbIND = New System.Windows.Forms.RichTextBox()
        Me.dgvFAZ5 = New System.Windows.Forms.DataGridView()
        Me.btnVerbindenFAZ5 = New System.Windows.Forms.Button()
        Me.btnTrennenFAZ5 = New System.Windows.Forms.Button()
        Me.numFAZ5 = New System.Windows.Forms.NumericUpDown()
        Me.btnSchreibenFAZ5 = New System.Windows.Forms.Button()
        Me.lblStatusFAZ5 = New System.Windows.Forms.Label()
        Me.rtbFAZ5 = New System.Windows.Forms.RichTextBox()
        Me.dgvFAZ15 = New System.Windows.Forms.DataGridView()
        Me.btnVerbindenFAZ15 = New System.Windows.Forms.Button()
        Me.btnTrennenFAZ15 = New System.Windows.Forms.Button()
        Me.lblZeileFAZ15 = New System.Windows.Forms.Label()
        Me.cboZeileFAZ15 = New System.Windows.Forms.ComboBox()
        Me.txtFAZ15 = New System.Windows.Forms.TextBox()
        Me.btnSchreibenFAZ15 = New System.Windows.Forms.Button()
        Me.lblStatusFAZ15 = New System.Windows.Forms.Label()
        Me.rtbFAZ15 = New System.Windows.Forms.RichTextBox()
        Me.dgvFAZMettler = New System.Windows.Forms.DataGridView()
        Me.btnVerbindenFAZMettler = New System.Windows.Forms.Button()
        Me.btnTrennenFAZMettler = New System.Windows.Forms.Button()
        Me.txtFAZMettler = New System.Windows.Forms.TextBox()
        Me.btnSchreibenFAZMettler = New System.Windows.Forms.Button()
        Me.lblStatusFAZMettler = New System.Windows.Forms.Label()
        Me.rtbFAZMettler = New System.Windows.Forms.RichTextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tmrWerte = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.tabGCU73.SuspendLayout()
        Me.tabGCU.SuspendLayout()
        Me.tabKL.SuspendLayout()
        Me.tabIND.SuspendLayout()
        Me.tabFAZ5.SuspendLayout()
        Me.tabFAZ15.SuspendLayout()
        Me.tabFAZMettler.SuspendLayout()
        Me.grpSeriellGCU73.SuspendLayout()
        Me.grpSeriellGCU.SuspendLayout()
        CType(Me.dgvGCU73, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numComGCU73, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBitsGCU73, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGCU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numSollwertGCU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numKorrekturfaktorGCU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numComGCU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBitsGCU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvKL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBuzzerDauerKL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBuzzerAnzahlKL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRelaisNrKL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRelaisDauerKL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numLCDXKL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numLCDYKL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numLCDGrößeKL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvIND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvFAZ5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFAZ5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvFAZ15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvFAZMettler, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabGCU73)
        Me.TabControl1.Controls.Add(Me.tabGCU)
        Me.TabControl1.Controls.Add(Me.tabKL)
        Me.TabControl1.Controls.Add(Me.tabIND)
        Me.TabControl1.Controls.Add(Me.tabFAZ5)
        Me.TabControl1.Controls.Add(Me.tabFAZ15)
        Me.TabControl1.Controls.Add(Me.tabFAZMettler)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(984, 700)
        Me.TabControl1.TabIndex = 0
        '
        'tabGCU73
        '
        Me.tabGCU73.Controls.Add(Me.dgvGCU73)
        Me.tabGCU73.Controls.Add(Me.btnVerbindenGCU73)
        Me.tabGCU73.Controls.Add(Me.btnTrennenGCU73)
        Me.tabGCU73.Controls.Add(Me.cboProtGCU73)
        Me.tabGCU73.Controls.Add(Me.chkKontGCU73)
        Me.tabGCU73.Controls.Add(Me.btnAbfrageGCU73)
        Me.tabGCU73.Controls.Add(Me.btnStartGCU73)
        Me.tabGCU73.Controls.Add(Me.btnAnhaltenGCU73)
        Me.tabGCU73.Controls.Add(Me.btnFortsetzenGCU73)
        Me.tabGCU73.Controls.Add(Me.btnNullstellenGCU73)
        Me.tabGCU73.Controls.Add(Me.grpSeriellGCU73)
        Me.tabGCU73.Controls.Add(Me.lblStatusGCU73)
        Me.tabGCU73.Controls.Add(Me.lstWerteGCU73)
        Me.tabGCU73.Controls.Add(Me.rtbGCU73)
        Me.tabGCU73.Location = New System.Drawing.Point(4, 22)
        Me.tabGCU73.Name = "tabGCU73"
        Me.tabGCU73.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGCU73.Size = New System.Drawing.Size(976, 674)
        Me.tabGCU73.TabIndex = 0
        Me.tabGCU73.Text = "GCU73"
        Me.tabGCU73.UseVisualStyleBackColor = True
        '
        'dgvGCU73
        '
        Me.dgvGCU73.AllowUserToAddRows = False
        Me.dgvGCU73.AllowUserToDeleteRows = False
        Me.dgvGCU73.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvGCU73.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGCU73.Location = New System.Drawing.Point(8, 8)
        Me.dgvGCU73.Name = "dgvGCU73"
        Me.dgvGCU73.ReadOnly = True
        Me.dgvGCU73.Size = New System.Drawing.Size(960, 64)
        Me.dgvGCU73.TabIndex = 0
        '
        'btnVerbindenGCU73
        '
        Me.btnVerbindenGCU73.Location = New System.Drawing.Point(8, 80)
        Me.btnVerbindenGCU73.Name = "btnVerbindenGCU73"
        Me.btnVerbindenGCU73.Size = New System.Drawing.Size(90, 23)
        Me.btnVerbindenGCU73.TabIndex = 1
        Me.btnVerbindenGCU73.Text = "Verbinden"
        Me.btnVerbindenGCU73.UseVisualStyleBackColor = True
        '
        'btnTrennenGCU73
        '
        Me.btnTrennenGCU73.Location = New System.Drawing.Point(104, 80)
        Me.btnTrennenGCU73.Name = "btnTrennenGCU73"
        Me.btnTrennenGCU73.Size = New System.Drawing.Size(90, 23)
        Me.btnTrennenGCU73.TabIndex = 2
        Me.btnTrennenGCU73.Text = "Trennen"
        Me.btnTrennenGCU73.UseVisualStyleBackColor = True
        '
        'cboProtGCU73
        '
        Me.cboProtGCU73.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProtGCU73.Location = New System.Drawing.Point(8, 114)
        Me.cboProtGCU73.Name = "cboProtGCU73"
        Me.cboProtGCU73.Size = New System.Drawing.Size(100, 23)
        Me.cboProtGCU73.TabIndex = 3
        '
        'chkKontGCU73
        '
        Me.chkKontGCU73.Location = New System.Drawing.Point(114, 114)
        Me.chkKontGCU73.Name = "chkKontGCU73"
        Me.chkKontGCU73.Size = New System.Drawing.Size(110, 24)
        Me.chkKontGCU73.TabIndex = 4
        Me.chkKontGCU73.Text = "kontinuierlich"
        '
        'btnAbfrageGCU73
        '
        Me.btnAbfrageGCU73.Location = New System.Drawing.Point(230, 114)
        Me.btnAbfrageGCU73.Name = "btnAbfrageGCU73"
        Me.btnAbfrageGCU73.Size = New System.Drawing.Size(90, 23)
        Me.btnAbfrageGCU73.TabIndex = 5
        Me.btnAbfrageGCU73.Text = "Abfrage"
        Me.btnAbfrageGCU73.UseVisualStyleBackColor = True
        '
        'btnStartGCU73
        '
        Me.btnStartGCU73.Location = New System.Drawing.Point(8, 144)
        Me.btnStartGCU73.Name = "btnStartGCU73"
        Me.btnStartGCU73.Size = New System.Drawing.Size(110, 23)
        Me.btnStartGCU73.TabIndex = 6
        Me.btnStartGCU73.Text = "Zyklus starten"
        Me.btnStartGCU73.UseVisualStyleBackColor = True
        '
        'btnAnhaltenGCU73
        '
        Me.btnAnhaltenGCU73.Location = New System.Drawing.Point(124, 144)
        Me.btnAnhaltenGCU73.Name = "btnAnhaltenGCU73"
        Me.btnAnhaltenGCU73.Size = New System.Drawing.Size(90, 23)
        Me.btnAnhaltenGCU73.TabIndex = 7
        Me.btnAnhaltenGCU73.Text = "Anhalten"
        Me.btnAnhaltenGCU73.UseVisualStyleBackColor = True
        '
        'btnFortsetzenGCU73
        '
        Me.btnFortsetzenGCU73.Location = New System.Drawing.Point(220, 144)
        Me.btnFortsetzenGCU73.Name = "btnFortsetzenGCU73"
        Me.btnFortsetzenGCU73.Size = New System.Drawing.Size(90, 23)
        Me.btnFortsetzenGCU73.TabIndex = 8
        Me.btnFortsetzenGCU73.Text = "Fortsetzen"
        Me.btnFortsetzenGCU73.UseVisualStyleBackColor = True
        '
        'btnNullstellenGCU73
        '
        Me.btnNullstellenGCU73.Location = New System.Drawing.Point(316, 144)
        Me.btnNullstellenGCU73.Name = "btnNullstellenGCU73"
        Me.btnNullstellenGCU73.Size = New System.Drawing.Size(90, 23)
        Me.btnNullstellenGCU73.TabIndex = 9
        Me.btnNullstellenGCU73.Text = "Nullstellen"
        Me.btnNullstellenGCU73.UseVisualStyleBackColor = True
        '
        'grpSeriellGCU73
        '
        Me.grpSeriellGCU73.Controls.Add(Me.lblComGCU73)
        Me.grpSeriellGCU73.Controls.Add(Me.numComGCU73)
        Me.grpSeriellGCU73.Controls.Add(Me.lblBaudGCU73)
        Me.grpSeriellGCU73.Controls.Add(Me.cboBaudGCU73)
        Me.grpSeriellGCU73.Controls.Add(Me.lblParitätGCU73)
        Me.grpSeriellGCU73.Controls.Add(Me.cboParitätGCU73)
        Me.grpSeriellGCU73.Controls.Add(Me.lblBitsGCU73)
        Me.grpSeriellGCU73.Controls.Add(Me.numBitsGCU73)
        Me.grpSeriellGCU73.Controls.Add(Me.btnÖffnenGCU73)
        Me.grpSeriellGCU73.Controls.Add(Me.btnSendenGCU73)
        Me.grpSeriellGCU73.Controls.Add(Me.btnSchließenGCU73)
        Me.grpSeriellGCU73.Location = New System.Drawing.Point(8, 178)
        Me.grpSeriellGCU73.Name = "grpSeriellGCU73"
        Me.grpSeriellGCU73.Size = New System.Drawing.Size(600, 84)
        Me.grpSeriellGCU73.TabIndex = 10
        Me.grpSeriellGCU73.Text = "Serielle Schnittstelle"
        '
        'lblComGCU73
        '
        Me.lblComGCU73.Location = New System.Drawing.Point(8, 20)
        Me.lblComGCU73.Name = "lblComGCU73"
        Me.lblComGCU73.Size = New System.Drawing.Size(40, 23)
        Me.lblComGCU73.TabIndex = 0
        Me.lblComGCU73.Text = "COM"
        Me.lblComGCU73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numComGCU73
        '
        Me.numComGCU73.Location = New System.Drawing.Point(54, 20)
        Me.numComGCU73.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numComGCU73.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numComGCU73.Name = "numComGCU73"
        Me.numComGCU73.Size = New System.Drawing.Size(50, 23)
        Me.numComGCU73.TabIndex = 1
        Me.numComGCU73.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblBaudGCU73
        '
        Me.lblBaudGCU73.Location = New System.Drawing.Point(110, 20)
        Me.lblBaudGCU73.Name = "lblBaudGCU73"
        Me.lblBaudGCU73.Size = New System.Drawing.Size(40, 23)
        Me.lblBaudGCU73.TabIndex = 2
        Me.lblBaudGCU73.Text = "Baud"
        Me.lblBaudGCU73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboBaudGCU73
        '
        Me.cboBaudGCU73.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboBaudGCU73.Items.AddRange(New Object() {"9600", "19200", "38400", "57600", "115200"})
        Me.cboBaudGCU73.Location = New System.Drawing.Point(156, 20)
        Me.cboBaudGCU73.Name = "cboBaudGCU73"
        Me.cboBaudGCU73.Size = New System.Drawing.Size(80, 23)
        Me.cboBaudGCU73.TabIndex = 3
        Me.cboBaudGCU73.Text = "9600"
        '
        'lblParitätGCU73
        '
        Me.lblParitätGCU73.Location = New System.Drawing.Point(242, 20)
        Me.lblParitätGCU73.Name = "lblParitätGCU73"
        Me.lblParitätGCU73.Size = New System.Drawing.Size(50, 23)
        Me.lblParitätGCU73.TabIndex = 4
        Me.lblParitätGCU73.Text = "Parität"
        Me.lblParitätGCU73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboParitätGCU73
        '
        Me.cboParitätGCU73.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParitätGCU73.Location = New System.Drawing.Point(298, 20)
        Me.cboParitätGCU73.Name = "cboParitätGCU73"
        Me.cboParitätGCU73.Size = New System.Drawing.Size(80, 23)
        Me.cboParitätGCU73.TabIndex = 5
        '
        'lblBitsGCU73
        '
        Me.lblBitsGCU73.Location = New System.Drawing.Point(384, 20)
        Me.lblBitsGCU73.Name = "lblBitsGCU73"
        Me.lblBitsGCU73.Size = New System.Drawing.Size(65, 23)
        Me.lblBitsGCU73.TabIndex = 6
        Me.lblBitsGCU73.Text = "Datenbits"
        Me.lblBitsGCU73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numBitsGCU73
        '
        Me.numBitsGCU73.Location = New System.Drawing.Point(455, 20)
        Me.numBitsGCU73.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.numBitsGCU73.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numBitsGCU73.Name = "numBitsGCU73"
        Me.numBitsGCU73.Size = New System.Drawing.Size(50, 23)
        Me.numBitsGCU73.TabIndex = 7
        Me.numBitsGCU73.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'btnÖffnenGCU73
        '
        Me.btnÖffnenGCU73.Location = New System.Drawing.Point(8, 50)
        Me.btnÖffnenGCU73.Name = "btnÖffnenGCU73"
        Me.btnÖffnenGCU73.Size = New System.Drawing.Size(90, 23)
        Me.btnÖffnenGCU73.TabIndex = 8
        Me.btnÖffnenGCU73.Text = "Öffnen"
        Me.btnÖffnenGCU73.UseVisualStyleBackColor = True
        '
        'btnSendenGCU73
        '
        Me.btnSendenGCU73.Location = New System.Drawing.Point(104, 50)
        Me.btnSendenGCU73.Name = "btnSendenGCU73"
        Me.btnSendenGCU73.Size = New System.Drawing.Size(90, 23)
        Me.btnSendenGCU73.TabIndex = 9
        Me.btnSendenGCU73.Text = "Senden"
        Me.btnSendenGCU73.UseVisualStyleBackColor = True
        '
        'btnSchließenGCU73
        '
        Me.btnSchließenGCU73.Location = New System.Drawing.Point(200, 50)
        Me.btnSchließenGCU73.Name = "btnSchließenGCU73"
        Me.btnSchließenGCU73.Size = New System.Drawing.Size(90, 23)
        Me.btnSchließenGCU73.TabIndex = 10
        Me.btnSchließenGCU73.Text = "Schließen"
        Me.btnSchließenGCU73.UseVisualStyleBackColor = True
        '
        'lblStatusGCU73
        '
        Me.lblStatusGCU73.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatusGCU73.Location = New System.Drawing.Point(620, 80)
        Me.lblStatusGCU73.Name = "lblStatusGCU73"
        Me.lblStatusGCU73.Size = New System.Drawing.Size(348, 23)
        Me.lblStatusGCU73.TabIndex = 11
        Me.lblStatusGCU73.Text = "Status"
        Me.lblStatusGCU73.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstWerteGCU73
        '
        Me.lstWerteGCU73.FormattingEnabled = True
        Me.lstWerteGCU73.Location = New System.Drawing.Point(620, 110)
        Me.lstWerteGCU73.Name = "lstWerteGCU73"
        Me.lstWerteGCU73.Size = New System.Drawing.Size(348, 200)
        Me.lstWerteGCU73.TabIndex = 12
        '
        'rtbGCU73
        '
        Me.rtbGCU73.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbGCU73.Location = New System.Drawing.Point(8, 322)
        Me.rtbGCU73.Name = "rtbGCU73"
        Me.rtbGCU73.ReadOnly = True
        Me.rtbGCU73.Size = New System.Drawing.Size(960, 350)
        Me.rtbGCU73.TabIndex = 13
        Me.rtbGCU73.Text = ""
        '
        'tabGCU
        '
        Me.tabGCU.Controls.Add(Me.dgvGCU)
        Me.tabGCU.Controls.Add(Me.btnVerbindenGCU)
        Me.tabGCU.Controls.Add(Me.btnTrennenGCU)
        Me.tabGCU.Controls.Add(Me.cboProtGCU)
        Me.tabGCU.Controls.Add(Me.chkKontGCU)
        Me.tabGCU.Controls.Add(Me.btnAbfrageGCU)
        Me.tabGCU.Controls.Add(Me.btnVorhaltGCU)
        Me.tabGCU.Controls.Add(Me.btnStartGCU)
        Me.tabGCU.Controls.Add(Me.btnAnhaltenGCU)
        Me.tabGCU.Controls.Add(Me.btnFortsetzenGCU)
        Me.tabGCU.Controls.Add(Me.btnTarierenGCU)
        Me.tabGCU.Controls.Add(Me.btnMesswertLöschenGCU)
        Me.tabGCU.Controls.Add(Me.btnResetGCU)
        Me.tabGCU.Controls.Add(Me.btnSpeicherLöschenGCU)
        Me.tabGCU.Controls.Add(Me.numSollwertGCU)
        Me.tabGCU.Controls.Add(Me.btnSollwertGCU)
        Me.tabGCU.Controls.Add(Me.numKorrekturfaktorGCU)
        Me.tabGCU.Controls.Add(Me.btnKorrekturfaktorGCU)
        Me.tabGCU.Controls.Add(Me.grpSeriellGCU)
        Me.tabGCU.Controls.Add(Me.lblStatusGCU)
        Me.tabGCU.Controls.Add(Me.lstWerteGCU)
        Me.tabGCU.Controls.Add(Me.rtbGCU)
        Me.tabGCU.Location = New System.Drawing.Point(4, 22)
        Me.tabGCU.Name = "tabGCU"
        Me.tabGCU.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGCU.Size = New System.Drawing.Size(976, 674)
        Me.tabGCU.TabIndex = 1
        Me.tabGCU.Text = "GCU 64/50"
        Me.tabGCU.UseVisualStyleBackColor = True
        '
        'dgvGCU
        '
        Me.dgvGCU.AllowUserToAddRows = False
        Me.dgvGCU.AllowUserToDeleteRows = False
        Me.dgvGCU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvGCU.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGCU.Location = New System.Drawing.Point(8, 8)
        Me.dgvGCU.Name = "dgvGCU"
        Me.dgvGCU.ReadOnly = True
        Me.dgvGCU.Size = New System.Drawing.Size(960, 64)
        Me.dgvGCU.TabIndex = 0
        '
        'btnVerbindenGCU
        '
        Me.btnVerbindenGCU.Location = New System.Drawing.Point(8, 80)
        Me.btnVerbindenGCU.Name = "btnVerbindenGCU"
        Me.btnVerbindenGCU.Size = New System.Drawing.Size(90, 23)
        Me.btnVerbindenGCU.TabIndex = 1
        Me.btnVerbindenGCU.Text = "Verbinden"
        Me.btnVerbindenGCU.UseVisualStyleBackColor = True
        '
        'btnTrennenGCU
        '
        Me.btnTrennenGCU.Location = New System.Drawing.Point(104, 80)
        Me.btnTrennenGCU.Name = "btnTrennenGCU"
        Me.btnTrennenGCU.Size = New System.Drawing.Size(90, 23)
        Me.btnTrennenGCU.TabIndex = 2
        Me.btnTrennenGCU.Text = "Trennen"
        Me.btnTrennenGCU.UseVisualStyleBackColor = True
        '
        'cboProtGCU
        '
        Me.cboProtGCU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProtGCU.Location = New System.Drawing.Point(8, 114)
        Me.cboProtGCU.Name = "cboProtGCU"
        Me.cboProtGCU.Size = New System.Drawing.Size(100, 23)
        Me.cboProtGCU.TabIndex = 3
        '
        'chkKontGCU
        '
        Me.chkKontGCU.Location = New System.Drawing.Point(114, 114)
        Me.chkKontGCU.Name = "chkKontGCU"
        Me.chkKontGCU.Size = New System.Drawing.Size(110, 24)
        Me.chkKontGCU.TabIndex = 4
        Me.chkKontGCU.Text = "kontinuierlich"
        '
        'btnAbfrageGCU
        '
        Me.btnAbfrageGCU.Location = New System.Drawing.Point(230, 114)
        Me.btnAbfrageGCU.Name = "btnAbfrageGCU"
        Me.btnAbfrageGCU.Size = New System.Drawing.Size(90, 23)
        Me.btnAbfrageGCU.TabIndex = 5
        Me.btnAbfrageGCU.Text = "Abfrage"
        Me.btnAbfrageGCU.UseVisualStyleBackColor = True
        '
        'btnVorhaltGCU
        '
        Me.btnVorhaltGCU.Location = New System.Drawing.Point(326, 114)
        Me.btnVorhaltGCU.Name = "btnVorhaltGCU"
        Me.btnVorhaltGCU.Size = New System.Drawing.Size(110, 23)
        Me.btnVorhaltGCU.TabIndex = 6
        Me.btnVorhaltGCU.Text = "Vorhalt lesen"
        Me.btnVorhaltGCU.UseVisualStyleBackColor = True
        '
        'btnStartGCU
        '
        Me.btnStartGCU.Location = New System.Drawing.Point(8, 144)
        Me.btnStartGCU.Name = "btnStartGCU"
        Me.btnStartGCU.Size = New System.Drawing.Size(110, 23)
        Me.btnStartGCU.TabIndex = 7
        Me.btnStartGCU.Text = "Zyklus starten"
        Me.btnStartGCU.UseVisualStyleBackColor = True
        '
        'btnAnhaltenGCU
        '
        Me.btnAnhaltenGCU.Location = New System.Drawing.Point(124, 144)
        Me.btnAnhaltenGCU.Name = "btnAnhaltenGCU"
        Me.btnAnhaltenGCU.Size = New System.Drawing.Size(90, 23)
        Me.btnAnhaltenGCU.TabIndex = 8
        Me.btnAnhaltenGCU.Text = "Anhalten"
        Me.btnAnhaltenGCU.UseVisualStyleBackColor = True
        '
        'btnFortsetzenGCU
        '
        Me.btnFortsetzenGCU.Location = New System.Drawing.Point(220, 144)
        Me.btnFortsetzenGCU.Name = "btnFortsetzenGCU"
        Me.btnFortsetzenGCU.Size = New System.Drawing.Size(90, 23)
        Me.btnFortsetzenGCU.TabIndex = 9
        Me.btnFortsetzenGCU.Text = "Fortsetzen"
        Me.btnFortsetzenGCU.UseVisualStyleBackColor = True
        '
        'btnTarierenGCU
        '
        Me.btnTarierenGCU.Location = New System.Drawing.Point(8, 174)
        Me.btnTarierenGCU.Name = "btnTarierenGCU"
        Me.btnTarierenGCU.Size = New System.Drawing.Size(90, 23)
        Me.btnTarierenGCU.TabIndex = 10
        Me.btnTarierenGCU.Text = "Tarieren"
        Me.btnTarierenGCU.UseVisualStyleBackColor = True
        '
        'btnMesswertLöschenGCU
        '
        Me.btnMesswertLöschenGCU.Location = New System.Drawing.Point(104, 174)
        Me.btnMesswertLöschenGCU.Name = "btnMesswertLöschenGCU"
        Me.btnMesswertLöschenGCU.Size = New System.Drawing.Size(120, 23)
        Me.btnMesswertLöschenGCU.TabIndex = 11
        Me.btnMesswertLöschenGCU.Text = "Messwert löschen"
        Me.btnMesswertLöschenGCU.UseVisualStyleBackColor = True
        '
        'btnResetGCU
        '
        Me.btnResetGCU.Location = New System.Drawing.Point(230, 174)
        Me.btnResetGCU.Name = "btnResetGCU"
        Me.btnResetGCU.Size = New System.Drawing.Size(90, 23)
        Me.btnResetGCU.TabIndex = 12
        Me.btnResetGCU.Text = "Reset"
        Me.btnResetGCU.UseVisualStyleBackColor = True
        '
        'btnSpeicherLöschenGCU
        '
        Me.btnSpeicherLöschenGCU.Location = New System.Drawing.Point(326, 174)
        Me.btnSpeicherLöschenGCU.Name = "btnSpeicherLöschenGCU"
        Me.btnSpeicherLöschenGCU.Size = New System.Drawing.Size(120, 23)
        Me.btnSpeicherLöschenGCU.TabIndex = 13
        Me.btnSpeicherLöschenGCU.Text = "Speicher löschen"
        Me.btnSpeicherLöschenGCU.UseVisualStyleBackColor = True
        '
        'numSollwertGCU
        '
        Me.numSollwertGCU.Location = New System.Drawing.Point(8, 204)
        Me.numSollwertGCU.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.numSollwertGCU.Name = "numSollwertGCU"
        Me.numSollwertGCU.Size = New System.Drawing.Size(100, 23)
        Me.numSollwertGCU.TabIndex = 14
        '
        'btnSollwertGCU
        '
        Me.btnSollwertGCU.Location = New System.Drawing.Point(114, 204)
        Me.btnSollwertGCU.Name = "btnSollwertGCU"
        Me.btnSollwertGCU.Size = New System.Drawing.Size(90, 23)
        Me.btnSollwertGCU.TabIndex = 15
        Me.btnSollwertGCU.Text = "Sollwert"
        Me.btnSollwertGCU.UseVisualStyleBackColor = True
        '
        'numKorrekturfaktorGCU
        '
        Me.numKorrekturfaktorGCU.Location = New System.Drawing.Point(210, 204)
        Me.numKorrekturfaktorGCU.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numKorrekturfaktorGCU.Name = "numKorrekturfaktorGCU"
        Me.numKorrekturfaktorGCU.Size = New System.Drawing.Size(100, 23)
        Me.numKorrekturfaktorGCU.TabIndex = 16
        '
        'btnKorrekturfaktorGCU
        '
        Me.btnKorrekturfaktorGCU.Location = New System.Drawing.Point(316, 204)
        Me.btnKorrekturfaktorGCU.Name = "btnKorrekturfaktorGCU"
        Me.btnKorrekturfaktorGCU.Size = New System.Drawing.Size(110, 23)
        Me.btnKorrekturfaktorGCU.TabIndex = 17
        Me.btnKorrekturfaktorGCU.Text = "Korrekturfaktor"
        Me.btnKorrekturfaktorGCU.UseVisualStyleBackColor = True
        '
        'grpSeriellGCU
        '
        Me.grpSeriellGCU.Controls.Add(Me.lblComGCU)
        Me.grpSeriellGCU.Controls.Add(Me.numComGCU)
        Me.grpSeriellGCU.Controls.Add(Me.lblBaudGCU)
        Me.grpSeriellGCU.Controls.Add(Me.cboBaudGCU)
        Me.grpSeriellGCU.Controls.Add(Me.lblParitätGCU)
        Me.grpSeriellGCU.Controls.Add(Me.cboParitätGCU)
        Me.grpSeriellGCU.Controls.Add(Me.lblBitsGCU)
        Me.grpSeriellGCU.Controls.Add(Me.numBitsGCU)
        Me.grpSeriellGCU.Controls.Add(Me.btnÖffnenGCU)
        Me.grpSeriellGCU.Controls.Add(Me.btnSendenGCU)
        Me.grpSeriellGCU.Controls.Add(Me.btnSchließenGCU)
        Me.grpSeriellGCU.Location = New System.Drawing.Point(8, 238)
        Me.grpSeriellGCU.Name = "grpSeriellGCU"
        Me.grpSeriellGCU.Size = New System.Drawing.Size(600, 84)
        Me.grpSeriellGCU.TabIndex = 18
        Me.grpSeriellGCU.Text = "Serielle Schnittstelle"
        '
        'lblComGCU
        '
        Me.lblComGCU.Location = New System.Drawing.Point(8, 20)
        Me.lblComGCU.Name = "lblComGCU"
        Me.lblComGCU.Size = New System.Drawing.Size(40, 23)
        Me.lblComGCU.TabIndex = 0
        Me.lblComGCU.Text = "COM"
        Me.lblComGCU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numComGCU
        '
        Me.numComGCU.Location = New System.Drawing.Point(54, 20)
        Me.numComGCU.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numComGCU.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numComGCU.Name = "numComGCU"
        Me.numComGCU.Size = New System.Drawing.Size(50, 23)
        Me.numComGCU.TabIndex = 1
        Me.numComGCU.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblBaudGCU
        '
        Me.lblBaudGCU.Location = New System.Drawing.Point(110, 20)
        Me.lblBaudGCU.Name = "lblBaudGCU"
        Me.lblBaudGCU.Size = New System.Drawing.Size(40, 23)
        Me.lblBaudGCU.TabIndex = 2
        Me.lblBaudGCU.Text = "Baud"
        Me.lblBaudGCU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboBaudGCU
        '
        Me.cboBaudGCU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboBaudGCU.Items.AddRange(New Object() {"9600", "19200", "38400", "57600", "115200"})
        Me.cboBaudGCU.Location = New System.Drawing.Point(156, 20)
        Me.cboBaudGCU.Name = "cboBaudGCU"
        Me.cboBaudGCU.Size = New System.Drawing.Size(80, 23)
        Me.cboBaudGCU.TabIndex = 3
        Me.cboBaudGCU.Text = "9600"
        '
        'lblParitätGCU
        '
        Me.lblParitätGCU.Location = New System.Drawing.Point(242, 20)
        Me.lblParitätGCU.Name = "lblParitätGCU"
        Me.lblParitätGCU.Size = New System.Drawing.Size(50, 23)
        Me.lblParitätGCU.TabIndex = 4
        Me.lblParitätGCU.Text = "Parität"
        Me.lblParitätGCU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboParitätGCU
        '
        Me.cboParitätGCU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParitätGCU.Location = New System.Drawing.Point(298, 20)
        Me.cboParitätGCU.Name = "cboParitätGCU"
        Me.cboParitätGCU.Size = New System.Drawing.Size(80, 23)
        Me.cboParitätGCU.TabIndex = 5
        '
        'lblBitsGCU
        '
        Me.lblBitsGCU.Location = New System.Drawing.Point(384, 20)
        Me.lblBitsGCU.Name = "lblBitsGCU"
        Me.lblBitsGCU.Size = New System.Drawing.Size(65, 23)
        Me.lblBitsGCU.TabIndex = 6
        Me.lblBitsGCU.Text = "Datenbits"
        Me.lblBitsGCU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numBitsGCU
        '
        Me.numBitsGCU.Location = New System.Drawing.Point(455, 20)
        Me.numBitsGCU.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.numBitsGCU.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numBitsGCU.Name = "numBitsGCU"
        Me.numBitsGCU.Size = New System.Drawing.Size(50, 23)
        Me.numBitsGCU.TabIndex = 7
        Me.numBitsGCU.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'btnÖffnenGCU
        '
        Me.btnÖffnenGCU.Location = New System.Drawing.Point(8, 50)
        Me.btnÖffnenGCU.Name = "btnÖffnenGCU"
        Me.btnÖffnenGCU.Size = New System.Drawing.Size(90, 23)
        Me.btnÖffnenGCU.TabIndex = 8
        Me.btnÖffnenGCU.Text = "Öffnen"
        Me.btnÖffnenGCU.UseVisualStyleBackColor = True
        '
        'btnSendenGCU
        '
        Me.btnSendenGCU.Location = New System.Drawing.Point(104, 50)
        Me.btnSendenGCU.Name = "btnSendenGCU"
        Me.btnSendenGCU.Size = New System.Drawing.Size(90, 23)
        Me.btnSendenGCU.TabIndex = 9
        Me.btnSendenGCU.Text = "Senden"
        Me.btnSendenGCU.UseVisualStyleBackColor = True
        '
        'btnSchließenGCU
        '
        Me.btnSchließenGCU.Location = New System.Drawing.Point(200, 50)
        Me.btnSchließenGCU.Name = "btnSchließenGCU"
        Me.btnSchließenGCU.Size = New System.Drawing.Size(90, 23)
        Me.btnSchließenGCU.TabIndex = 10
        Me.btnSchließenGCU.Text = "Schließen"
        Me.btnSchließenGCU.UseVisualStyleBackColor = True
        '
        'lblStatusGCU
        '
        Me.lblStatusGCU.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatusGCU.Location = New System.Drawing.Point(620, 80)
        Me.lblStatusGCU.Name = "lblStatusGCU"
        Me.lblStatusGCU.Size = New System.Drawing.Size(348, 23)
        Me.lblStatusGCU.TabIndex = 19
        Me.lblStatusGCU.Text = "Status"
        Me.lblStatusGCU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstWerteGCU
        '
        Me.lstWerteGCU.FormattingEnabled = True
        Me.lstWerteGCU.Location = New System.Drawing.Point(620, 110)
        Me.lstWerteGCU.Name = "lstWerteGCU"
        Me.lstWerteGCU.Size = New System.Drawing.Size(348, 200)
        Me.lstWerteGCU.TabIndex = 20
        '
        'rtbGCU
        '
        Me.rtbGCU.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbGCU.Location = New System.Drawing.Point(8, 334)
        Me.rtbGCU.Name = "rtbGCU"
        Me.rtbGCU.ReadOnly = True
        Me.rtbGCU.Size = New System.Drawing.Size(960, 338)
        Me.rtbGCU.TabIndex = 21
        Me.rtbGCU.Text = ""
        '
        'tabKL
        '
        Me.tabKL.Controls.Add(Me.dgvKL)
        Me.tabKL.Controls.Add(Me.btnVerbindenKL)
        Me.tabKL.Controls.Add(Me.btnTrennenKL)
        Me.tabKL.Controls.Add(Me.btnStartKL)
        Me.tabKL.Controls.Add(Me.btnEingängeKL)
        Me.tabKL.Controls.Add(Me.btnLCDLöschenKL)
        Me.tabKL.Controls.Add(Me.chkLCDSperrenKL)
        Me.tabKL.Controls.Add(Me.txtSchlüsselKL)
        Me.tabKL.Controls.Add(Me.btnSchlüsselKL)
        Me.tabKL.Controls.Add(Me.lblBuzzerDauerKL)
        Me.tabKL.Controls.Add(Me.numBuzzerDauerKL)
        Me.tabKL.Controls.Add(Me.lblBuzzerAnzahlKL)
        Me.tabKL.Controls.Add(Me.numBuzzerAnzahlKL)
        Me.tabKL.Controls.Add(Me.btnBuzzerKL)
        Me.tabKL.Controls.Add(Me.lblRelaisNrKL)
        Me.tabKL.Controls.Add(Me.numRelaisNrKL)
        Me.tabKL.Controls.Add(Me.chkRelaisEinKL)
        Me.tabKL.Controls.Add(Me.lblRelaisDauerKL)
        Me.tabKL.Controls.Add(Me.numRelaisDauerKL)
        Me.tabKL.Controls.Add(Me.btnRelaisKL)
        Me.tabKL.Controls.Add(Me.lblLCDXKL)
        Me.tabKL.Controls.Add(Me.numLCDXKL)
        Me.tabKL.Controls.Add(Me.lblLCDYKL)
        Me.tabKL.Controls.Add(Me.numLCDYKL)
        Me.tabKL.Controls.Add(Me.lblLCDGrößeKL)
        Me.tabKL.Controls.Add(Me.numLCDGrößeKL)
        Me.tabKL.Controls.Add(Me.txtLCDKL)
        Me.tabKL.Controls.Add(Me.btnLCDTextKL)
        Me.tabKL.Controls.Add(Me.btnKarteVorhaltenKL)
        Me.tabKL.Controls.Add(Me.btnStörungKL)
        Me.tabKL.Controls.Add(Me.btnKarteErkanntKL)
        Me.tabKL.Controls.Add(Me.btnKarteUngültigKL)
        Me.tabKL.Controls.Add(Me.btnNachstartKL)
        Me.tabKL.Controls.Add(Me.btnLeineZiehenKL)
        Me.tabKL.Controls.Add(Me.btnDosierungLäuftKL)
        Me.tabKL.Controls.Add(Me.lblStatusKL)
        Me.tabKL.Controls.Add(Me.lstWerteKL)
        Me.tabKL.Controls.Add(Me.rtbKL)
        Me.tabKL.Location = New System.Drawing.Point(4, 22)
        Me.tabKL.Name = "tabKL"
        Me.tabKL.Padding = New System.Windows.Forms.Padding(3)
        Me.tabKL.Size = New System.Drawing.Size(976, 674)
        Me.tabKL.TabIndex = 2
        Me.tabKL.Text = "Kartenleser"
        Me.tabKL.UseVisualStyleBackColor = True
        '
        'dgvKL
        '
        Me.dgvKL.AllowUserToAddRows = False
        Me.dgvKL.AllowUserToDeleteRows = False
        Me.dgvKL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvKL.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKL.Location = New System.Drawing.Point(8, 8)
        Me.dgvKL.Name = "dgvKL"
        Me.dgvKL.ReadOnly = True
        Me.dgvKL.Size = New System.Drawing.Size(960, 64)
        Me.dgvKL.TabIndex = 0
        '
        'btnVerbindenKL
        '
        Me.btnVerbindenKL.Location = New System.Drawing.Point(8, 80)
        Me.btnVerbindenKL.Name = "btnVerbindenKL"
        Me.btnVerbindenKL.Size = New System.Drawing.Size(90, 23)
        Me.btnVerbindenKL.TabIndex = 1
        Me.btnVerbindenKL.Text = "Verbinden"
        Me.btnVerbindenKL.UseVisualStyleBackColor = True
        '
        'btnTrennenKL
        '
        Me.btnTrennenKL.Location = New System.Drawing.Point(104, 80)
        Me.btnTrennenKL.Name = "btnTrennenKL"
        Me.btnTrennenKL.Size = New System.Drawing.Size(90, 23)
        Me.btnTrennenKL.TabIndex = 2
        Me.btnTrennenKL.Text = "Trennen"
        Me.btnTrennenKL.UseVisualStyleBackColor = True
        '
        'btnStartKL
        '
        Me.btnStartKL.Location = New System.Drawing.Point(8, 114)
        Me.btnStartKL.Name = "btnStartKL"
        Me.btnStartKL.Size = New System.Drawing.Size(110, 23)
        Me.btnStartKL.TabIndex = 3
        Me.btnStartKL.Text = "Zyklus starten"
        Me.btnStartKL.UseVisualStyleBackColor = True
        '
        'btnEingängeKL
        '
        Me.btnEingängeKL.Location = New System.Drawing.Point(124, 114)
        Me.btnEingängeKL.Name = "btnEingängeKL"
        Me.btnEingängeKL.Size = New System.Drawing.Size(110, 23)
        Me.btnEingängeKL.TabIndex = 4
        Me.btnEingängeKL.Text = "Eingänge lesen"
        Me.btnEingängeKL.UseVisualStyleBackColor = True
        '
        'btnLCDLöschenKL
        '
        Me.btnLCDLöschenKL.Location = New System.Drawing.Point(240, 114)
        Me.btnLCDLöschenKL.Name = "btnLCDLöschenKL"
        Me.btnLCDLöschenKL.Size = New System.Drawing.Size(90, 23)
        Me.btnLCDLöschenKL.TabIndex = 5
        Me.btnLCDLöschenKL.Text = "LCD löschen"
        Me.btnLCDLöschenKL.UseVisualStyleBackColor = True
        '
        'chkLCDSperrenKL
        '
        Me.chkLCDSperrenKL.Location = New System.Drawing.Point(336, 114)
        Me.chkLCDSperrenKL.Name = "chkLCDSperrenKL"
        Me.chkLCDSperrenKL.Size = New System.Drawing.Size(100, 24)
        Me.chkLCDSperrenKL.TabIndex = 6
        Me.chkLCDSperrenKL.Text = "LCD sperren"
        '
        'txtSchlüsselKL
        '
        Me.txtSchlüsselKL.Location = New System.Drawing.Point(442, 114)
        Me.txtSchlüsselKL.Name = "txtSchlüsselKL"
        Me.txtSchlüsselKL.Size = New System.Drawing.Size(60, 23)
        Me.txtSchlüsselKL.TabIndex = 7
        Me.txtSchlüsselKL.Text = "1"
        '
        'btnSchlüsselKL
        '
        Me.btnSchlüsselKL.Location = New System.Drawing.Point(508, 114)
        Me.btnSchlüsselKL.Name = "btnSchlüsselKL"
        Me.btnSchlüsselKL.Size = New System.Drawing.Size(110, 23)
        Me.btnSchlüsselKL.TabIndex = 8
        Me.btnSchlüsselKL.Text = "Schlüssel laden"
        Me.btnSchlüsselKL.UseVisualStyleBackColor = True
        '
        'lblBuzzerDauerKL
        '
        Me.lblBuzzerDauerKL.Location = New System.Drawing.Point(8, 144)
        Me.lblBuzzerDauerKL.Name = "lblBuzzerDauerKL"
        Me.lblBuzzerDauerKL.Size = New System.Drawing.Size(50, 23)
        Me.lblBuzzerDauerKL.TabIndex = 9
        Me.lblBuzzerDauerKL.Text = "Dauer"
        Me.lblBuzzerDauerKL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numBuzzerDauerKL
        '
        Me.numBuzzerDauerKL.Location = New System.Drawing.Point(64, 144)
        Me.numBuzzerDauerKL.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numBuzzerDauerKL.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numBuzzerDauerKL.Name = "numBuzzerDauerKL"
        Me.numBuzzerDauerKL.Size = New System.Drawing.Size(60, 23)
        Me.numBuzzerDauerKL.TabIndex = 10
        Me.numBuzzerDauerKL.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblBuzzerAnzahlKL
        '
        Me.lblBuzzerAnzahlKL.Location = New System.Drawing.Point(130, 144)
        Me.lblBuzzerAnzahlKL.Name = "lblBuzzerAnzahlKL"
        Me.lblBuzzerAnzahlKL.Size = New System.Drawing.Size(50, 23)
        Me.lblBuzzerAnzahlKL.TabIndex = 11
        Me.lblBuzzerAnzahlKL.Text = "Anzahl"
        Me.lblBuzzerAnzahlKL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numBuzzerAnzahlKL
        '
        Me.numBuzzerAnzahlKL.Location = New System.Drawing.Point(186, 144)
        Me.numBuzzerAnzahlKL.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numBuzzerAnzahlKL.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numBuzzerAnzahlKL.Name = "numBuzzerAnzahlKL"
        Me.numBuzzerAnzahlKL.Size = New System.Drawing.Size(60, 23)
        Me.numBuzzerAnzahlKL.TabIndex = 12
        Me.numBuzzerAnzahlKL.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnBuzzerKL
        '
        Me.btnBuzzerKL.Location = New System.Drawing.Point(252, 144)
        Me.btnBuzzerKL.Name = "btnBuzzerKL"
        Me.btnBuzzerKL.Size = New System.Drawing.Size(90, 23)
        Me.btnBuzzerKL.TabIndex = 13
        Me.btnBuzzerKL.Text = "Buzzer"
        Me.btnBuzzerKL.UseVisualStyleBackColor = True
        '
        'lblRelaisNrKL
        '
        Me.lblRelaisNrKL.Location = New System.Drawing.Point(8, 174)
        Me.lblRelaisNrKL.Name = "lblRelaisNrKL"
        Me.lblRelaisNrKL.Size = New System.Drawing.Size(50, 23)
        Me.lblRelaisNrKL.TabIndex = 14
        Me.lblRelaisNrKL.Text = "Nr"
        Me.lblRelaisNrKL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numRelaisNrKL
        '
        Me.numRelaisNrKL.Location = New System.Drawing.Point(64, 174)
        Me.numRelaisNrKL.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.numRelaisNrKL.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numRelaisNrKL.Name = "numRelaisNrKL"
        Me.numRelaisNrKL.Size = New System.Drawing.Size(60, 23)
        Me.numRelaisNrKL.TabIndex = 15
        Me.numRelaisNrKL.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkRelaisEinKL
        '
        Me.chkRelaisEinKL.Location = New System.Drawing.Point(130, 174)
        Me.chkRelaisEinKL.Name = "chkRelaisEinKL"
        Me.chkRelaisEinKL.Size = New System.Drawing.Size(50, 24)
        Me.chkRelaisEinKL.TabIndex = 16
        Me.chkRelaisEinKL.Text = "Ein"
        '
        'lblRelaisDauerKL
        '
        Me.lblRelaisDauerKL.Location = New System.Drawing.Point(186, 174)
        Me.lblRelaisDauerKL.Name = "lblRelaisDauerKL"
        Me.lblRelaisDauerKL.Size = New System.Drawing.Size(30, 23)
        Me.lblRelaisDauerKL.TabIndex = 17
        Me.lblRelaisDauerKL.Text = "ms"
        Me.lblRelaisDauerKL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numRelaisDauerKL
        '
        Me.numRelaisDauerKL.Location = New System.Drawing.Point(222, 174)
        Me.numRelaisDauerKL.Maximum = New Decimal(New Integer() {600000, 0, 0, 0})
        Me.numRelaisDauerKL.Name = "numRelaisDauerKL"
        Me.numRelaisDauerKL.Size = New System.Drawing.Size(70, 23)
        Me.numRelaisDauerKL.TabIndex = 18
        '
        'btnRelaisKL
        '
        Me.btnRelaisKL.Location = New System.Drawing.Point(298, 174)
        Me.btnRelaisKL.Name = "btnRelaisKL"
        Me.btnRelaisKL.Size = New System.Drawing.Size(90, 23)
        Me.btnRelaisKL.TabIndex = 19
        Me.btnRelaisKL.Text = "Relais"
        Me.btnRelaisKL.UseVisualStyleBackColor = True
        '
        'lblLCDXKL
        '
        Me.lblLCDXKL.Location = New System.Drawing.Point(8, 204)
        Me.lblLCDXKL.Name = "lblLCDXKL"
        Me.lblLCDXKL.Size = New System.Drawing.Size(20, 23)
        Me.lblLCDXKL.TabIndex = 20
        Me.lblLCDXKL.Text = "x"
        Me.lblLCDXKL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numLCDXKL
        '
        Me.numLCDXKL.Location = New System.Drawing.Point(34, 204)
        Me.numLCDXKL.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numLCDXKL.Name = "numLCDXKL"
        Me.numLCDXKL.Size = New System.Drawing.Size(50, 23)
        Me.numLCDXKL.TabIndex = 21
        Me.numLCDXKL.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'lblLCDYKL
        '
        Me.lblLCDYKL.Location = New System.Drawing.Point(90, 204)
        Me.lblLCDYKL.Name = "lblLCDYKL"
        Me.lblLCDYKL.Size = New System.Drawing.Size(20, 23)
        Me.lblLCDYKL.TabIndex = 22
        Me.lblLCDYKL.Text = "y"
        Me.lblLCDYKL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numLCDYKL
        '
        Me.numLCDYKL.Location = New System.Drawing.Point(116, 204)
        Me.numLCDYKL.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numLCDYKL.Name = "numLCDYKL"
        Me.numLCDYKL.Size = New System.Drawing.Size(50, 23)
        Me.numLCDYKL.TabIndex = 23
        Me.numLCDYKL.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'lblLCDGrößeKL
        '
        Me.lblLCDGrößeKL.Location = New System.Drawing.Point(172, 204)
        Me.lblLCDGrößeKL.Name = "lblLCDGrößeKL"
        Me.lblLCDGrößeKL.Size = New System.Drawing.Size(40, 23)
        Me.lblLCDGrößeKL.TabIndex = 24
        Me.lblLCDGrößeKL.Text = "Größe"
        Me.lblLCDGrößeKL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numLCDGrößeKL
        '
        Me.numLCDGrößeKL.Location = New System.Drawing.Point(218, 204)
        Me.numLCDGrößeKL.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numLCDGrößeKL.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numLCDGrößeKL.Name = "numLCDGrößeKL"
        Me.numLCDGrößeKL.Size = New System.Drawing.Size(50, 23)
        Me.numLCDGrößeKL.TabIndex = 25
        Me.numLCDGrößeKL.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'txtLCDKL
        '
        Me.txtLCDKL.Location = New System.Drawing.Point(274, 204)
        Me.txtLCDKL.Name = "txtLCDKL"
        Me.txtLCDKL.Size = New System.Drawing.Size(150, 23)
        Me.txtLCDKL.TabIndex = 26
        Me.txtLCDKL.Text = "Hallo"
        '
        'btnLCDTextKL
        '
        Me.btnLCDTextKL.Location = New System.Drawing.Point(430, 204)
        Me.btnLCDTextKL.Name = "btnLCDTextKL"
        Me.btnLCDTextKL.Size = New System.Drawing.Size(90, 23)
        Me.btnLCDTextKL.TabIndex = 27
        Me.btnLCDTextKL.Text = "LCD-Text"
        Me.btnLCDTextKL.UseVisualStyleBackColor = True
        '
        'btnKarteVorhaltenKL
        '
        Me.btnKarteVorhaltenKL.Location = New System.Drawing.Point(8, 234)
        Me.btnKarteVorhaltenKL.Name = "btnKarteVorhaltenKL"
        Me.btnKarteVorhaltenKL.Size = New System.Drawing.Size(110, 23)
        Me.btnKarteVorhaltenKL.TabIndex = 28
        Me.btnKarteVorhaltenKL.Text = "Karte vorhalten"
        Me.btnKarteVorhaltenKL.UseVisualStyleBackColor = True
        '
        'btnStörungKL
        '
        Me.btnStörungKL.Location = New System.Drawing.Point(124, 234)
        Me.btnStörungKL.Name = "btnStörungKL"
        Me.btnStörungKL.Size = New System.Drawing.Size(90, 23)
        Me.btnStörungKL.TabIndex = 29
        Me.btnStörungKL.Text = "Störung"
        Me.btnStörungKL.UseVisualStyleBackColor = True
        '
        'btnKarteErkanntKL
        '
        Me.btnKarteErkanntKL.Location = New System.Drawing.Point(220, 234)
        Me.btnKarteErkanntKL.Name = "btnKarteErkanntKL"
        Me.btnKarteErkanntKL.Size = New System.Drawing.Size(110, 23)
        Me.btnKarteErkanntKL.TabIndex = 30
        Me.btnKarteErkanntKL.Text = "Karte erkannt"
        Me.btnKarteErkanntKL.UseVisualStyleBackColor = True
        '
        'btnKarteUngültigKL
        '
        Me.btnKarteUngültigKL.Location = New System.Drawing.Point(336, 234)
        Me.btnKarteUngültigKL.Name = "btnKarteUngültigKL"
        Me.btnKarteUngültigKL.Size = New System.Drawing.Size(110, 23)
        Me.btnKarteUngültigKL.TabIndex = 31
        Me.btnKarteUngültigKL.Text = "Karte ungültig"
        Me.btnKarteUngültigKL.UseVisualStyleBackColor = True
        '
        'btnNachstartKL
        '
        Me.btnNachstartKL.Location = New System.Drawing.Point(8, 264)
        Me.btnNachstartKL.Name = "btnNachstartKL"
        Me.btnNachstartKL.Size = New System.Drawing.Size(90, 23)
        Me.btnNachstartKL.TabIndex = 32
        Me.btnNachstartKL.Text = "Nachstart"
        Me.btnNachstartKL.UseVisualStyleBackColor = True
        '
        'btnLeineZiehenKL
        '
        Me.btnLeineZiehenKL.Location = New System.Drawing.Point(104, 264)
        Me.btnLeineZiehenKL.Name = "btnLeineZiehenKL"
        Me.btnLeineZiehenKL.Size = New System.Drawing.Size(110, 23)
        Me.btnLeineZiehenKL.TabIndex = 33
        Me.btnLeineZiehenKL.Text = "Leine ziehen"
        Me.btnLeineZiehenKL.UseVisualStyleBackColor = True
        '
        'btnDosierungLäuftKL
        '
        Me.btnDosierungLäuftKL.Location = New System.Drawing.Point(220, 264)
        Me.btnDosierungLäuftKL.Name = "btnDosierungLäuftKL"
        Me.btnDosierungLäuftKL.Size = New System.Drawing.Size(110, 23)
        Me.btnDosierungLäuftKL.TabIndex = 34
        Me.btnDosierungLäuftKL.Text = "Dosierung läuft"
        Me.btnDosierungLäuftKL.UseVisualStyleBackColor = True
        '
        'lblStatusKL
        '
        Me.lblStatusKL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatusKL.Location = New System.Drawing.Point(620, 80)
        Me.lblStatusKL.Name = "lblStatusKL"
        Me.lblStatusKL.Size = New System.Drawing.Size(348, 23)
        Me.lblStatusKL.TabIndex = 35
        Me.lblStatusKL.Text = "Status"
        Me.lblStatusKL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstWerteKL
        '
        Me.lstWerteKL.FormattingEnabled = True
        Me.lstWerteKL.Location = New System.Drawing.Point(620, 110)
        Me.lstWerteKL.Name = "lstWerteKL"
        Me.lstWerteKL.Size = New System.Drawing.Size(348, 200)
        Me.lstWerteKL.TabIndex = 36
        '
        'rtbKL
        '
        Me.rtbKL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbKL.Location = New System.Drawing.Point(8, 322)
        Me.rtbKL.Name = "rtbKL"
        Me.rtbKL.ReadOnly = True
        Me.rtbKL.Size = New System.Drawing.Size(960, 350)
        Me.rtbKL.TabIndex = 37
        Me.rtbKL.Text = ""
        '
        'tabIND
        '
        Me.tabIND.Controls.Add(Me.dgvIND)
        Me.tabIND.Controls.Add(Me.btnVerbindenIND)
        Me.tabIND.Controls.Add(Me.btnTrennenIND)
        Me.tabIND.Controls.Add(Me.btnProtokollIND)
        Me.tabIND.Controls.Add(Me.lblStatusIND)
        Me.tabIND.Controls.Add(Me.lstWerteIND)
        Me.tabIND.Controls.Add(Me.rtbIND)
        Me.tabIND.Location = New System.Drawing.Point(4, 22)
        Me.tabIND.Name = "tabIND"
        Me.tabIND.Padding = New System.Windows.Forms.Padding(3)
        Me.tabIND.Size = New System.Drawing.Size(976, 674)
        Me.tabIND.TabIndex = 3
        Me.tabIND.Text = "IND560"
        Me.tabIND.UseVisualStyleBackColor = True
        '
        'dgvIND
        '
        Me.dgvIND.AllowUserToAddRows = False
        Me.dgvIND.AllowUserToDeleteRows = False
        Me.dgvIND.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvIND.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvIND.Location = New System.Drawing.Point(8, 8)
        Me.dgvIND.Name = "dgvIND"
        Me.dgvIND.ReadOnly = True
        Me.dgvIND.Size = New System.Drawing.Size(960, 64)
        Me.dgvIND.TabIndex = 0
        '
        'btnVerbindenIND
        '
        Me.btnVerbindenIND.Location = New System.Drawing.Point(8, 80)
        Me.btnVerbindenIND.Name = "btnVerbindenIND"
        Me.btnVerbindenIND.Size = New System.Drawing.Size(90, 23)
        Me.btnVerbindenIND.TabIndex = 1
        Me.btnVerbindenIND.Text = "Verbinden"
        Me.btnVerbindenIND.UseVisualStyleBackColor = True
        '
        'btnTrennenIND
        '
        Me.btnTrennenIND.Location = New System.Drawing.Point(104, 80)
        Me.btnTrennenIND.Name = "btnTrennenIND"
        Me.btnTrennenIND.Size = New System.Drawing.Size(90, 23)
        Me.btnTrennenIND.TabIndex = 2
        Me.btnTrennenIND.Text = "Trennen"
        Me.btnTrennenIND.UseVisualStyleBackColor = True
        '
        'btnProtokollIND
        '
        Me.btnProtokollIND.Location = New System.Drawing.Point(8, 114)
        Me.btnProtokollIND.Name = "btnProtokollIND"
        Me.btnProtokollIND.Size = New System.Drawing.Size(140, 23)
        Me.btnProtokollIND.TabIndex = 3
        Me.btnProtokollIND.Text = "Protokoll anfordern"
        Me.btnProtokollIND.UseVisualStyleBackColor = True
        '
        'lblStatusIND
        '
        Me.lblStatusIND.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatusIND.Location = New System.Drawing.Point(620, 80)
        Me.lblStatusIND.Name = "lblStatusIND"
        Me.lblStatusIND.Size = New System.Drawing.Size(348, 23)
        Me.lblStatusIND.TabIndex = 4
        Me.lblStatusIND.Text = "Status"
        Me.lblStatusIND.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstWerteIND
        '
        Me.lstWerteIND.FormattingEnabled = True
        Me.lstWerteIND.Location = New System.Drawing.Point(620, 110)
        Me.lstWerteIND.Name = "lstWerteIND"
        Me.lstWerteIND.Size = New System.Drawing.Size(348, 200)
        Me.lstWerteIND.TabIndex = 5
        '
        'rtbIND
        '
        Me.rtbIND.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbIND.Location = New System.Drawing.Point(8, 322)
        Me.rtbIND.Name = "rtbIND"
        Me.rtbIND.ReadOnly = True
        Me.rtbIND.Size = New System.Drawing.Size(960, 350)
        Me.rtbIND.TabIndex = 6
        Me.rtbIND.Text = ""
        '
        'tabFAZ5
        '
        Me.tabFAZ5.Controls.Add(Me.dgvFAZ5)
        Me.tabFAZ5.Controls.Add(Me.btnVerbindenFAZ5)
        Me.tabFAZ5.Controls.Add(Me.btnTrennenFAZ5)
        Me.tabFAZ5.Controls.Add(Me.numFAZ5)
        Me.tabFAZ5.Controls.Add(Me.btnSchreibenFAZ5)
        Me.tabFAZ5.Controls.Add(Me.lblStatusFAZ5)
        Me.tabFAZ5.Controls.Add(Me.rtbFAZ5)
        Me.tabFAZ5.Location = New System.Drawing.Point(4, 22)
        Me.tabFAZ5.Name = "tabFAZ5"
        Me.tabFAZ5.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFAZ5.Size = New System.Drawing.Size(976, 674)
        Me.tabFAZ5.TabIndex = 4
        Me.tabFAZ5.Text = "FAZ 5"
        Me.tabFAZ5.UseVisualStyleBackColor = True
        '
        'dgvFAZ5
        '
        Me.dgvFAZ5.AllowUserToAddRows = False
        Me.dgvFAZ5.AllowUserToDeleteRows = False
        Me.dgvFAZ5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFAZ5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFAZ5.Location = New System.Drawing.Point(8, 8)
        Me.dgvFAZ5.Name = "dgvFAZ5"
        Me.dgvFAZ5.ReadOnly = True
        Me.dgvFAZ5.Size = New System.Drawing.Size(960, 64)
        Me.dgvFAZ5.TabIndex = 0
        '
        'btnVerbindenFAZ5
        '
        Me.btnVerbindenFAZ5.Location = New System.Drawing.Point(8, 80)
        Me.btnVerbindenFAZ5.Name = "btnVerbindenFAZ5"
        Me.btnVerbindenFAZ5.Size = New System.Drawing.Size(90, 23)
        Me.btnVerbindenFAZ5.TabIndex = 1
        Me.btnVerbindenFAZ5.Text = "Verbinden"
        Me.btnVerbindenFAZ5.UseVisualStyleBackColor = True
        '
        'btnTrennenFAZ5
        '
        Me.btnTrennenFAZ5.Location = New System.Drawing.Point(104, 80)
        Me.btnTrennenFAZ5.Name = "btnTrennenFAZ5"
        Me.btnTrennenFAZ5.Size = New System.Drawing.Size(90, 23)
        Me.btnTrennenFAZ5.TabIndex = 2
        Me.btnTrennenFAZ5.Text = "Trennen"
        Me.btnTrennenFAZ5.UseVisualStyleBackColor = True
        '
        'numFAZ5
        '
        Me.numFAZ5.DecimalPlaces = 2
        Me.numFAZ5.Location = New System.Drawing.Point(8, 114)
        Me.numFAZ5.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numFAZ5.Name = "numFAZ5"
        Me.numFAZ5.Size = New System.Drawing.Size(100, 23)
        Me.numFAZ5.TabIndex = 3
        '
        'btnSchreibenFAZ5
        '
        Me.btnSchreibenFAZ5.Location = New System.Drawing.Point(114, 114)
        Me.btnSchreibenFAZ5.Name = "btnSchreibenFAZ5"
        Me.btnSchreibenFAZ5.Size = New System.Drawing.Size(90, 23)
        Me.btnSchreibenFAZ5.TabIndex = 4
        Me.btnSchreibenFAZ5.Text = "Schreiben"
        Me.btnSchreibenFAZ5.UseVisualStyleBackColor = True
        '
        'lblStatusFAZ5
        '
        Me.lblStatusFAZ5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatusFAZ5.Location = New System.Drawing.Point(620, 80)
        Me.lblStatusFAZ5.Name = "lblStatusFAZ5"
        Me.lblStatusFAZ5.Size = New System.Drawing.Size(348, 23)
        Me.lblStatusFAZ5.TabIndex = 5
        Me.lblStatusFAZ5.Text = "Status"
        Me.lblStatusFAZ5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rtbFAZ5
        '
        Me.rtbFAZ5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbFAZ5.Location = New System.Drawing.Point(8, 150)
        Me.rtbFAZ5.Name = "rtbFAZ5"
        Me.rtbFAZ5.ReadOnly = True
        Me.rtbFAZ5.Size = New System.Drawing.Size(960, 522)
        Me.rtbFAZ5.TabIndex = 6
        Me.rtbFAZ5.Text = ""
        '
        'tabFAZ15
        '
        Me.tabFAZ15.Controls.Add(Me.dgvFAZ15)
        Me.tabFAZ15.Controls.Add(Me.btnVerbindenFAZ15)
        Me.tabFAZ15.Controls.Add(Me.btnTrennenFAZ15)
        Me.tabFAZ15.Controls.Add(Me.lblZeileFAZ15)
        Me.tabFAZ15.Controls.Add(Me.cboZeileFAZ15)
        Me.tabFAZ15.Controls.Add(Me.txtFAZ15)
        Me.tabFAZ15.Controls.Add(Me.btnSchreibenFAZ15)
        Me.tabFAZ15.Controls.Add(Me.lblStatusFAZ15)
        Me.tabFAZ15.Controls.Add(Me.rtbFAZ15)
        Me.tabFAZ15.Location = New System.Drawing.Point(4, 22)
        Me.tabFAZ15.Name = "tabFAZ15"
        Me.tabFAZ15.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFAZ15.Size = New System.Drawing.Size(976, 674)
        Me.tabFAZ15.TabIndex = 5
        Me.tabFAZ15.Text = "FAZ 15"
        Me.tabFAZ15.UseVisualStyleBackColor = True
        '
        'dgvFAZ15
        '
        Me.dgvFAZ15.AllowUserToAddRows = False
        Me.dgvFAZ15.AllowUserToDeleteRows = False
        Me.dgvFAZ15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFAZ15.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFAZ15.Location = New System.Drawing.Point(8, 8)
        Me.dgvFAZ15.Name = "dgvFAZ15"
        Me.dgvFAZ15.ReadOnly = True
        Me.dgvFAZ15.Size = New System.Drawing.Size(960, 64)
        Me.dgvFAZ15.TabIndex = 0
        '
        'btnVerbindenFAZ15
        '
        Me.btnVerbindenFAZ15.Location = New System.Drawing.Point(8, 80)
        Me.btnVerbindenFAZ15.Name = "btnVerbindenFAZ15"
        Me.btnVerbindenFAZ15.Size = New System.Drawing.Size(90, 23)
        Me.btnVerbindenFAZ15.TabIndex = 1
        Me.btnVerbindenFAZ15.Text = "Verbinden"
        Me.btnVerbindenFAZ15.UseVisualStyleBackColor = True
        '
        'btnTrennenFAZ15
        '
        Me.btnTrennenFAZ15.Location = New System.Drawing.Point(104, 80)
        Me.btnTrennenFAZ15.Name = "btnTrennenFAZ15"
        Me.btnTrennenFAZ15.Size = New System.Drawing.Size(90, 23)
        Me.btnTrennenFAZ15.TabIndex = 2
        Me.btnTrennenFAZ15.Text = "Trennen"
        Me.btnTrennenFAZ15.UseVisualStyleBackColor = True
        '
        'lblZeileFAZ15
        '
        Me.lblZeileFAZ15.Location = New System.Drawing.Point(8, 114)
        Me.lblZeileFAZ15.Name = "lblZeileFAZ15"
        Me.lblZeileFAZ15.Size = New System.Drawing.Size(40, 23)
        Me.lblZeileFAZ15.TabIndex = 3
        Me.lblZeileFAZ15.Text = "Zeile"
        Me.lblZeileFAZ15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboZeileFAZ15
        '
        Me.cboZeileFAZ15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZeileFAZ15.Items.AddRange(New Object() {"0", "1", "2", "3"})
        Me.cboZeileFAZ15.Location = New System.Drawing.Point(54, 114)
        Me.cboZeileFAZ15.Name = "cboZeileFAZ15"
        Me.cboZeileFAZ15.Size = New System.Drawing.Size(50, 23)
        Me.cboZeileFAZ15.TabIndex = 4
        Me.cboZeileFAZ15.Text = "0"
        '
        'txtFAZ15
        '
        Me.txtFAZ15.Location = New System.Drawing.Point(110, 114)
        Me.txtFAZ15.Name = "txtFAZ15"
        Me.txtFAZ15.Size = New System.Drawing.Size(200, 23)
        Me.txtFAZ15.TabIndex = 5
        Me.txtFAZ15.Text = "Hallo"
        '
        'btnSchreibenFAZ15
        '
        Me.btnSchreibenFAZ15.Location = New System.Drawing.Point(316, 114)
        Me.btnSchreibenFAZ15.Name = "btnSchreibenFAZ15"
        Me.btnSchreibenFAZ15.Size = New System.Drawing.Size(90, 23)
        Me.btnSchreibenFAZ15.TabIndex = 6
        Me.btnSchreibenFAZ15.Text = "Schreiben"
        Me.btnSchreibenFAZ15.UseVisualStyleBackColor = True
        '
        'lblStatusFAZ15
        '
        Me.lblStatusFAZ15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatusFAZ15.Location = New System.Drawing.Point(620, 80)
        Me.lblStatusFAZ15.Name = "lblStatusFAZ15"
        Me.lblStatusFAZ15.Size = New System.Drawing.Size(348, 23)
        Me.lblStatusFAZ15.TabIndex = 7
        Me.lblStatusFAZ15.Text = "Status"
        Me.lblStatusFAZ15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rtbFAZ15
        '
        Me.rtbFAZ15.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbFAZ15.Location = New System.Drawing.Point(8, 150)
        Me.rtbFAZ15.Name = "rtbFAZ15"
        Me.rtbFAZ15.ReadOnly = True
        Me.rtbFAZ15.Size = New System.Drawing.Size(960, 522)
        Me.rtbFAZ15.TabIndex = 8
        Me.rtbFAZ15.Text = ""
        '
        'tabFAZMettler
        '
        Me.tabFAZMettler.Controls.Add(Me.dgvFAZMettler)
        Me.tabFAZMettler.Controls.Add(Me.btnVerbindenFAZMettler)
        Me.tabFAZMettler.Controls.Add(Me.btnTrennenFAZMettler)
        Me.tabFAZMettler.Controls.Add(Me.txtFAZMettler)
        Me.tabFAZMettler.Controls.Add(Me.btnSchreibenFAZMettler)
        Me.tabFAZMettler.Controls.Add(Me.lblStatusFAZMettler)
        Me.tabFAZMettler.Controls.Add(Me.rtbFAZMettler)
        Me.tabFAZMettler.Location = New System.Drawing.Point(4, 22)
        Me.tabFAZMettler.Name = "tabFAZMettler"
        Me.tabFAZMettler.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFAZMettler.Size = New System.Drawing.Size(976, 674)
        Me.tabFAZMettler.TabIndex = 6
        Me.tabFAZMettler.Text = "FAZ Mettler"
        Me.tabFAZMettler.UseVisualStyleBackColor = True
        '
        'dgvFAZMettler
        '
        Me.dgvFAZMettler.AllowUserToAddRows = False
        Me.dgvFAZMettler.AllowUserToDeleteRows = False
        Me.dgvFAZMettler.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFAZMettler.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFAZMettler.Location = New System.Drawing.Point(8, 8)
        Me.dgvFAZMettler.Name = "dgvFAZMettler"
        Me.dgvFAZMettler.ReadOnly = True
        Me.dgvFAZMettler.Size = New System.Drawing.Size(960, 64)
        Me.dgvFAZMettler.TabIndex = 0
        '
        'btnVerbindenFAZMettler
        '
        Me.btnVerbindenFAZMettler.Location = New System.Drawing.Point(8, 80)
        Me.btnVerbindenFAZMettler.Name = "btnVerbindenFAZMettler"
        Me.btnVerbindenFAZMettler.Size = New System.Drawing.Size(90, 23)
        Me.btnVerbindenFAZMettler.TabIndex = 1
        Me.btnVerbindenFAZMettler.Text = "Verbinden"
        Me.btnVerbindenFAZMettler.UseVisualStyleBackColor = True
        '
        'btnTrennenFAZMettler
        '
        Me.btnTrennenFAZMettler.Location = New System.Drawing.Point(104, 80)
        Me.btnTrennenFAZMettler.Name = "btnTrennenFAZMettler"
        Me.btnTrennenFAZMettler.Size = New System.Drawing.Size(90, 23)
        Me.btnTrennenFAZMettler.TabIndex = 2
        Me.btnTrennenFAZMettler.Text = "Trennen"
        Me.btnTrennenFAZMettler.UseVisualStyleBackColor = True
        '
        'txtFAZMettler
        '
        Me.txtFAZMettler.Location = New System.Drawing.Point(8, 114)
        Me.txtFAZMettler.Name = "txtFAZMettler"
        Me.txtFAZMettler.Size = New System.Drawing.Size(200, 23)
        Me.txtFAZMettler.TabIndex = 3
        Me.txtFAZMettler.Text = "12,5 kg"
        '
        'btnSchreibenFAZMettler
        '
        Me.btnSchreibenFAZMettler.Location = New System.Drawing.Point(214, 114)
        Me.btnSchreibenFAZMettler.Name = "btnSchreibenFAZMettler"
        Me.btnSchreibenFAZMettler.Size = New System.Drawing.Size(90, 23)
        Me.btnSchreibenFAZMettler.TabIndex = 4
        Me.btnSchreibenFAZMettler.Text = "Schreiben"
        Me.btnSchreibenFAZMettler.UseVisualStyleBackColor = True
        '
        'lblStatusFAZMettler
        '
        Me.lblStatusFAZMettler.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatusFAZMettler.Location = New System.Drawing.Point(620, 80)
        Me.lblStatusFAZMettler.Name = "lblStatusFAZMettler"
        Me.lblStatusFAZMettler.Size = New System.Drawing.Size(348, 23)
        Me.lblStatusFAZMettler.TabIndex = 5
        Me.lblStatusFAZMettler.Text = "Status"
        Me.lblStatusFAZMettler.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rtbFAZMettler
        '
        Me.rtbFAZMettler.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbFAZMettler.Location = New System.Drawing.Point(8, 150)
        Me.rtbFAZMettler.Name = "rtbFAZMettler"
        Me.rtbFAZMettler.ReadOnly = True
        Me.rtbFAZMettler.Size = New System.Drawing.Size(960, 522)
        Me.rtbFAZMettler.TabIndex = 6
        Me.rtbFAZMettler.Text = ""
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'tmrWerte
        '
        Me.tmrWerte.Enabled = True
        Me.tmrWerte.Interval = 500
        '
        'frmStart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 700)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmStart"
        Me.Text = "Geräte-Testprogramm"
        Me.TabControl1.ResumeLayout(False)
        Me.tabGCU73.ResumeLayout(False)
        Me.tabGCU.ResumeLayout(False)
        Me.tabKL.ResumeLayout(False)
        Me.tabIND.ResumeLayout(False)
        Me.tabFAZ5.ResumeLayout(False)
        Me.tabFAZ15.ResumeLayout(False)
        Me.tabFAZMettler.ResumeLayout(False)
        Me.grpSeriellGCU73.ResumeLayout(False)
        Me.grpSeriellGCU.ResumeLayout(False)
        CType(Me.dgvGCU73, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numComGCU73, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBitsGCU73, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGCU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numSollwertGCU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numKorrekturfaktorGCU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numComGCU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBitsGCU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBuzzerDauerKL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBuzzerAnzahlKL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRelaisNrKL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRelaisDauerKL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numLCDXKL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numLCDYKL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numLCDGrößeKL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvIND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvFAZ5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFAZ5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvFAZ15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvFAZMettler, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabGCU73 As System.Windows.Forms.TabPage
    Friend WithEvents tabGCU As System.Windows.Forms.TabPage
    Friend WithEvents tabKL As System.Windows.Forms.TabPage
    Friend WithEvents tabIND As System.Windows.Forms.TabPage
    Friend WithEvents tabFAZ5 As System.Windows.Forms.TabPage
    Friend WithEvents tabFAZ15 As System.Windows.Forms.TabPage
    Friend WithEvents tabFAZMettler As System.Windows.Forms.TabPage
    Friend WithEvents dgvGCU73 As System.Windows.Forms.DataGridView
    Friend WithEvents btnVerbindenGCU73 As System.Windows.Forms.Button
    Friend WithEvents btnTrennenGCU73 As System.Windows.Forms.Button
    Friend WithEvents cboProtGCU73 As System.Windows.Forms.ComboBox
    Friend WithEvents chkKontGCU73 As System.Windows.Forms.CheckBox
    Friend WithEvents btnAbfrageGCU73 As System.Windows.Forms.Button
    Friend WithEvents btnStartGCU73 As System.Windows.Forms.Button
    Friend WithEvents btnAnhaltenGCU73 As System.Windows.Forms.Button
    Friend WithEvents btnFortsetzenGCU73 As System.Windows.Forms.Button
    Friend WithEvents btnNullstellenGCU73 As System.Windows.Forms.Button
    Friend WithEvents grpSeriellGCU73 As System.Windows.Forms.GroupBox
    Friend WithEvents lblComGCU73 As System.Windows.Forms.Label
    Friend WithEvents numComGCU73 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBaudGCU73 As System.Windows.Forms.Label
    Friend WithEvents cboBaudGCU73 As System.Windows.Forms.ComboBox
    Friend WithEvents lblParitätGCU73 As System.Windows.Forms.Label
    Friend WithEvents cboParitätGCU73 As System.Windows.Forms.ComboBox
    Friend WithEvents lblBitsGCU73 As System.Windows.Forms.Label
    Friend WithEvents numBitsGCU73 As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnÖffnenGCU73 As System.Windows.Forms.Button
    Friend WithEvents btnSendenGCU73 As System.Windows.Forms.Button
    Friend WithEvents btnSchließenGCU73 As System.Windows.Forms.Button
    Friend WithEvents lblStatusGCU73 As System.Windows.Forms.Label
    Friend WithEvents lstWerteGCU73 As System.Windows.Forms.ListBox
    Friend WithEvents rtbGCU73 As System.Windows.Forms.RichTextBox
    Friend WithEvents dgvGCU As System.Windows.Forms.DataGridView
    Friend WithEvents btnVerbindenGCU As System.Windows.Forms.Button
    Friend WithEvents btnTrennenGCU As System.Windows.Forms.Button
    Friend WithEvents cboProtGCU As System.Windows.Forms.ComboBox
    Friend WithEvents chkKontGCU As System.Windows.Forms.CheckBox
    Friend WithEvents btnAbfrageGCU As System.Windows.Forms.Button
    Friend WithEvents btnVorhaltGCU As System.Windows.Forms.Button
    Friend WithEvents btnStartGCU As System.Windows.Forms.Button
    Friend WithEvents btnAnhaltenGCU As System.Windows.Forms.Button
    Friend WithEvents btnFortsetzenGCU As System.Windows.Forms.Button
    Friend WithEvents btnTarierenGCU As System.Windows.Forms.Button
    Friend WithEvents btnMesswertLöschenGCU As System.Windows.Forms.Button
    Friend WithEvents btnResetGCU As System.Windows.Forms.Button
    Friend WithEvents btnSpeicherLöschenGCU As System.Windows.Forms.Button
    Friend WithEvents numSollwertGCU As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnSollwertGCU As System.Windows.Forms.Button
    Friend WithEvents numKorrekturfaktorGCU As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnKorrekturfaktorGCU As System.Windows.Forms.Button
    Friend WithEvents grpSeriellGCU As System.Windows.Forms.GroupBox
    Friend WithEvents lblComGCU As System.Windows.Forms.Label
    Friend WithEvents numComGCU As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBaudGCU As System.Windows.Forms.Label
    Friend WithEvents cboBaudGCU As System.Windows.Forms.ComboBox
    Friend WithEvents lblParitätGCU As System.Windows.Forms.Label
    Friend WithEvents cboParitätGCU As System.Windows.Forms.ComboBox
    Friend WithEvents lblBitsGCU As System.Windows.Forms.Label
    Friend WithEvents numBitsGCU As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnÖffnenGCU As System.Windows.Forms.Button
    Friend WithEvents btnSendenGCU As System.Windows.Forms.Button
    Friend WithEvents btnSchließenGCU As System.Windows.Forms.Button
    Friend WithEvents lblStatusGCU As System.Windows.Forms.Label
    Friend WithEvents lstWerteGCU As System.Windows.Forms.ListBox
    Friend WithEvents rtbGCU As System.Windows.Forms.RichTextBox
    Friend WithEvents dgvKL As System.Windows.Forms.DataGridView
    Friend WithEvents btnVerbindenKL As System.Windows.Forms.Button
    Friend WithEvents btnTrennenKL As System.Windows.Forms.Button
    Friend WithEvents btnStartKL As System.Windows.Forms.Button
    Friend WithEvents btnEingängeKL As System.Windows.Forms.Button
    Friend WithEvents btnLCDLöschenKL As System.Windows.Forms.Button
    Friend WithEvents chkLCDSperrenKL As System.Windows.Forms.CheckBox
    Friend WithEvents txtSchlüsselKL As System.Windows.Forms.TextBox
    Friend WithEvents btnSchlüsselKL As System.Windows.Forms.Button
    Friend WithEvents lblBuzzerDauerKL As System.Windows.Forms.Label
    Friend WithEvents numBuzzerDauerKL As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBuzzerAnzahlKL As System.Windows.Forms.Label
    Friend WithEvents numBuzzerAnzahlKL As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnBuzzerKL As System.Windows.Forms.Button
    Friend WithEvents lblRelaisNrKL As System.Windows.Forms.Label
    Friend WithEvents numRelaisNrKL As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkRelaisEinKL As System.Windows.Forms.CheckBox
    Friend WithEvents lblRelaisDauerKL As System.Windows.Forms.Label
    Friend WithEvents numRelaisDauerKL As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnRelaisKL As System.Windows.Forms.Button
    Friend WithEvents lblLCDXKL As System.Windows.Forms.Label
    Friend WithEvents numLCDXKL As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLCDYKL As System.Windows.Forms.Label
    Friend WithEvents numLCDYKL As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLCDGrößeKL As System.Windows.Forms.Label
    Friend WithEvents numLCDGrößeKL As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtLCDKL As System.Windows.Forms.TextBox
    Friend WithEvents btnLCDTextKL As System.Windows.Forms.Button
    Friend WithEvents btnKarteVorhaltenKL As System.Windows.Forms.Button
    Friend WithEvents btnStörungKL As System.Windows.Forms.Button
    Friend WithEvents btnKarteErkanntKL As System.Windows.Forms.Button
    Friend WithEvents btnKarteUngültigKL As System.Windows.Forms.Button
    Friend WithEvents btnNachstartKL As System.Windows.Forms.Button
    Friend WithEvents btnLeineZiehenKL As System.Windows.Forms.Button
    Friend WithEvents btnDosierungLäuftKL As System.Windows.Forms.Button
    Friend WithEvents lblStatusKL As System.Windows.Forms.Label
    Friend WithEvents lstWerteKL As System.Windows.Forms.ListBox
    Friend WithEvents rtbKL As System.Windows.Forms.RichTextBox
    Friend WithEvents dgvIND As System.Windows.Forms.DataGridView
    Friend WithEvents btnVerbindenIND As System.Windows.Forms.Button
    Friend WithEvents btnTrennenIND As System.Windows.Forms.Button
    Friend WithEvents btnProtokollIND As System.Windows.Forms.Button
    Friend WithEvents lblStatusIND As System.Windows.Forms.Label
    Friend WithEvents lstWerteIND As System.Windows.Forms.ListBox
    Friend WithEvents rtbIND As System.Windows.Forms.RichTextBox
    Friend WithEvents dgvFAZ5 As System.Windows.Forms.DataGridView
    Friend WithEvents btnVerbindenFAZ5 As System.Windows.Forms.Button
    Friend WithEvents btnTrennenFAZ5 As System.Windows.Forms.Button
    Friend WithEvents numFAZ5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnSchreibenFAZ5 As System.Windows.Forms.Button
    Friend WithEvents lblStatusFAZ5 As System.Windows.Forms.Label
    Friend WithEvents rtbFAZ5 As System.Windows.Forms.RichTextBox
    Friend WithEvents dgvFAZ15 As System.Windows.Forms.DataGridView
    Friend WithEvents btnVerbindenFAZ15 As System.Windows.Forms.Button
    Friend WithEvents btnTrennenFAZ15 As System.Windows.Forms.Button
    Friend WithEvents lblZeileFAZ15 As System.Windows.Forms.Label
    Friend WithEvents cboZeileFAZ15 As System.Windows.Forms.ComboBox
    Friend WithEvents txtFAZ15 As System.Windows.Forms.TextBox
    Friend WithEvents btnSchreibenFAZ15 As System.Windows.Forms.Button
    Friend WithEvents lblStatusFAZ15 As System.Windows.Forms.Label
    Friend WithEvents rtbFAZ15 As System.Windows.Forms.RichTextBox
    Friend WithEvents dgvFAZMettler As System.Windows.Forms.DataGridView
    Friend WithEvents btnVerbindenFAZMettler As System.Windows.Forms.Button
    Friend WithEvents btnTrennenFAZMettler As System.Windows.Forms.Button
    Friend WithEvents txtFAZMettler As System.Windows.Forms.TextBox
    Friend WithEvents btnSchreibenFAZMettler As System.Windows.Forms.Button
    Friend WithEvents lblStatusFAZMettler As System.Windows.Forms.Label
    Friend WithEvents rtbFAZMettler As System.Windows.Forms.RichTextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents tmrWerte As System.Windows.Forms.Timer
End Class
