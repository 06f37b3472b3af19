Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Windows Form Designer erfordert die folgende Prozedur
    'Kann mit dem Windows Form Designer geändert werden.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatePdfToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalyseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BrimenixDateiLesenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartKustServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIDeleteData = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMDelall = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMDelSel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSBändern = New System.Windows.Forms.ToolStripMenuItem()
        Me.VorlageUndZielÄndernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpracheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeutschToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglischToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MK3HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSLTeile = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSLTests = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSLresults = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSBDB = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSBEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.TSBQuelle = New System.Windows.Forms.ToolStripButton()
        Me.TBDrucken = New System.Windows.Forms.ToolStripButton()
        Me.TBSeite = New System.Windows.Forms.ToolStripButton()
        Me.TSBExport = New System.Windows.Forms.ToolStripButton()
        Me.TSBPdf = New System.Windows.Forms.ToolStripButton()
        Me.TSBPdfquer = New System.Windows.Forms.ToolStripButton()
        Me.TSBAnalyse = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.DTPEnd = New System.Windows.Forms.DateTimePicker()
        Me.DTPStart = New System.Windows.Forms.DateTimePicker()
        Me.LBStart = New System.Windows.Forms.Label()
        Me.LBEnde = New System.Windows.Forms.Label()
        Me.RBPF = New System.Windows.Forms.RadioButton()
        Me.RBPass = New System.Windows.Forms.RadioButton()
        Me.RBFail = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TBDSeite = New System.Windows.Forms.TextBox()
        Me.TBVorlage = New System.Windows.Forms.TextBox()
        Me.TBZiel = New System.Windows.Forms.TextBox()
        Me.LBVorlage = New System.Windows.Forms.Label()
        Me.LBZiel = New System.Windows.Forms.Label()
        Me.TBDB = New System.Windows.Forms.TextBox()
        Me.CBStart = New System.Windows.Forms.CheckBox()
        Me.CBEnde = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.CBGerät = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BTgerät = New System.Windows.Forms.Button()
        Me.Btteil = New System.Windows.Forms.Button()
        Me.CBTeil = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BtAuftrag = New System.Windows.Forms.Button()
        Me.CBAuftrag = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtPrüfer = New System.Windows.Forms.Button()
        Me.CBPrüfer = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BTZuweis = New System.Windows.Forms.Button()
        Me.LBUnit = New System.Windows.Forms.Label()
        Me.LBPart = New System.Windows.Forms.Label()
        Me.LBbatch = New System.Windows.Forms.Label()
        Me.LBOper = New System.Windows.Forms.Label()
        Me.DGRun = New System.Windows.Forms.DataGridView()
        Me.ColRunID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColATUnitid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColPartId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColOperator = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBatch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSerial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColResult = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGTest = New System.Windows.Forms.DataGridView()
        Me.CView = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CTestID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CtestMnemonic = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CTestUnits = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CCheckType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CMinLimit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CMaxLimit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CtestNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CTemperatur = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TBUnit = New System.Windows.Forms.TextBox()
        Me.TBPart = New System.Windows.Forms.TextBox()
        Me.TBOper = New System.Windows.Forms.TextBox()
        Me.TBBatch = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TBPass = New System.Windows.Forms.TextBox()
        Me.TBPassP = New System.Windows.Forms.TextBox()
        Me.TBReRunP = New System.Windows.Forms.TextBox()
        Me.TBFailP = New System.Windows.Forms.TextBox()
        Me.TBReRun = New System.Windows.Forms.TextBox()
        Me.TBFail = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DGRes = New System.Windows.Forms.DataGridView()
        Me.SResnr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SResTest = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SRESEh = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SResRes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SResMin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SResMax = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.DGRun, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.DGRes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.TSBändern, Me.ToolStripMenuItem1})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreatePdfToolStripMenuItem, Me.AnalyseToolStripMenuItem, Me.BrimenixDateiLesenToolStripMenuItem, Me.StartKustServerToolStripMenuItem, Me.MIDeleteData, Me.ExportToolStripMenuItem, Me.BeendenToolStripMenuItem})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        resources.ApplyResources(Me.DateiToolStripMenuItem, "DateiToolStripMenuItem")
        '
        'CreatePdfToolStripMenuItem
        '
        Me.CreatePdfToolStripMenuItem.Name = "CreatePdfToolStripMenuItem"
        resources.ApplyResources(Me.CreatePdfToolStripMenuItem, "CreatePdfToolStripMenuItem")
        '
        'AnalyseToolStripMenuItem
        '
        Me.AnalyseToolStripMenuItem.Name = "AnalyseToolStripMenuItem"
        resources.ApplyResources(Me.AnalyseToolStripMenuItem, "AnalyseToolStripMenuItem")
        '
        'BrimenixDateiLesenToolStripMenuItem
        '
        Me.BrimenixDateiLesenToolStripMenuItem.Name = "BrimenixDateiLesenToolStripMenuItem"
        resources.ApplyResources(Me.BrimenixDateiLesenToolStripMenuItem, "BrimenixDateiLesenToolStripMenuItem")
        '
        'StartKustServerToolStripMenuItem
        '
        Me.StartKustServerToolStripMenuItem.Name = "StartKustServerToolStripMenuItem"
        resources.ApplyResources(Me.StartKustServerToolStripMenuItem, "StartKustServerToolStripMenuItem")
        '
        'MIDeleteData
        '
        Me.MIDeleteData.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMDelall, Me.TSMDelSel})
        resources.ApplyResources(Me.MIDeleteData, "MIDeleteData")
        Me.MIDeleteData.Name = "MIDeleteData"
        '
        'TSMDelall
        '
        resources.ApplyResources(Me.TSMDelall, "TSMDelall")
        Me.TSMDelall.Name = "TSMDelall"
        '
        'TSMDelSel
        '
        resources.ApplyResources(Me.TSMDelSel, "TSMDelSel")
        Me.TSMDelSel.Name = "TSMDelSel"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        resources.ApplyResources(Me.ExportToolStripMenuItem, "ExportToolStripMenuItem")
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        resources.ApplyResources(Me.BeendenToolStripMenuItem, "BeendenToolStripMenuItem")
        '
        'TSBändern
        '
        Me.TSBändern.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VorlageUndZielÄndernToolStripMenuItem, Me.AllToolStripMenuItem, Me.DatabaseToolStripMenuItem, Me.SpracheToolStripMenuItem})
        Me.TSBändern.Name = "TSBändern"
        resources.ApplyResources(Me.TSBändern, "TSBändern")
        '
        'VorlageUndZielÄndernToolStripMenuItem
        '
        Me.VorlageUndZielÄndernToolStripMenuItem.Name = "VorlageUndZielÄndernToolStripMenuItem"
        resources.ApplyResources(Me.VorlageUndZielÄndernToolStripMenuItem, "VorlageUndZielÄndernToolStripMenuItem")
        '
        'AllToolStripMenuItem
        '
        Me.AllToolStripMenuItem.Name = "AllToolStripMenuItem"
        resources.ApplyResources(Me.AllToolStripMenuItem, "AllToolStripMenuItem")
        '
        'DatabaseToolStripMenuItem
        '
        Me.DatabaseToolStripMenuItem.Name = "DatabaseToolStripMenuItem"
        resources.ApplyResources(Me.DatabaseToolStripMenuItem, "DatabaseToolStripMenuItem")
        '
        'SpracheToolStripMenuItem
        '
        Me.SpracheToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeutschToolStripMenuItem, Me.EnglischToolStripMenuItem})
        Me.SpracheToolStripMenuItem.Name = "SpracheToolStripMenuItem"
        resources.ApplyResources(Me.SpracheToolStripMenuItem, "SpracheToolStripMenuItem")
        '
        'DeutschToolStripMenuItem
        '
        Me.DeutschToolStripMenuItem.Name = "DeutschToolStripMenuItem"
        resources.ApplyResources(Me.DeutschToolStripMenuItem, "DeutschToolStripMenuItem")
        '
        'EnglischToolStripMenuItem
        '
        Me.EnglischToolStripMenuItem.Name = "EnglischToolStripMenuItem"
        resources.ApplyResources(Me.EnglischToolStripMenuItem, "EnglischToolStripMenuItem")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoToolStripMenuItem, Me.UserManualToolStripMenuItem, Me.MK3HelpToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        resources.ApplyResources(Me.InfoToolStripMenuItem, "InfoToolStripMenuItem")
        '
        'UserManualToolStripMenuItem
        '
        Me.UserManualToolStripMenuItem.Name = "UserManualToolStripMenuItem"
        resources.ApplyResources(Me.UserManualToolStripMenuItem, "UserManualToolStripMenuItem")
        '
        'MK3HelpToolStripMenuItem
        '
        Me.MK3HelpToolStripMenuItem.Name = "MK3HelpToolStripMenuItem"
        resources.ApplyResources(Me.MK3HelpToolStripMenuItem, "MK3HelpToolStripMenuItem")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.TSLTeile, Me.ToolStripStatusLabel4, Me.TSLTests, Me.ToolStripStatusLabel2, Me.TSLresults, Me.TSBDB})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        '
        'TSLTeile
        '
        Me.TSLTeile.Name = "TSLTeile"
        resources.ApplyResources(Me.TSLTeile, "TSLTeile")
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        resources.ApplyResources(Me.ToolStripStatusLabel4, "ToolStripStatusLabel4")
        '
        'TSLTests
        '
        Me.TSLTests.Name = "TSLTests"
        resources.ApplyResources(Me.TSLTests, "TSLTests")
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        resources.ApplyResources(Me.ToolStripStatusLabel2, "ToolStripStatusLabel2")
        '
        'TSLresults
        '
        Me.TSLresults.Name = "TSLresults"
        resources.ApplyResources(Me.TSLresults, "TSLresults")
        '
        'TSBDB
        '
        Me.TSBDB.Name = "TSBDB"
        resources.ApplyResources(Me.TSBDB, "TSBDB")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSBEnde, Me.ToolStripButton1, Me.TSBQuelle, Me.TBDrucken, Me.TBSeite, Me.TSBExport, Me.TSBPdf, Me.TSBPdfquer, Me.TSBAnalyse})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSBEnde
        '
        Me.TSBEnde.Image = Global.ResultAnalysis2017.My.Resources.Resources.TUER
        resources.ApplyResources(Me.TSBEnde, "TSBEnde")
        Me.TSBEnde.Name = "TSBEnde"
        '
        'ToolStripButton1
        '
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'TSBQuelle
        '
        Me.TSBQuelle.Image = Global.ResultAnalysis2017.My.Resources.Resources.Database
        resources.ApplyResources(Me.TSBQuelle, "TSBQuelle")
        Me.TSBQuelle.Name = "TSBQuelle"
        '
        'TBDrucken
        '
        resources.ApplyResources(Me.TBDrucken, "TBDrucken")
        Me.TBDrucken.Image = Global.ResultAnalysis2017.My.Resources.Resources.DRU2
        Me.TBDrucken.Name = "TBDrucken"
        '
        'TBSeite
        '
        resources.ApplyResources(Me.TBSeite, "TBSeite")
        Me.TBSeite.Image = Global.ResultAnalysis2017.My.Resources.Resources.seitena
        Me.TBSeite.Name = "TBSeite"
        '
        'TSBExport
        '
        Me.TSBExport.Image = Global.ResultAnalysis2017.My.Resources.Resources.export
        resources.ApplyResources(Me.TSBExport, "TSBExport")
        Me.TSBExport.Name = "TSBExport"
        '
        'TSBPdf
        '
        Me.TSBPdf.Image = Global.ResultAnalysis2017.My.Resources.Resources.Pdf
        resources.ApplyResources(Me.TSBPdf, "TSBPdf")
        Me.TSBPdf.Name = "TSBPdf"
        '
        'TSBPdfquer
        '
        Me.TSBPdfquer.Image = Global.ResultAnalysis2017.My.Resources.Resources.Pdf
        resources.ApplyResources(Me.TSBPdfquer, "TSBPdfquer")
        Me.TSBPdfquer.Name = "TSBPdfquer"
        '
        'TSBAnalyse
        '
        resources.ApplyResources(Me.TSBAnalyse, "TSBAnalyse")
        Me.TSBAnalyse.Name = "TSBAnalyse"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.DTPEnd, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.DTPStart, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.LBStart, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.LBEnde, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.RBPF, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.RBPass, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.RBFail, 4, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TBDSeite, 6, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TBVorlage, 6, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.TBZiel, 6, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.LBVorlage, 5, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.LBZiel, 5, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.TBDB, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.CBStart, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.CBEnde, 2, 2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'DTPEnd
        '
        resources.ApplyResources(Me.DTPEnd, "DTPEnd")
        Me.DTPEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPEnd.Name = "DTPEnd"
        '
        'DTPStart
        '
        resources.ApplyResources(Me.DTPStart, "DTPStart")
        Me.DTPStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPStart.Name = "DTPStart"
        '
        'LBStart
        '
        resources.ApplyResources(Me.LBStart, "LBStart")
        Me.LBStart.Name = "LBStart"
        '
        'LBEnde
        '
        resources.ApplyResources(Me.LBEnde, "LBEnde")
        Me.LBEnde.Name = "LBEnde"
        '
        'RBPF
        '
        resources.ApplyResources(Me.RBPF, "RBPF")
        Me.RBPF.Checked = True
        Me.RBPF.Name = "RBPF"
        Me.RBPF.TabStop = True
        Me.RBPF.UseVisualStyleBackColor = True
        '
        'RBPass
        '
        resources.ApplyResources(Me.RBPass, "RBPass")
        Me.RBPass.Name = "RBPass"
        Me.RBPass.UseVisualStyleBackColor = True
        '
        'RBFail
        '
        resources.ApplyResources(Me.RBFail, "RBFail")
        Me.RBFail.Name = "RBFail"
        Me.RBFail.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'TBDSeite
        '
        resources.ApplyResources(Me.TBDSeite, "TBDSeite")
        Me.TBDSeite.Name = "TBDSeite"
        '
        'TBVorlage
        '
        resources.ApplyResources(Me.TBVorlage, "TBVorlage")
        Me.TableLayoutPanel2.SetColumnSpan(Me.TBVorlage, 4)
        Me.TBVorlage.Name = "TBVorlage"
        '
        'TBZiel
        '
        resources.ApplyResources(Me.TBZiel, "TBZiel")
        Me.TableLayoutPanel2.SetColumnSpan(Me.TBZiel, 4)
        Me.TBZiel.Name = "TBZiel"
        '
        'LBVorlage
        '
        resources.ApplyResources(Me.LBVorlage, "LBVorlage")
        Me.LBVorlage.Name = "LBVorlage"
        '
        'LBZiel
        '
        resources.ApplyResources(Me.LBZiel, "LBZiel")
        Me.LBZiel.Name = "LBZiel"
        '
        'TBDB
        '
        resources.ApplyResources(Me.TBDB, "TBDB")
        Me.TableLayoutPanel2.SetColumnSpan(Me.TBDB, 4)
        Me.TBDB.Name = "TBDB"
        '
        'CBStart
        '
        resources.ApplyResources(Me.CBStart, "CBStart")
        Me.TableLayoutPanel2.SetColumnSpan(Me.CBStart, 2)
        Me.CBStart.Name = "CBStart"
        Me.CBStart.UseVisualStyleBackColor = True
        '
        'CBEnde
        '
        resources.ApplyResources(Me.CBEnde, "CBEnde")
        Me.TableLayoutPanel2.SetColumnSpan(Me.CBEnde, 2)
        Me.CBEnde.Name = "CBEnde"
        Me.CBEnde.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.CBGerät, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.BTgerät, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Btteil, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.CBTeil, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.BtAuftrag, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.CBAuftrag, 2, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.BtPrüfer, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.CBPrüfer, 2, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.BTZuweis, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LBUnit, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LBPart, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LBbatch, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.LBOper, 0, 10)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'CBGerät
        '
        resources.ApplyResources(Me.CBGerät, "CBGerät")
        Me.TableLayoutPanel1.SetColumnSpan(Me.CBGerät, 2)
        Me.CBGerät.FormattingEnabled = True
        Me.CBGerät.Name = "CBGerät"
        Me.TableLayoutPanel1.SetRowSpan(Me.CBGerät, 2)
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 2)
        Me.Label1.Name = "Label1"
        '
        'BTgerät
        '
        resources.ApplyResources(Me.BTgerät, "BTgerät")
        Me.TableLayoutPanel1.SetColumnSpan(Me.BTgerät, 2)
        Me.BTgerät.Name = "BTgerät"
        Me.BTgerät.UseVisualStyleBackColor = True
        '
        'Btteil
        '
        resources.ApplyResources(Me.Btteil, "Btteil")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Btteil, 2)
        Me.Btteil.Name = "Btteil"
        Me.Btteil.UseVisualStyleBackColor = True
        '
        'CBTeil
        '
        resources.ApplyResources(Me.CBTeil, "CBTeil")
        Me.TableLayoutPanel1.SetColumnSpan(Me.CBTeil, 2)
        Me.CBTeil.FormattingEnabled = True
        Me.CBTeil.Name = "CBTeil"
        Me.TableLayoutPanel1.SetRowSpan(Me.CBTeil, 2)
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label2, 2)
        Me.Label2.Name = "Label2"
        '
        'BtAuftrag
        '
        resources.ApplyResources(Me.BtAuftrag, "BtAuftrag")
        Me.TableLayoutPanel1.SetColumnSpan(Me.BtAuftrag, 2)
        Me.BtAuftrag.Name = "BtAuftrag"
        Me.BtAuftrag.UseVisualStyleBackColor = True
        '
        'CBAuftrag
        '
        resources.ApplyResources(Me.CBAuftrag, "CBAuftrag")
        Me.TableLayoutPanel1.SetColumnSpan(Me.CBAuftrag, 2)
        Me.CBAuftrag.FormattingEnabled = True
        Me.CBAuftrag.Name = "CBAuftrag"
        Me.TableLayoutPanel1.SetRowSpan(Me.CBAuftrag, 2)
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label3, 2)
        Me.Label3.Name = "Label3"
        '
        'BtPrüfer
        '
        resources.ApplyResources(Me.BtPrüfer, "BtPrüfer")
        Me.TableLayoutPanel1.SetColumnSpan(Me.BtPrüfer, 2)
        Me.BtPrüfer.Name = "BtPrüfer"
        Me.BtPrüfer.UseVisualStyleBackColor = True
        '
        'CBPrüfer
        '
        resources.ApplyResources(Me.CBPrüfer, "CBPrüfer")
        Me.TableLayoutPanel1.SetColumnSpan(Me.CBPrüfer, 2)
        Me.CBPrüfer.FormattingEnabled = True
        Me.CBPrüfer.Name = "CBPrüfer"
        Me.TableLayoutPanel1.SetRowSpan(Me.CBPrüfer, 2)
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label4, 2)
        Me.Label4.Name = "Label4"
        '
        'BTZuweis
        '
        resources.ApplyResources(Me.BTZuweis, "BTZuweis")
        Me.BTZuweis.Name = "BTZuweis"
        Me.BTZuweis.UseVisualStyleBackColor = True
        '
        'LBUnit
        '
        resources.ApplyResources(Me.LBUnit, "LBUnit")
        Me.LBUnit.BackColor = System.Drawing.Color.LightCoral
        Me.LBUnit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.LBUnit, 4)
        Me.LBUnit.Name = "LBUnit"
        '
        'LBPart
        '
        resources.ApplyResources(Me.LBPart, "LBPart")
        Me.LBPart.BackColor = System.Drawing.Color.LightCoral
        Me.LBPart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.LBPart, 4)
        Me.LBPart.Name = "LBPart"
        '
        'LBbatch
        '
        resources.ApplyResources(Me.LBbatch, "LBbatch")
        Me.LBbatch.BackColor = System.Drawing.Color.LightCoral
        Me.LBbatch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.LBbatch, 4)
        Me.LBbatch.Name = "LBbatch"
        '
        'LBOper
        '
        resources.ApplyResources(Me.LBOper, "LBOper")
        Me.LBOper.BackColor = System.Drawing.Color.LightCoral
        Me.LBOper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.LBOper, 4)
        Me.LBOper.Name = "LBOper"
        '
        'DGRun
        '
        Me.DGRun.AllowUserToAddRows = False
        Me.DGRun.AllowUserToDeleteRows = False
        Me.DGRun.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGRun.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColRunID, Me.ColDate, Me.ColTime, Me.ColATUnitid, Me.ColPartId, Me.ColOperator, Me.ColBatch, Me.ColSerial, Me.Column9, Me.ColResult, Me.Column11})
        resources.ApplyResources(Me.DGRun, "DGRun")
        Me.DGRun.Name = "DGRun"
        Me.DGRun.ReadOnly = True
        '
        'ColRunID
        '
        Me.ColRunID.DataPropertyName = "RunID"
        resources.ApplyResources(Me.ColRunID, "ColRunID")
        Me.ColRunID.Name = "ColRunID"
        Me.ColRunID.ReadOnly = True
        '
        'ColDate
        '
        Me.ColDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColDate.DataPropertyName = "Date"
        DataGridViewCellStyle1.Format = "G"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.ColDate.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.ColDate, "ColDate")
        Me.ColDate.Name = "Coldate"
        Me.ColDate.ReadOnly = True
        '
        'ColTime
        '
        Me.ColTime.DataPropertyName = "Time"
        resources.ApplyResources(Me.ColTime, "ColTime")
        Me.ColTime.Name = "ColTime"
        Me.ColTime.ReadOnly = True
        '
        'ColATUnitid
        '
        Me.ColATUnitid.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColATUnitid.DataPropertyName = "ATUnitID"
        resources.ApplyResources(Me.ColATUnitid, "ColATUnitid")
        Me.ColATUnitid.Name = "ColATUnitid"
        Me.ColATUnitid.ReadOnly = True
        '
        'ColPartId
        '
        Me.ColPartId.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColPartId.DataPropertyName = "PartID"
        resources.ApplyResources(Me.ColPartId, "ColPartId")
        Me.ColPartId.Name = "ColPartId"
        Me.ColPartId.ReadOnly = True
        '
        'ColOperator
        '
        Me.ColOperator.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColOperator.DataPropertyName = "OperatorID"
        resources.ApplyResources(Me.ColOperator, "ColOperator")
        Me.ColOperator.Name = "ColOperator"
        Me.ColOperator.ReadOnly = True
        '
        'ColBatch
        '
        Me.ColBatch.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColBatch.DataPropertyName = "BatchID"
        resources.ApplyResources(Me.ColBatch, "ColBatch")
        Me.ColBatch.Name = "ColBatch"
        Me.ColBatch.ReadOnly = True
        '
        'ColSerial
        '
        Me.ColSerial.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColSerial.DataPropertyName = "TransformerSerialNo"
        resources.ApplyResources(Me.ColSerial, "ColSerial")
        Me.ColSerial.Name = "ColSerial"
        Me.ColSerial.ReadOnly = True
        '
        'Column9
        '
        Me.Column9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column9.DataPropertyName = "FixtureID"
        resources.ApplyResources(Me.Column9, "Column9")
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        '
        'ColResult
        '
        Me.ColResult.DataPropertyName = "OverallResult"
        resources.ApplyResources(Me.ColResult, "ColResult")
        Me.ColResult.Name = "ColResult"
        Me.ColResult.ReadOnly = True
        '
        'Column11
        '
        Me.Column11.DataPropertyName = "ProgID"
        resources.ApplyResources(Me.Column11, "Column11")
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        '
        'DGTest
        '
        Me.DGTest.AllowUserToAddRows = False
        Me.DGTest.AllowUserToDeleteRows = False
        Me.DGTest.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGTest.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CView, Me.CTestID, Me.CtestMnemonic, Me.CTestUnits, Me.CCheckType, Me.CMinLimit, Me.CMaxLimit, Me.CtestNo, Me.Column20, Me.CTemperatur})
        resources.ApplyResources(Me.DGTest, "DGTest")
        Me.DGTest.Name = "DGTest"
        Me.DGTest.ReadOnly = True
        '
        'CView
        '
        Me.CView.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        resources.ApplyResources(Me.CView, "CView")
        Me.CView.Name = "CView"
        Me.CView.ReadOnly = True
        Me.CView.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CView.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'CTestID
        '
        Me.CTestID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.CTestID.DataPropertyName = "TestID"
        resources.ApplyResources(Me.CTestID, "CTestID")
        Me.CTestID.Name = "CTestid"
        Me.CTestID.ReadOnly = True
        '
        'CtestMnemonic
        '
        Me.CtestMnemonic.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CtestMnemonic.DataPropertyName = "TestMnemonic"
        resources.ApplyResources(Me.CtestMnemonic, "CtestMnemonic")
        Me.CtestMnemonic.Name = "CTestMnemonic"
        Me.CtestMnemonic.ReadOnly = True
        '
        'CTestUnits
        '
        Me.CTestUnits.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.CTestUnits.DataPropertyName = "TestUnits"
        resources.ApplyResources(Me.CTestUnits, "CTestUnits")
        Me.CTestUnits.Name = "Ctestunits"
        Me.CTestUnits.ReadOnly = True
        '
        'CCheckType
        '
        Me.CCheckType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.CCheckType.DataPropertyName = "CheckType"
        resources.ApplyResources(Me.CCheckType, "CCheckType")
        Me.CCheckType.Name = "CCheckType"
        Me.CCheckType.ReadOnly = True
        '
        'CMinLimit
        '
        Me.CMinLimit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.CMinLimit.DataPropertyName = "MinLimit"
        resources.ApplyResources(Me.CMinLimit, "CMinLimit")
        Me.CMinLimit.Name = "Cminlimit"
        Me.CMinLimit.ReadOnly = True
        '
        'CMaxLimit
        '
        Me.CMaxLimit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.CMaxLimit.DataPropertyName = "MaxLimit"
        resources.ApplyResources(Me.CMaxLimit, "CMaxLimit")
        Me.CMaxLimit.Name = "CMaxlimit"
        Me.CMaxLimit.ReadOnly = True
        '
        'CtestNo
        '
        Me.CtestNo.DataPropertyName = "Testno"
        resources.ApplyResources(Me.CtestNo, "CtestNo")
        Me.CtestNo.Name = "CTestNo"
        Me.CtestNo.ReadOnly = True
        '
        'Column20
        '
        Me.Column20.DataPropertyName = "Batchid"
        resources.ApplyResources(Me.Column20, "Column20")
        Me.Column20.Name = "Column20"
        Me.Column20.ReadOnly = True
        '
        'CTemperatur
        '
        resources.ApplyResources(Me.CTemperatur, "CTemperatur")
        Me.CTemperatur.Name = "Ctemperatur"
        Me.CTemperatur.ReadOnly = True
        Me.CTemperatur.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CTemperatur.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.LightCyan
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel3)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.Label8, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label9, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label10, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label11, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.TBUnit, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TBPart, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TBOper, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TBBatch, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label12, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label13, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TBPass, 3, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TBPassP, 4, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TBReRunP, 4, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.TBFailP, 4, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TBReRun, 3, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.TBFail, 3, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label15, 2, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label14, 2, 2)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'TBUnit
        '
        resources.ApplyResources(Me.TBUnit, "TBUnit")
        Me.TBUnit.Name = "TBUnit"
        '
        'TBPart
        '
        resources.ApplyResources(Me.TBPart, "TBPart")
        Me.TBPart.Name = "TBPart"
        '
        'TBOper
        '
        resources.ApplyResources(Me.TBOper, "TBOper")
        Me.TBOper.Name = "TBOper"
        '
        'TBBatch
        '
        resources.ApplyResources(Me.TBBatch, "TBBatch")
        Me.TBBatch.Name = "TBBatch"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.TableLayoutPanel3.SetColumnSpan(Me.Label12, 3)
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'TBPass
        '
        resources.ApplyResources(Me.TBPass, "TBPass")
        Me.TBPass.Name = "TBPass"
        '
        'TBPassP
        '
        resources.ApplyResources(Me.TBPassP, "TBPassP")
        Me.TBPassP.Name = "TBPassP"
        '
        'TBReRunP
        '
        resources.ApplyResources(Me.TBReRunP, "TBReRunP")
        Me.TBReRunP.Name = "TBReRunP"
        '
        'TBFailP
        '
        resources.ApplyResources(Me.TBFailP, "TBFailP")
        Me.TBFailP.Name = "TBFailP"
        '
        'TBReRun
        '
        resources.ApplyResources(Me.TBReRun, "TBReRun")
        Me.TBReRun.Name = "TBReRun"
        '
        'TBFail
        '
        resources.ApplyResources(Me.TBFail, "TBFail")
        Me.TBFail.Name = "TBFail"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'DGRes
        '
        Me.DGRes.AllowUserToAddRows = False
        Me.DGRes.AllowUserToDeleteRows = False
        Me.DGRes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGRes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SResnr, Me.SResTest, Me.SRESEh, Me.SResRes, Me.SResMin, Me.SResMax})
        resources.ApplyResources(Me.DGRes, "DGRes")
        Me.DGRes.Name = "DGRes"
        Me.DGRes.ReadOnly = True
        '
        'SResnr
        '
        Me.SResnr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.SResnr, "SResnr")
        Me.SResnr.Name = "SResnr"
        Me.SResnr.ReadOnly = True
        '
        'SResTest
        '
        Me.SResTest.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.SResTest, "SResTest")
        Me.SResTest.Name = "SResTest"
        Me.SResTest.ReadOnly = True
        '
        'SRESEh
        '
        Me.SRESEh.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.SRESEh, "SRESEh")
        Me.SRESEh.Name = "SRESEh"
        Me.SRESEh.ReadOnly = True
        '
        'SResRes
        '
        Me.SResRes.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.SResRes, "SResRes")
        Me.SResRes.Name = "SResRes"
        Me.SResRes.ReadOnly = True
        '
        'SResMin
        '
        Me.SResMin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.SResMin, "SResMin")
        Me.SResMin.Name = "SResMin"
        Me.SResMin.ReadOnly = True
        '
        'SResMax
        '
        Me.SResMax.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.SResMax, "SResMax")
        Me.SResMax.Name = "SResMax"
        Me.SResMax.ReadOnly = True
        '
        'Form1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DGRes)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.DGTest)
        Me.Controls.Add(Me.DGRun)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.DGRun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.DGRes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
