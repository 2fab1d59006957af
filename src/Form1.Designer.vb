Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StandartwerteSetztenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WordImportierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LizenzSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProgrammBeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.txtNettoVerkaufswert = New System.Windows.Forms.TextBox()
        Me.txtBruttoVerkaufspreis = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txtRabattierterNettoPreisZuschlag = New System.Windows.Forms.TextBox()
        Me.txtSkontoZuschlagGesammt = New System.Windows.Forms.TextBox()
        Me.txtRabattZuschlagGesammt = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtListenpreis = New System.Windows.Forms.TextBox()
        Me.txtMwStZuschlagGesammt = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.btNeueLaden = New System.Windows.Forms.Button()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtRZuschlagGesammt = New System.Windows.Forms.TextBox()
        Me.txtSZuschlagGesammt = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtNettoerlösGesammt = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtMwStZuschlagVerkauf = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.bt_SpeichernVorkalkulation = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtArbeitsaufwandGesammt = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.GroupBox5_Arbeitsaufwand = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.txtStdAnsatz = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtZweiteArbeitskraft_Std_Ansatz = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtFahrzeuge_Spesen = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.txtTotalStd = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txtArbeitskostenTotal = New System.Windows.Forms.TextBox()
        Me.txtStd_zweitarbeiter = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtAnzahl = New System.Windows.Forms.TextBox()
        Me.btArbeitsaufwand_Aendern = New System.Windows.Forms.Button()
        Me.btEingabe_Fahrzeuge_Spesen = New System.Windows.Forms.Button()
        Me.btEingabe_zweitArbeiter = New System.Windows.Forms.Button()
        Me.ComboBox1_Fahrzeuge_Spesen = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.ComboBox1_zweiteArbeitskraft = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.ComboBox1_Std_Ansätze = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.bt_Std_DGV_Löschen = New System.Windows.Forms.Button()
        Me.btStdEingabe = New System.Windows.Forms.Button()
        Me.txtStd = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.ComboBox1_ArtderArbeit = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.DataGridView1_Arbeitsaufwand = New System.Windows.Forms.DataGridView()
        Me.GroupBox5_Verkaufskalkulation = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtVerkaufspreis_inkl_MwSt = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtMwStZuschlag = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtVerkaufspreisexlMwSt = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtSkontoZuschlag = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtRabattZuschlag = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.GroupBox2_Bruttogewinnzuschlag = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtNettoerlös = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtSelbstkosten = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtRisiko_Gewinn_Zuschlag = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtGemeinkostenZuschlag = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox1_Einkaufskalkulation = New System.Windows.Forms.GroupBox()
        Me.btEintagÄndern = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtEinstandswert = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtBezugsspesen = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btMaterial_DGV_Löschen = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtErhaltenerSkonto = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtErhaltenerRabatt = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtVorsteuer = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DataGridView1_Einkaufskalkulation = New System.Windows.Forms.DataGridView()
        Me.btMaterial_Eingabe = New System.Windows.Forms.Button()
        Me.txtEinkaufspreis = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMaterialText = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1_Kunden_Informationen = New System.Windows.Forms.GroupBox()
        Me.txt_Objekt = New System.Windows.Forms.TextBox()
        Me.txt_Name = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox5_Arbeitsaufwand.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.DataGridView1_Arbeitsaufwand, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5_Verkaufskalkulation.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox2_Bruttogewinnzuschlag.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1_Einkaufskalkulation.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1_Einkaufskalkulation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1_Kunden_Informationen.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(414, 6860)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "© 2025 "
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(678, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StandartwerteSetztenToolStripMenuItem, Me.WordImportierenToolStripMenuItem, Me.LizenzSetupToolStripMenuItem, Me.ProgrammBeendenToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(46, 20)
        Me.ToolStripMenuItem1.Text = "Datei"
        '
        'StandartwerteSetztenToolStripMenuItem
        '
        Me.StandartwerteSetztenToolStripMenuItem.Name = "StandartwerteSetztenToolStripMenuItem"
        Me.StandartwerteSetztenToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.StandartwerteSetztenToolStripMenuItem.Text = "Standartwerte Setzten"
        '
        'WordImportierenToolStripMenuItem
        '
        Me.WordImportierenToolStripMenuItem.Name = "WordImportierenToolStripMenuItem"
        Me.WordImportierenToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.WordImportierenToolStripMenuItem.Text = "Word Importieren"
        '
        'LizenzSetupToolStripMenuItem
        '
        Me.LizenzSetupToolStripMenuItem.Name = "LizenzSetupToolStripMenuItem"
        Me.LizenzSetupToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.LizenzSetupToolStripMenuItem.Text = "Lizenz Importieren"
        '
        'ProgrammBeendenToolStripMenuItem
        '
        Me.ProgrammBeendenToolStripMenuItem.Name = "ProgrammBeendenToolStripMenuItem"
        Me.ProgrammBeendenToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.ProgrammBeendenToolStripMenuItem.Text = "Programm Beenden"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.Resources.logo_weich
        Me.PictureBox1.Location = New System.Drawing.Point(359, 12614)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(73, 24)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PictureBox4)
        Me.Panel1.Controls.Add(Me.Label60)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 1298)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(678, 43)
        Me.Panel1.TabIndex = 23
        '
        'PictureBox4
        '
        Me.PictureBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox4.Image = My.Resources.Resources.logo_weich
        Me.PictureBox4.Location = New System.Drawing.Point(568, 6)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(102, 33)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox4.TabIndex = 28
        Me.PictureBox4.TabStop = False
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(505, 26)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(46, 13)
        Me.Label60.TabIndex = 29
        Me.Label60.Text = "© 2025 "
        '
        'GroupBox6_Verkaufspreis_inkl_Aufwand
        '
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.GroupBox8)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.btNeueLaden)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.Label50)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.Label38)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.Label53)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.txtRZuschlagGesammt)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.txtSZuschlagGesammt)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.Label54)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.Label40)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.Label51)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.GroupBox6)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.Label45)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.Label47)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.txtMwStZuschlagVerkauf)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.Label48)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.Label49)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.bt_SpeichernVorkalkulation)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Controls.Add(Me.GroupBox5)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Location = New System.Drawing.Point(11, 908)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Name = "GroupBox6_Verkaufspreis_inkl_Aufwand"
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Size = New System.Drawing.Size(656, 383)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.TabIndex = 14
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.TabStop = False
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.Text = "Verkaufspreis inkl. Aufwand  (interne Basis für die Offerte):"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label64)
        Me.GroupBox8.Controls.Add(Me.Label63)
        Me.GroupBox8.Controls.Add(Me.Label62)
        Me.GroupBox8.Controls.Add(Me.txtNettoVerkaufswert)
        Me.GroupBox8.Controls.Add(Me.txtBruttoVerkaufspreis)
        Me.GroupBox8.Controls.Add(Me.Label56)
        Me.GroupBox8.Controls.Add(Me.Label52)
        Me.GroupBox8.Controls.Add(Me.txtRabattierterNettoPreisZuschlag)
        Me.GroupBox8.Controls.Add(Me.txtSkontoZuschlagGesammt)
        Me.GroupBox8.Controls.Add(Me.txtRabattZuschlagGesammt)
        Me.GroupBox8.Controls.Add(Me.Label46)
        Me.GroupBox8.Controls.Add(Me.txtListenpreis)
        Me.GroupBox8.Controls.Add(Me.txtMwStZuschlagGesammt)
        Me.GroupBox8.Controls.Add(Me.Label55)
        Me.GroupBox8.Location = New System.Drawing.Point(516, 131)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(130, 204)
        Me.GroupBox8.TabIndex = 61
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Verkauf Zuschläge:"
        '
        'txtNettoVerkaufswert
        '
        Me.txtNettoVerkaufswert.Location = New System.Drawing.Point(3, 19)
        Me.txtNettoVerkaufswert.Name = "txtNettoVerkaufswert"
        Me.txtNettoVerkaufswert.ReadOnly = True
        Me.txtNettoVerkaufswert.Size = New System.Drawing.Size(120, 20)
        Me.txtNettoVerkaufswert.TabIndex = 42
        Me.txtNettoVerkaufswert.TabStop = False
        '
        'txtBruttoVerkaufspreis
        '
        Me.txtBruttoVerkaufspreis.Location = New System.Drawing.Point(4, 175)
        Me.txtBruttoVerkaufspreis.Name = "txtBruttoVerkaufspreis"
        Me.txtBruttoVerkaufspreis.ReadOnly = True
        Me.txtBruttoVerkaufspreis.Size = New System.Drawing.Size(120, 20)
        Me.txtBruttoVerkaufspreis.TabIndex = 36
        Me.txtBruttoVerkaufspreis.TabStop = False
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(93, 74)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(28, 13)
        Me.Label56.TabIndex = 60
        Me.Label56.Text = "CHF"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(96, 22)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(28, 13)
        Me.Label52.TabIndex = 44
        Me.Label52.Text = "CHF"
        '
        'txtRabattierterNettoPreisZuschlag
        '
        Me.txtRabattierterNettoPreisZuschlag.Location = New System.Drawing.Point(3, 71)
        Me.txtRabattierterNettoPreisZuschlag.Name = "txtRabattierterNettoPreisZuschlag"
        Me.txtRabattierterNettoPreisZuschlag.ReadOnly = True
        Me.txtRabattierterNettoPreisZuschlag.Size = New System.Drawing.Size(120, 20)
        Me.txtRabattierterNettoPreisZuschlag.TabIndex = 59
        Me.txtRabattierterNettoPreisZuschlag.TabStop = False
        '
        'txtSkontoZuschlagGesammt
        '
        Me.txtSkontoZuschlagGesammt.Location = New System.Drawing.Point(71, 45)
        Me.txtSkontoZuschlagGesammt.Name = "txtSkontoZuschlagGesammt"
        Me.txtSkontoZuschlagGesammt.ReadOnly = True
        Me.txtSkontoZuschlagGesammt.Size = New System.Drawing.Size(54, 20)
        Me.txtSkontoZuschlagGesammt.TabIndex = 51
        Me.txtSkontoZuschlagGesammt.TabStop = False
        '
        'txtRabattZuschlagGesammt
        '
        Me.txtRabattZuschlagGesammt.Location = New System.Drawing.Point(70, 97)
        Me.txtRabattZuschlagGesammt.Name = "txtRabattZuschlagGesammt"
        Me.txtRabattZuschlagGesammt.ReadOnly = True
        Me.txtRabattZuschlagGesammt.Size = New System.Drawing.Size(54, 20)
        Me.txtRabattZuschlagGesammt.TabIndex = 52
        Me.txtRabattZuschlagGesammt.TabStop = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(96, 178)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(28, 13)
        Me.Label46.TabIndex = 57
        Me.Label46.Text = "CHF"
        '
        'txtListenpreis
        '
        Me.txtListenpreis.Location = New System.Drawing.Point(4, 123)
        Me.txtListenpreis.Name = "txtListenpreis"
        Me.txtListenpreis.ReadOnly = True
        Me.txtListenpreis.Size = New System.Drawing.Size(120, 20)
        Me.txtListenpreis.TabIndex = 53
        Me.txtListenpreis.TabStop = False
        '
        'txtMwStZuschlagGesammt
        '
        Me.txtMwStZuschlagGesammt.Location = New System.Drawing.Point(69, 149)
        Me.txtMwStZuschlagGesammt.Name = "txtMwStZuschlagGesammt"
        Me.txtMwStZuschlagGesammt.ReadOnly = True
        Me.txtMwStZuschlagGesammt.Size = New System.Drawing.Size(54, 20)
        Me.txtMwStZuschlagGesammt.TabIndex = 56
        Me.txtMwStZuschlagGesammt.TabStop = False
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(97, 126)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(28, 13)
        Me.Label55.TabIndex = 55
        Me.Label55.Text = "CHF"
        '
        'btNeueLaden
        '
        Me.btNeueLaden.Location = New System.Drawing.Point(10, 349)
        Me.btNeueLaden.Margin = New System.Windows.Forms.Padding(2)
        Me.btNeueLaden.Name = "btNeueLaden"
        Me.btNeueLaden.Size = New System.Drawing.Size(101, 23)
        Me.btNeueLaden.TabIndex = 5
        Me.btNeueLaden.Text = "Neu Laden"
        Me.btNeueLaden.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(392, 257)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(122, 13)
        Me.Label50.TabIndex = 58
        Me.Label50.Text = "Bruttokredit exkl. MwSt.:"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(96, 179)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(15, 13)
        Me.Label38.TabIndex = 50
        Me.Label38.Text = "%"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(95, 231)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(15, 13)
        Me.Label53.TabIndex = 48
        Me.Label53.Text = "%"
        '
        'txtRZuschlagGesammt
        '
        Me.txtRZuschlagGesammt.Location = New System.Drawing.Point(60, 228)
        Me.txtRZuschlagGesammt.Name = "txtRZuschlagGesammt"
        Me.txtRZuschlagGesammt.Size = New System.Drawing.Size(51, 20)
        Me.txtRZuschlagGesammt.TabIndex = 1
        '
        'txtSZuschlagGesammt
        '
        Me.txtSZuschlagGesammt.Location = New System.Drawing.Point(60, 176)
        Me.txtSZuschlagGesammt.Name = "txtSZuschlagGesammt"
        Me.txtSZuschlagGesammt.Size = New System.Drawing.Size(51, 20)
        Me.txtSZuschlagGesammt.TabIndex = 2
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(8, 231)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(51, 13)
        Me.Label54.TabIndex = 47
        Me.Label54.Text = "Rabatt: +"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(9, 179)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(53, 13)
        Me.Label40.TabIndex = 49
        Me.Label40.Text = "Skonto: +"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(392, 153)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(103, 13)
        Me.Label51.TabIndex = 43
        Me.Label51.Text = "Netto Verkaufspreis:"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label37)
        Me.GroupBox6.Controls.Add(Me.txtNettoerlösGesammt)
        Me.GroupBox6.Location = New System.Drawing.Point(516, 19)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(130, 46)
        Me.GroupBox6.TabIndex = 39
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Total Nettoerlös:"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(10, 23)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(28, 13)
        Me.Label37.TabIndex = 28
        Me.Label37.Text = "CHF"
        '
        'txtNettoerlösGesammt
        '
        Me.txtNettoerlösGesammt.Location = New System.Drawing.Point(44, 20)
        Me.txtNettoerlösGesammt.Name = "txtNettoerlösGesammt"
        Me.txtNettoerlösGesammt.ReadOnly = True
        Me.txtNettoerlösGesammt.Size = New System.Drawing.Size(81, 20)
        Me.txtNettoerlösGesammt.TabIndex = 20
        Me.txtNettoerlösGesammt.TabStop = False
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(392, 309)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(101, 13)
        Me.Label45.TabIndex = 38
        Me.Label45.Text = "Bruttoverkaufspreis:"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(94, 283)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(15, 13)
        Me.Label47.TabIndex = 35
        Me.Label47.Text = "%"
        '
        'txtMwStZuschlagVerkauf
        '
        Me.txtMwStZuschlagVerkauf.Location = New System.Drawing.Point(59, 280)
        Me.txtMwStZuschlagVerkauf.Name = "txtMwStZuschlagVerkauf"
        Me.txtMwStZuschlagVerkauf.Size = New System.Drawing.Size(50, 20)
        Me.txtMwStZuschlagVerkauf.TabIndex = 3
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(9, 283)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(46, 13)
        Me.Label48.TabIndex = 34
        Me.Label48.Text = "MwSt: +"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(391, 205)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(120, 13)
        Me.Label49.TabIndex = 33
        Me.Label49.Text = "Nettokredit exkl. MwSt.:"
        '
        'bt_SpeichernVorkalkulation
        '
        Me.bt_SpeichernVorkalkulation.Location = New System.Drawing.Point(540, 349)
        Me.bt_SpeichernVorkalkulation.Margin = New System.Windows.Forms.Padding(2)
        Me.bt_SpeichernVorkalkulation.Name = "bt_SpeichernVorkalkulation"
        Me.bt_SpeichernVorkalkulation.Size = New System.Drawing.Size(101, 23)
        Me.bt_SpeichernVorkalkulation.TabIndex = 4
        Me.bt_SpeichernVorkalkulation.Text = "Speichern"
        Me.bt_SpeichernVorkalkulation.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtArbeitsaufwandGesammt)
        Me.GroupBox5.Controls.Add(Me.Label39)
        Me.GroupBox5.Location = New System.Drawing.Point(516, 71)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(130, 54)
        Me.GroupBox5.TabIndex = 27
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Total Arbeitsaufwand:"
        '
        'txtArbeitsaufwandGesammt
        '
        Me.txtArbeitsaufwandGesammt.Location = New System.Drawing.Point(44, 23)
        Me.txtArbeitsaufwandGesammt.Name = "txtArbeitsaufwandGesammt"
        Me.txtArbeitsaufwandGesammt.ReadOnly = True
        Me.txtArbeitsaufwandGesammt.Size = New System.Drawing.Size(81, 20)
        Me.txtArbeitsaufwandGesammt.TabIndex = 28
        Me.txtArbeitsaufwandGesammt.TabStop = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(10, 26)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(28, 13)
        Me.Label39.TabIndex = 27
        Me.Label39.Text = "CHF"
        '
        'GroupBox5_Arbeitsaufwand
        '
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.GroupBox9)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.GroupBox7)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.txtStd_zweitarbeiter)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.Label44)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.Label43)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.txtAnzahl)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.btArbeitsaufwand_Aendern)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.btEingabe_Fahrzeuge_Spesen)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.btEingabe_zweitArbeiter)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.ComboBox1_Fahrzeuge_Spesen)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.Label42)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.ComboBox1_zweiteArbeitskraft)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.Label36)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.ComboBox1_Std_Ansätze)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.Label33)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.bt_Std_DGV_Löschen)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.btStdEingabe)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.txtStd)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.Label32)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.ComboBox1_ArtderArbeit)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.Label31)
        Me.GroupBox5_Arbeitsaufwand.Controls.Add(Me.DataGridView1_Arbeitsaufwand)
        Me.GroupBox5_Arbeitsaufwand.Location = New System.Drawing.Point(11, 554)
        Me.GroupBox5_Arbeitsaufwand.Name = "GroupBox5_Arbeitsaufwand"
        Me.GroupBox5_Arbeitsaufwand.Size = New System.Drawing.Size(656, 348)
        Me.GroupBox5_Arbeitsaufwand.TabIndex = 13
        Me.GroupBox5_Arbeitsaufwand.TabStop = False
        Me.GroupBox5_Arbeitsaufwand.Text = "Arbeitsaufwand:"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.txtStdAnsatz)
        Me.GroupBox9.Controls.Add(Me.Label34)
        Me.GroupBox9.Controls.Add(Me.txtZweiteArbeitskraft_Std_Ansatz)
        Me.GroupBox9.Controls.Add(Me.Label35)
        Me.GroupBox9.Controls.Add(Me.txtFahrzeuge_Spesen)
        Me.GroupBox9.Controls.Add(Me.Label41)
        Me.GroupBox9.Location = New System.Drawing.Point(455, 161)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(80, 101)
        Me.GroupBox9.TabIndex = 37
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Ansatz:"
        '
        'txtStdAnsatz
        '
        Me.txtStdAnsatz.Location = New System.Drawing.Point(6, 19)
        Me.txtStdAnsatz.Name = "txtStdAnsatz"
        Me.txtStdAnsatz.ReadOnly = True
        Me.txtStdAnsatz.Size = New System.Drawing.Size(39, 20)
        Me.txtStdAnsatz.TabIndex = 21
        Me.txtStdAnsatz.TabStop = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(51, 22)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(28, 13)
        Me.Label34.TabIndex = 22
        Me.Label34.Text = "CHF"
        '
        'txtZweiteArbeitskraft_Std_Ansatz
        '
        Me.txtZweiteArbeitskraft_Std_Ansatz.Location = New System.Drawing.Point(6, 46)
        Me.txtZweiteArbeitskraft_Std_Ansatz.Name = "txtZweiteArbeitskraft_Std_Ansatz"
        Me.txtZweiteArbeitskraft_Std_Ansatz.ReadOnly = True
        Me.txtZweiteArbeitskraft_Std_Ansatz.Size = New System.Drawing.Size(39, 20)
        Me.txtZweiteArbeitskraft_Std_Ansatz.TabIndex = 25
        Me.txtZweiteArbeitskraft_Std_Ansatz.TabStop = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(51, 49)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(28, 13)
        Me.Label35.TabIndex = 26
        Me.Label35.Text = "CHF"
        '
        'txtFahrzeuge_Spesen
        '
        Me.txtFahrzeuge_Spesen.Location = New System.Drawing.Point(6, 73)
        Me.txtFahrzeuge_Spesen.Name = "txtFahrzeuge_Spesen"
        Me.txtFahrzeuge_Spesen.ReadOnly = True
        Me.txtFahrzeuge_Spesen.Size = New System.Drawing.Size(39, 20)
        Me.txtFahrzeuge_Spesen.TabIndex = 30
        Me.txtFahrzeuge_Spesen.TabStop = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(51, 76)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(28, 13)
        Me.Label41.TabIndex = 31
        Me.Label41.Text = "CHF"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label59)
        Me.GroupBox7.Controls.Add(Me.Label61)
        Me.GroupBox7.Controls.Add(Me.txtTotalStd)
        Me.GroupBox7.Controls.Add(Me.Label58)
        Me.GroupBox7.Controls.Add(Me.Label57)
        Me.GroupBox7.Controls.Add(Me.txtArbeitskostenTotal)
        Me.GroupBox7.Location = New System.Drawing.Point(455, 268)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(196, 72)
        Me.GroupBox7.TabIndex = 36
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Total Arbeitsaufwand:"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(5, 42)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(53, 13)
        Me.Label59.TabIndex = 60
        Me.Label59.Text = "Total Std:"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(152, 42)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(26, 13)
        Me.Label61.TabIndex = 59
        Me.Label61.Text = "Std."
        '
        'txtTotalStd
        '
        Me.txtTotalStd.Location = New System.Drawing.Point(108, 39)
        Me.txtTotalStd.Name = "txtTotalStd"
        Me.txtTotalStd.ReadOnly = True
        Me.txtTotalStd.Size = New System.Drawing.Size(72, 20)
        Me.txtTotalStd.TabIndex = 58
        Me.txtTotalStd.TabStop = False
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(6, 16)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(82, 13)
        Me.Label58.TabIndex = 57
        Me.Label58.Text = "Aufwad Kosten:"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(150, 16)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(28, 13)
        Me.Label57.TabIndex = 56
        Me.Label57.Text = "CHF"
        '
        'txtArbeitskostenTotal
        '
        Me.txtArbeitskostenTotal.Location = New System.Drawing.Point(88, 13)
        Me.txtArbeitskostenTotal.Name = "txtArbeitskostenTotal"
        Me.txtArbeitskostenTotal.ReadOnly = True
        Me.txtArbeitskostenTotal.Size = New System.Drawing.Size(94, 20)
        Me.txtArbeitskostenTotal.TabIndex = 28
        Me.txtArbeitskostenTotal.TabStop = False
        '
        'txtStd_zweitarbeiter
        '
        Me.txtStd_zweitarbeiter.Location = New System.Drawing.Point(384, 207)
        Me.txtStd_zweitarbeiter.Name = "txtStd_zweitarbeiter"
        Me.txtStd_zweitarbeiter.Size = New System.Drawing.Size(40, 20)
        Me.txtStd_zweitarbeiter.TabIndex = 5
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(346, 210)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(32, 13)
        Me.Label44.TabIndex = 35
        Me.Label44.Text = "Std. :"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(345, 237)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(42, 13)
        Me.Label43.TabIndex = 33
        Me.Label43.Text = "Anzahl:"
        '
        'txtAnzahl
        '
        Me.txtAnzahl.Location = New System.Drawing.Point(385, 234)
        Me.txtAnzahl.Name = "txtAnzahl"
        Me.txtAnzahl.Size = New System.Drawing.Size(39, 20)
        Me.txtAnzahl.TabIndex = 8
        '
        'btArbeitsaufwand_Aendern
        '
        Me.btArbeitsaufwand_Aendern.Location = New System.Drawing.Point(543, 75)
        Me.btArbeitsaufwand_Aendern.Margin = New System.Windows.Forms.Padding(2)
        Me.btArbeitsaufwand_Aendern.Name = "btArbeitsaufwand_Aendern"
        Me.btArbeitsaufwand_Aendern.Size = New System.Drawing.Size(101, 37)
        Me.btArbeitsaufwand_Aendern.TabIndex = 11
        Me.btArbeitsaufwand_Aendern.Text = "Eintrag ändern"
        Me.btArbeitsaufwand_Aendern.UseVisualStyleBackColor = True
        '
        'btEingabe_Fahrzeuge_Spesen
        '
        Me.btEingabe_Fahrzeuge_Spesen.Location = New System.Drawing.Point(543, 230)
        Me.btEingabe_Fahrzeuge_Spesen.Margin = New System.Windows.Forms.Padding(2)
        Me.btEingabe_Fahrzeuge_Spesen.Name = "btEingabe_Fahrzeuge_Spesen"
        Me.btEingabe_Fahrzeuge_Spesen.Size = New System.Drawing.Size(101, 23)
        Me.btEingabe_Fahrzeuge_Spesen.TabIndex = 9
        Me.btEingabe_Fahrzeuge_Spesen.Text = "Eingabe"
        Me.btEingabe_Fahrzeuge_Spesen.UseVisualStyleBackColor = True
        '
        'btEingabe_zweitArbeiter
        '
        Me.btEingabe_zweitArbeiter.Location = New System.Drawing.Point(545, 203)
        Me.btEingabe_zweitArbeiter.Margin = New System.Windows.Forms.Padding(2)
        Me.btEingabe_zweitArbeiter.Name = "btEingabe_zweitArbeiter"
        Me.btEingabe_zweitArbeiter.Size = New System.Drawing.Size(101, 23)
        Me.btEingabe_zweitArbeiter.TabIndex = 6
        Me.btEingabe_zweitArbeiter.Text = "Eingabe"
        Me.btEingabe_zweitArbeiter.UseVisualStyleBackColor = True
        '
        'ComboBox1_Fahrzeuge_Spesen
        '
        Me.ComboBox1_Fahrzeuge_Spesen.FormattingEnabled = True
        Me.ComboBox1_Fahrzeuge_Spesen.Location = New System.Drawing.Point(179, 234)
        Me.ComboBox1_Fahrzeuge_Spesen.Name = "ComboBox1_Fahrzeuge_Spesen"
        Me.ComboBox1_Fahrzeuge_Spesen.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox1_Fahrzeuge_Spesen.TabIndex = 7
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(7, 237)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(120, 13)
        Me.Label42.TabIndex = 29
        Me.Label42.Text = "Fahrzeuge und Spesen:"
        '
        'ComboBox1_zweiteArbeitskraft
        '
        Me.ComboBox1_zweiteArbeitskraft.FormattingEnabled = True
        Me.ComboBox1_zweiteArbeitskraft.Location = New System.Drawing.Point(179, 207)
        Me.ComboBox1_zweiteArbeitskraft.Name = "ComboBox1_zweiteArbeitskraft"
        Me.ComboBox1_zweiteArbeitskraft.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox1_zweiteArbeitskraft.TabIndex = 4
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(7, 210)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(174, 13)
        Me.Label36.TabIndex = 23
        Me.Label36.Text = "Stunden Ansatz zweite Arbeitskraft:"
        '
        'ComboBox1_Std_Ansätze
        '
        Me.ComboBox1_Std_Ansätze.FormattingEnabled = True
        Me.ComboBox1_Std_Ansätze.Location = New System.Drawing.Point(179, 180)
        Me.ComboBox1_Std_Ansätze.Name = "ComboBox1_Std_Ansätze"
        Me.ComboBox1_Std_Ansätze.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox1_Std_Ansätze.TabIndex = 3
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(7, 183)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(85, 13)
        Me.Label33.TabIndex = 19
        Me.Label33.Text = "Stunden Ansatz:"
        '
        'bt_Std_DGV_Löschen
        '
        Me.bt_Std_DGV_Löschen.Location = New System.Drawing.Point(543, 116)
        Me.bt_Std_DGV_Löschen.Margin = New System.Windows.Forms.Padding(2)
        Me.bt_Std_DGV_Löschen.Name = "bt_Std_DGV_Löschen"
        Me.bt_Std_DGV_Löschen.Size = New System.Drawing.Size(101, 37)
        Me.bt_Std_DGV_Löschen.TabIndex = 12
        Me.bt_Std_DGV_Löschen.Text = "Eintrag Löschen"
        Me.bt_Std_DGV_Löschen.UseVisualStyleBackColor = True
        '
        'btStdEingabe
        '
        Me.btStdEingabe.Location = New System.Drawing.Point(543, 15)
        Me.btStdEingabe.Margin = New System.Windows.Forms.Padding(2)
        Me.btStdEingabe.Name = "btStdEingabe"
        Me.btStdEingabe.Size = New System.Drawing.Size(101, 23)
        Me.btStdEingabe.TabIndex = 10
        Me.btStdEingabe.Text = "Eingabe"
        Me.btStdEingabe.UseVisualStyleBackColor = True
        '
        'txtStd
        '
        Me.txtStd.Location = New System.Drawing.Point(495, 17)
        Me.txtStd.Name = "txtStd"
        Me.txtStd.Size = New System.Drawing.Size(40, 20)
        Me.txtStd.TabIndex = 2
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(457, 20)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(32, 13)
        Me.Label32.TabIndex = 11
        Me.Label32.Text = "Std. :"
        '
        'ComboBox1_ArtderArbeit
        '
        Me.ComboBox1_ArtderArbeit.FormattingEnabled = True
        Me.ComboBox1_ArtderArbeit.Location = New System.Drawing.Point(84, 17)
        Me.ComboBox1_ArtderArbeit.Name = "ComboBox1_ArtderArbeit"
        Me.ComboBox1_ArtderArbeit.Size = New System.Drawing.Size(302, 21)
        Me.ComboBox1_ArtderArbeit.TabIndex = 1
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(7, 20)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(71, 13)
        Me.Label31.TabIndex = 9
        Me.Label31.Text = "Art der Arbeit:"
        '
        'DataGridView1_Arbeitsaufwand
        '
        Me.DataGridView1_Arbeitsaufwand.AllowUserToAddRows = False
        Me.DataGridView1_Arbeitsaufwand.AllowUserToDeleteRows = False
        Me.DataGridView1_Arbeitsaufwand.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1_Arbeitsaufwand.Location = New System.Drawing.Point(4, 43)
        Me.DataGridView1_Arbeitsaufwand.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridView1_Arbeitsaufwand.Name = "DataGridView1_Arbeitsaufwand"
        Me.DataGridView1_Arbeitsaufwand.ReadOnly = True
        Me.DataGridView1_Arbeitsaufwand.RowHeadersWidth = 51
        Me.DataGridView1_Arbeitsaufwand.Size = New System.Drawing.Size(531, 110)
        Me.DataGridView1_Arbeitsaufwand.TabIndex = 8
        Me.DataGridView1_Arbeitsaufwand.TabStop = False
        '
        'GroupBox5_Verkaufskalkulation
        '
        Me.GroupBox5_Verkaufskalkulation.Controls.Add(Me.GroupBox2)
        Me.GroupBox5_Verkaufskalkulation.Controls.Add(Me.Label21)
        Me.GroupBox5_Verkaufskalkulation.Controls.Add(Me.txtSkontoZuschlag)
        Me.GroupBox5_Verkaufskalkulation.Controls.Add(Me.Label22)
        Me.GroupBox5_Verkaufskalkulation.Controls.Add(Me.Label23)
        Me.GroupBox5_Verkaufskalkulation.Controls.Add(Me.txtRabattZuschlag)
        Me.GroupBox5_Verkaufskalkulation.Controls.Add(Me.Label24)
        Me.GroupBox5_Verkaufskalkulation.Location = New System.Drawing.Point(11, 432)
        Me.GroupBox5_Verkaufskalkulation.Name = "GroupBox5_Verkaufskalkulation"
        Me.GroupBox5_Verkaufskalkulation.Size = New System.Drawing.Size(656, 116)
        Me.GroupBox5_Verkaufskalkulation.TabIndex = 12
        Me.GroupBox5_Verkaufskalkulation.TabStop = False
        Me.GroupBox5_Verkaufskalkulation.Text = "Verkaufskalkulation Material:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.txtVerkaufspreis_inkl_MwSt)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.txtMwStZuschlag)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.txtVerkaufspreisexlMwSt)
        Me.GroupBox2.Location = New System.Drawing.Point(394, 13)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(256, 97)
        Me.GroupBox2.TabIndex = 24
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Material Verkaufspreis:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 68)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(126, 13)
        Me.Label29.TabIndex = 29
        Me.Label29.Text = "Verkaufspreis inkl. MwSt."
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(228, 68)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(19, 13)
        Me.Label30.TabIndex = 28
        Me.Label30.Text = "Fr."
        '
        'txtVerkaufspreis_inkl_MwSt
        '
        Me.txtVerkaufspreis_inkl_MwSt.Location = New System.Drawing.Point(141, 65)
        Me.txtVerkaufspreis_inkl_MwSt.Name = "txtVerkaufspreis_inkl_MwSt"
        Me.txtVerkaufspreis_inkl_MwSt.ReadOnly = True
        Me.txtVerkaufspreis_inkl_MwSt.Size = New System.Drawing.Size(81, 20)
        Me.txtVerkaufspreis_inkl_MwSt.TabIndex = 27
        Me.txtVerkaufspreis_inkl_MwSt.TabStop = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(206, 42)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(15, 13)
        Me.Label27.TabIndex = 26
        Me.Label27.Text = "%"
        '
        'txtMwStZuschlag
        '
        Me.txtMwStZuschlag.Location = New System.Drawing.Point(171, 39)
        Me.txtMwStZuschlag.Name = "txtMwStZuschlag"
        Me.txtMwStZuschlag.Size = New System.Drawing.Size(50, 20)
        Me.txtMwStZuschlag.TabIndex = 3
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(6, 42)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(46, 13)
        Me.Label28.TabIndex = 24
        Me.Label28.Text = "MwSt: +"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(129, 13)
        Me.Label26.TabIndex = 23
        Me.Label26.Text = "Verkaufspreis exkl. MwSt."
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(228, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(19, 13)
        Me.Label25.TabIndex = 22
        Me.Label25.Text = "Fr."
        '
        'txtVerkaufspreisexlMwSt
        '
        Me.txtVerkaufspreisexlMwSt.Location = New System.Drawing.Point(141, 13)
        Me.txtVerkaufspreisexlMwSt.Name = "txtVerkaufspreisexlMwSt"
        Me.txtVerkaufspreisexlMwSt.ReadOnly = True
        Me.txtVerkaufspreisexlMwSt.Size = New System.Drawing.Size(81, 20)
        Me.txtVerkaufspreisexlMwSt.TabIndex = 20
        Me.txtVerkaufspreisexlMwSt.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(94, 29)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(15, 13)
        Me.Label21.TabIndex = 22
        Me.Label21.Text = "%"
        '
        'txtSkontoZuschlag
        '
        Me.txtSkontoZuschlag.Location = New System.Drawing.Point(58, 26)
        Me.txtSkontoZuschlag.Name = "txtSkontoZuschlag"
        Me.txtSkontoZuschlag.Size = New System.Drawing.Size(51, 20)
        Me.txtSkontoZuschlag.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(7, 29)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(53, 13)
        Me.Label22.TabIndex = 20
        Me.Label22.Text = "Skonto: +"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(94, 58)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(15, 13)
        Me.Label23.TabIndex = 19
        Me.Label23.Text = "%"
        '
        'txtRabattZuschlag
        '
        Me.txtRabattZuschlag.Location = New System.Drawing.Point(58, 55)
        Me.txtRabattZuschlag.Name = "txtRabattZuschlag"
        Me.txtRabattZuschlag.Size = New System.Drawing.Size(51, 20)
        Me.txtRabattZuschlag.TabIndex = 2
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(7, 58)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(51, 13)
        Me.Label24.TabIndex = 17
        Me.Label24.Text = "Rabatt: +"
        '
        'GroupBox2_Bruttogewinnzuschlag
        '
        Me.GroupBox2_Bruttogewinnzuschlag.Controls.Add(Me.GroupBox4)
        Me.GroupBox2_Bruttogewinnzuschlag.Controls.Add(Me.GroupBox3)
        Me.GroupBox2_Bruttogewinnzuschlag.Controls.Add(Me.Label17)
        Me.GroupBox2_Bruttogewinnzuschlag.Controls.Add(Me.txtRisiko_Gewinn_Zuschlag)
        Me.GroupBox2_Bruttogewinnzuschlag.Controls.Add(Me.Label18)
        Me.GroupBox2_Bruttogewinnzuschlag.Controls.Add(Me.Label15)
        Me.GroupBox2_Bruttogewinnzuschlag.Controls.Add(Me.txtGemeinkostenZuschlag)
        Me.GroupBox2_Bruttogewinnzuschlag.Controls.Add(Me.Label16)
        Me.GroupBox2_Bruttogewinnzuschlag.Location = New System.Drawing.Point(11, 309)
        Me.GroupBox2_Bruttogewinnzuschlag.Name = "GroupBox2_Bruttogewinnzuschlag"
        Me.GroupBox2_Bruttogewinnzuschlag.Size = New System.Drawing.Size(656, 117)
        Me.GroupBox2_Bruttogewinnzuschlag.TabIndex = 11
        Me.GroupBox2_Bruttogewinnzuschlag.TabStop = False
        Me.GroupBox2_Bruttogewinnzuschlag.Text = "Bruttogewinnzuschlag:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.txtNettoerlös)
        Me.GroupBox4.Location = New System.Drawing.Point(521, 65)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(130, 46)
        Me.GroupBox4.TabIndex = 23
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Total Nettoerlös:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(19, 23)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(19, 13)
        Me.Label20.TabIndex = 22
        Me.Label20.Text = "Fr."
        '
        'txtNettoerlös
        '
        Me.txtNettoerlös.Location = New System.Drawing.Point(44, 20)
        Me.txtNettoerlös.Name = "txtNettoerlös"
        Me.txtNettoerlös.ReadOnly = True
        Me.txtNettoerlös.Size = New System.Drawing.Size(81, 20)
        Me.txtNettoerlös.TabIndex = 20
        Me.txtNettoerlös.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.txtSelbstkosten)
        Me.GroupBox3.Location = New System.Drawing.Point(521, 13)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(130, 46)
        Me.GroupBox3.TabIndex = 22
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Total Selbstkosten:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(19, 23)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(19, 13)
        Me.Label19.TabIndex = 22
        Me.Label19.Text = "Fr."
        '
        'txtSelbstkosten
        '
        Me.txtSelbstkosten.Location = New System.Drawing.Point(44, 20)
        Me.txtSelbstkosten.Name = "txtSelbstkosten"
        Me.txtSelbstkosten.ReadOnly = True
        Me.txtSelbstkosten.Size = New System.Drawing.Size(81, 20)
        Me.txtSelbstkosten.TabIndex = 20
        Me.txtSelbstkosten.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(137, 88)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(15, 13)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "%"
        '
        'txtRisiko_Gewinn_Zuschlag
        '
        Me.txtRisiko_Gewinn_Zuschlag.Location = New System.Drawing.Point(101, 85)
        Me.txtRisiko_Gewinn_Zuschlag.Name = "txtRisiko_Gewinn_Zuschlag"
        Me.txtRisiko_Gewinn_Zuschlag.Size = New System.Drawing.Size(47, 20)
        Me.txtRisiko_Gewinn_Zuschlag.TabIndex = 2
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 88)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(89, 13)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Risiko/Gewinn: +"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(137, 36)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(15, 13)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "%"
        '
        'txtGemeinkostenZuschlag
        '
        Me.txtGemeinkostenZuschlag.Location = New System.Drawing.Point(101, 33)
        Me.txtGemeinkostenZuschlag.Name = "txtGemeinkostenZuschlag"
        Me.txtGemeinkostenZuschlag.Size = New System.Drawing.Size(47, 20)
        Me.txtGemeinkostenZuschlag.TabIndex = 1
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 36)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(87, 13)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "Gemeinkosten: +"
        '
        'GroupBox1_Einkaufskalkulation
        '
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.btEintagÄndern)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.GroupBox1)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.Label11)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.txtBezugsspesen)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.Label10)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.btMaterial_DGV_Löschen)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.Label8)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.txtErhaltenerSkonto)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.Label9)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.Label12)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.txtErhaltenerRabatt)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.Label13)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.Label7)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.txtVorsteuer)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.Label6)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.DataGridView1_Einkaufskalkulation)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.btMaterial_Eingabe)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.txtEinkaufspreis)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.Label5)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.txtMaterialText)
        Me.GroupBox1_Einkaufskalkulation.Controls.Add(Me.Label4)
        Me.GroupBox1_Einkaufskalkulation.Location = New System.Drawing.Point(11, 68)
        Me.GroupBox1_Einkaufskalkulation.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1_Einkaufskalkulation.Name = "GroupBox1_Einkaufskalkulation"
        Me.GroupBox1_Einkaufskalkulation.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1_Einkaufskalkulation.Size = New System.Drawing.Size(656, 236)
        Me.GroupBox1_Einkaufskalkulation.TabIndex = 10
        Me.GroupBox1_Einkaufskalkulation.TabStop = False
        Me.GroupBox1_Einkaufskalkulation.Text = "Einkaufskalkulation:"
        '
        'btEintagÄndern
        '
        Me.btEintagÄndern.Location = New System.Drawing.Point(543, 71)
        Me.btEintagÄndern.Margin = New System.Windows.Forms.Padding(2)
        Me.btEintagÄndern.Name = "btEintagÄndern"
        Me.btEintagÄndern.Size = New System.Drawing.Size(101, 37)
        Me.btEintagÄndern.TabIndex = 8
        Me.btEintagÄndern.Text = "Eintrag ändern"
        Me.btEintagÄndern.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.txtEinstandswert)
        Me.GroupBox1.Location = New System.Drawing.Point(521, 185)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(130, 46)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Total Einstandswert:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(19, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(19, 13)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "Fr."
        '
        'txtEinstandswert
        '
        Me.txtEinstandswert.Location = New System.Drawing.Point(44, 20)
        Me.txtEinstandswert.Name = "txtEinstandswert"
        Me.txtEinstandswert.ReadOnly = True
        Me.txtEinstandswert.Size = New System.Drawing.Size(81, 20)
        Me.txtEinstandswert.TabIndex = 0
        Me.txtEinstandswert.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(544, 158)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(19, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Fr."
        '
        'txtBezugsspesen
        '
        Me.txtBezugsspesen.Location = New System.Drawing.Point(482, 155)
        Me.txtBezugsspesen.Name = "txtBezugsspesen"
        Me.txtBezugsspesen.Size = New System.Drawing.Size(55, 20)
        Me.txtBezugsspesen.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(388, 158)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Bezugsspesen: +"
        '
        'btMaterial_DGV_Löschen
        '
        Me.btMaterial_DGV_Löschen.Location = New System.Drawing.Point(543, 112)
        Me.btMaterial_DGV_Löschen.Margin = New System.Windows.Forms.Padding(2)
        Me.btMaterial_DGV_Löschen.Name = "btMaterial_DGV_Löschen"
        Me.btMaterial_DGV_Löschen.Size = New System.Drawing.Size(101, 37)
        Me.btMaterial_DGV_Löschen.TabIndex = 9
        Me.btMaterial_DGV_Löschen.Text = "Eintrag Löschen"
        Me.btMaterial_DGV_Löschen.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(321, 158)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(15, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "%"
        '
        'txtErhaltenerSkonto
        '
        Me.txtErhaltenerSkonto.Location = New System.Drawing.Point(285, 155)
        Me.txtErhaltenerSkonto.Name = "txtErhaltenerSkonto"
        Me.txtErhaltenerSkonto.Size = New System.Drawing.Size(51, 20)
        Me.txtErhaltenerSkonto.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(234, 158)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 13)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Skonto: -"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(213, 158)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(15, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "%"
        '
        'txtErhaltenerRabatt
        '
        Me.txtErhaltenerRabatt.Location = New System.Drawing.Point(177, 155)
        Me.txtErhaltenerRabatt.Name = "txtErhaltenerRabatt"
        Me.txtErhaltenerRabatt.Size = New System.Drawing.Size(51, 20)
        Me.txtErhaltenerRabatt.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(126, 158)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 13)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Rabatt: -"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(105, 158)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(15, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "%"
        '
        'txtVorsteuer
        '
        Me.txtVorsteuer.Location = New System.Drawing.Point(69, 155)
        Me.txtVorsteuer.Name = "txtVorsteuer"
        Me.txtVorsteuer.Size = New System.Drawing.Size(51, 20)
        Me.txtVorsteuer.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 158)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Vorsteuer: +"
        '
        'DataGridView1_Einkaufskalkulation
        '
        Me.DataGridView1_Einkaufskalkulation.AllowUserToAddRows = False
        Me.DataGridView1_Einkaufskalkulation.AllowUserToDeleteRows = False
        Me.DataGridView1_Einkaufskalkulation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1_Einkaufskalkulation.Location = New System.Drawing.Point(8, 39)
        Me.DataGridView1_Einkaufskalkulation.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridView1_Einkaufskalkulation.Name = "DataGridView1_Einkaufskalkulation"
        Me.DataGridView1_Einkaufskalkulation.ReadOnly = True
        Me.DataGridView1_Einkaufskalkulation.RowHeadersWidth = 51
        Me.DataGridView1_Einkaufskalkulation.Size = New System.Drawing.Size(527, 110)
        Me.DataGridView1_Einkaufskalkulation.TabIndex = 11
        Me.DataGridView1_Einkaufskalkulation.TabStop = False
        '
        'btMaterial_Eingabe
        '
        Me.btMaterial_Eingabe.Location = New System.Drawing.Point(543, 12)
        Me.btMaterial_Eingabe.Margin = New System.Windows.Forms.Padding(2)
        Me.btMaterial_Eingabe.Name = "btMaterial_Eingabe"
        Me.btMaterial_Eingabe.Size = New System.Drawing.Size(101, 23)
        Me.btMaterial_Eingabe.TabIndex = 7
        Me.btMaterial_Eingabe.Text = "Eingabe"
        Me.btMaterial_Eingabe.UseVisualStyleBackColor = True
        '
        'txtEinkaufspreis
        '
        Me.txtEinkaufspreis.Location = New System.Drawing.Point(480, 15)
        Me.txtEinkaufspreis.Margin = New System.Windows.Forms.Padding(2)
        Me.txtEinkaufspreis.Name = "txtEinkaufspreis"
        Me.txtEinkaufspreis.Size = New System.Drawing.Size(60, 20)
        Me.txtEinkaufspreis.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(403, 17)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Einkaufspreis:"
        '
        'txtMaterialText
        '
        Me.txtMaterialText.Location = New System.Drawing.Point(55, 15)
        Me.txtMaterialText.Margin = New System.Windows.Forms.Padding(2)
        Me.txtMaterialText.Name = "txtMaterialText"
        Me.txtMaterialText.Size = New System.Drawing.Size(161, 20)
        Me.txtMaterialText.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 17)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Material:"
        '
        'GroupBox1_Kunden_Informationen
        '
        Me.GroupBox1_Kunden_Informationen.Controls.Add(Me.txt_Objekt)
        Me.GroupBox1_Kunden_Informationen.Controls.Add(Me.txt_Name)
        Me.GroupBox1_Kunden_Informationen.Controls.Add(Me.Label3)
        Me.GroupBox1_Kunden_Informationen.Controls.Add(Me.Label2)
        Me.GroupBox1_Kunden_Informationen.Location = New System.Drawing.Point(11, 26)
        Me.GroupBox1_Kunden_Informationen.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1_Kunden_Informationen.Name = "GroupBox1_Kunden_Informationen"
        Me.GroupBox1_Kunden_Informationen.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1_Kunden_Informationen.Size = New System.Drawing.Size(656, 38)
        Me.GroupBox1_Kunden_Informationen.TabIndex = 9
        Me.GroupBox1_Kunden_Informationen.TabStop = False
        Me.GroupBox1_Kunden_Informationen.Text = "Kunden Informationen:"
        '
        'txt_Objekt
        '
        Me.txt_Objekt.Location = New System.Drawing.Point(543, 12)
        Me.txt_Objekt.Margin = New System.Windows.Forms.Padding(2)
        Me.txt_Objekt.Name = "txt_Objekt"
        Me.txt_Objekt.Size = New System.Drawing.Size(103, 20)
        Me.txt_Objekt.TabIndex = 2
        '
        'txt_Name
        '
        Me.txt_Name.Location = New System.Drawing.Point(45, 12)
        Me.txt_Name.Margin = New System.Windows.Forms.Padding(2)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(103, 20)
        Me.txt_Name.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(499, 14)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Objekt:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 14)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Name:"
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = My.Resources.Resources.logo_weich
        Me.PictureBox2.InitialImage = CType(resources.GetObject("PictureBox2.InitialImage"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(346, 12160)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(90, 26)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 24
        Me.PictureBox2.TabStop = False
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(95, 22)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(28, 13)
        Me.Label62.TabIndex = 61
        Me.Label62.Text = "CHF"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(95, 126)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(28, 13)
        Me.Label63.TabIndex = 62
        Me.Label63.Text = "CHF"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(96, 178)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(28, 13)
        Me.Label64.TabIndex = 61
        Me.Label64.Text = "CHF"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(678, 1341)
        Me.Controls.Add(Me.GroupBox6_Verkaufspreis_inkl_Aufwand)
        Me.Controls.Add(Me.GroupBox5_Arbeitsaufwand)
        Me.Controls.Add(Me.GroupBox5_Verkaufskalkulation)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.GroupBox2_Bruttogewinnzuschlag)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1_Einkaufskalkulation)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1_Kunden_Informationen)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(539, 402)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kalkulation"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.ResumeLayout(False)
        Me.GroupBox6_Verkaufspreis_inkl_Aufwand.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox5_Arbeitsaufwand.ResumeLayout(False)
        Me.GroupBox5_Arbeitsaufwand.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.DataGridView1_Arbeitsaufwand, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5_Verkaufskalkulation.ResumeLayout(False)
        Me.GroupBox5_Verkaufskalkulation.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox2_Bruttogewinnzuschlag.ResumeLayout(False)
        Me.GroupBox2_Bruttogewinnzuschlag.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1_Einkaufskalkulation.ResumeLayout(False)
        Me.GroupBox1_Einkaufskalkulation.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1_Einkaufskalkulation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1_Kunden_Informationen.ResumeLayout(False)
        Me.GroupBox1_Kunden_Informationen.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents StandartwerteSetztenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GroupBox6_Verkaufspreis_inkl_Aufwand As GroupBox
    Friend WithEvents bt_SpeichernVorkalkulation As Button
    Friend WithEvents GroupBox5_Arbeitsaufwand As GroupBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Label39 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents txtZweiteArbeitskraft_Std_Ansatz As TextBox
    Friend WithEvents ComboBox1_zweiteArbeitskraft As ComboBox
    Friend WithEvents Label36 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents txtStdAnsatz As TextBox
    Friend WithEvents ComboBox1_Std_Ansätze As ComboBox
    Friend WithEvents Label33 As Label
    Friend WithEvents bt_Std_DGV_Löschen As Button
    Friend WithEvents btStdEingabe As Button
    Friend WithEvents txtStd As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents ComboBox1_ArtderArbeit As ComboBox
    Friend WithEvents Label31 As Label
    Friend WithEvents DataGridView1_Arbeitsaufwand As DataGridView
    Friend WithEvents GroupBox5_Verkaufskalkulation As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents txtVerkaufspreis_inkl_MwSt As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents txtMwStZuschlag As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents txtVerkaufspreisexlMwSt As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents txtSkontoZuschlag As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents txtRabattZuschlag As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents GroupBox2_Bruttogewinnzuschlag As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label20 As Label
    Friend WithEvents txtNettoerlös As TextBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label19 As Label
    Friend WithEvents txtSelbstkosten As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents txtRisiko_Gewinn_Zuschlag As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents txtGemeinkostenZuschlag As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents GroupBox1_Einkaufskalkulation As GroupBox
    Friend WithEvents btEintagÄndern As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtEinstandswert As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtBezugsspesen As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents btMaterial_DGV_Löschen As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents txtErhaltenerSkonto As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtErhaltenerRabatt As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtVorsteuer As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents DataGridView1_Einkaufskalkulation As DataGridView
    Friend WithEvents btMaterial_Eingabe As Button
    Friend WithEvents txtEinkaufspreis As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtMaterialText As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents GroupBox1_Kunden_Informationen As GroupBox
    Friend WithEvents txt_Objekt As TextBox
    Friend WithEvents txt_Name As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents Label60 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents txtFahrzeuge_Spesen As TextBox
    Friend WithEvents ComboBox1_Fahrzeuge_Spesen As ComboBox
    Friend WithEvents Label42 As Label
    Friend WithEvents btEingabe_Fahrzeuge_Spesen As Button
    Friend WithEvents btEingabe_zweitArbeiter As Button
    Friend WithEvents btArbeitsaufwand_Aendern As Button
    Friend WithEvents txtStd_zweitarbeiter As TextBox
    Friend WithEvents Label44 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents txtAnzahl As TextBox
    Friend WithEvents Label45 As Label
    Friend WithEvents txtBruttoVerkaufspreis As TextBox
    Friend WithEvents Label47 As Label
    Friend WithEvents txtMwStZuschlagVerkauf As TextBox
    Friend WithEvents Label48 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents Label37 As Label
    Friend WithEvents txtNettoerlösGesammt As TextBox
    Friend WithEvents txtArbeitsaufwandGesammt As TextBox
    Friend WithEvents Label52 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents txtNettoVerkaufswert As TextBox
    Friend WithEvents txtRabattZuschlagGesammt As TextBox
    Friend WithEvents txtSkontoZuschlagGesammt As TextBox
    Friend WithEvents Label38 As Label
    Friend WithEvents txtSZuschlagGesammt As TextBox
    Friend WithEvents Label40 As Label
    Friend WithEvents Label53 As Label
    Friend WithEvents txtRZuschlagGesammt As TextBox
    Friend WithEvents Label54 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents txtMwStZuschlagGesammt As TextBox
    Friend WithEvents Label55 As Label
    Friend WithEvents txtListenpreis As TextBox
    Friend WithEvents Label56 As Label
    Friend WithEvents txtRabattierterNettoPreisZuschlag As TextBox
    Friend WithEvents Label50 As Label
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents Label58 As Label
    Friend WithEvents Label57 As Label
    Friend WithEvents txtArbeitskostenTotal As TextBox
    Friend WithEvents Label59 As Label
    Friend WithEvents Label61 As Label
    Friend WithEvents txtTotalStd As TextBox
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents WordImportierenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btNeueLaden As Button
    Friend WithEvents LizenzSetupToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProgrammBeendenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents Label64 As Label
    Friend WithEvents Label63 As Label
    Friend WithEvents Label62 As Label
End Class
