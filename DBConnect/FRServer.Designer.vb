<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRServer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRServer))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSTest = New System.Windows.Forms.ToolStripButton()
        Me.TSProgramm = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSStart = New System.Windows.Forms.ToolStripButton()
        Me.TSStatus = New System.Windows.Forms.ToolStripButton()
        Me.TSStop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.TSCombo1 = New System.Windows.Forms.ToolStripComboBox()
        Me.TSLabelEditor = New System.Windows.Forms.ToolStripLabel()
        Me.TSComboE = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.TSText1 = New System.Windows.Forms.ToolStripTextBox()
        Me.TScanner = New System.Windows.Forms.ToolStripSplitButton()
        Me.TSkeiner = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSUSB = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSps2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSLabelScanner = New System.Windows.Forms.ToolStripLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSL1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSL2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSL3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSL4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSL5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.SerialPortS = New System.IO.Ports.SerialPort(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MProgLaden = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MDrucken = New System.Windows.Forms.ToolStripMenuItem()
        Me.MVorschau = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MEnde = New System.Windows.Forms.ToolStripMenuItem()
        Me.ÜbertragungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MÜberstart = New System.Windows.Forms.ToolStripMenuItem()
        Me.MÜberstop = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSEinstell = New System.Windows.Forms.ToolStripMenuItem()
        Me.ATATIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProgramServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TesterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MTestSchreiben = New System.Windows.Forms.ToolStripMenuItem()
        Me.MTestStarten = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SerialPortE = New System.IO.Ports.SerialPort(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DG1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.DG2 = New System.Windows.Forms.DataGridView()
        Me.Nummer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DG1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DG2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSEnde, Me.ToolStripSeparator1, Me.TSTest, Me.TSProgramm, Me.ToolStripSeparator4, Me.TSStart, Me.TSStatus, Me.TSStop, Me.ToolStripSeparator5, Me.ToolStripLabel1, Me.TSCombo1, Me.TSLabelEditor, Me.TSComboE, Me.ToolStripLabel2, Me.TSText1, Me.TScanner, Me.TSLabelScanner})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSEnde
        '
        resources.ApplyResources(Me.TSEnde, "TSEnde")
        Me.TSEnde.Name = "TSEnde"
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'TSTest
        '
        resources.ApplyResources(Me.TSTest, "TSTest")
        Me.TSTest.Name = "TSTest"
        '
        'TSProgramm
        '
        resources.ApplyResources(Me.TSProgramm, "TSProgramm")
        Me.TSProgramm.Name = "TSProgramm"
        '
        'ToolStripSeparator4
        '
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'TSStart
        '
        resources.ApplyResources(Me.TSStart, "TSStart")
        Me.TSStart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSStart.Name = "TSStart"
        '
        'TSStatus
        '
        resources.ApplyResources(Me.TSStatus, "TSStatus")
        Me.TSStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSStatus.Name = "TSStatus"
        '
        'TSStop
        '
        resources.ApplyResources(Me.TSStop, "TSStop")
        Me.TSStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSStop.Name = "TSStop"
        '
        'ToolStripSeparator5
        '
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        '
        'ToolStripLabel1
        '
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        Me.ToolStripLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        '
        'TSCombo1
        '
        resources.ApplyResources(Me.TSCombo1, "TSCombo1")
        Me.TSCombo1.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("TSCombo1.AutoCompleteCustomSource"), resources.GetString("TSCombo1.AutoCompleteCustomSource1")})
        Me.TSCombo1.Name = "TSCombo1"
        '
        'TSLabelEditor
        '
        resources.ApplyResources(Me.TSLabelEditor, "TSLabelEditor")
        Me.TSLabelEditor.Name = "TSLabelEditor"
        '
        'TSComboE
        '
        resources.ApplyResources(Me.TSComboE, "TSComboE")
        Me.TSComboE.Name = "TSComboE"
        '
        'ToolStripLabel2
        '
        resources.ApplyResources(Me.ToolStripLabel2, "ToolStripLabel2")
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        '
        'TSText1
        '
        resources.ApplyResources(Me.TSText1, "TSText1")
        Me.TSText1.BackColor = System.Drawing.Color.White
        Me.TSText1.ForeColor = System.Drawing.Color.Red
        Me.TSText1.Name = "TSText1"
        '
        'TScanner
        '
        resources.ApplyResources(Me.TScanner, "TScanner")
        Me.TScanner.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSkeiner, Me.TSUSB, Me.TSps2})
        Me.TScanner.Name = "TScanner"
        '
        'TSkeiner
        '
        resources.ApplyResources(Me.TSkeiner, "TSkeiner")
        Me.TSkeiner.Name = "TSkeiner"
        '
        'TSUSB
        '
        resources.ApplyResources(Me.TSUSB, "TSUSB")
        Me.TSUSB.Name = "TSUSB"
        '
        'TSps2
        '
        resources.ApplyResources(Me.TSps2, "TSps2")
        Me.TSps2.Name = "TSps2"
        '
        'TSLabelScanner
        '
        resources.ApplyResources(Me.TSLabelScanner, "TSLabelScanner")
        Me.TSLabelScanner.Name = "TSLabelScanner"
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL1, Me.TSL2, Me.TSL3, Me.TSL4, Me.TSL5, Me.TSProgressBar1})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'TSL1
        '
        resources.ApplyResources(Me.TSL1, "TSL1")
        Me.TSL1.Name = "TSL1"
        '
        'TSL2
        '
        resources.ApplyResources(Me.TSL2, "TSL2")
        Me.TSL2.Name = "TSL2"
        '
        'TSL3
        '
        resources.ApplyResources(Me.TSL3, "TSL3")
        Me.TSL3.Name = "TSL3"
        '
        'TSL4
        '
        resources.ApplyResources(Me.TSL4, "TSL4")
        Me.TSL4.Name = "TSL4"
        '
        'TSL5
        '
        resources.ApplyResources(Me.TSL5, "TSL5")
        Me.TSL5.Name = "TSL5"
        '
        'TSProgressBar1
        '
        resources.ApplyResources(Me.TSProgressBar1, "TSProgressBar1")
        Me.TSProgressBar1.Name = "TSProgressBar1"
        '
        'SerialPortS
        '
        Me.SerialPortS.Handshake = System.IO.Ports.Handshake.RequestToSend
        '
        'MenuStrip1
        '
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.ÜbertragungToolStripMenuItem, Me.TSEinstell, Me.TesterToolStripMenuItem, Me.TSFunktion})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'DateiToolStripMenuItem
        '
        resources.ApplyResources(Me.DateiToolStripMenuItem, "DateiToolStripMenuItem")
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MProgLaden, Me.ToolStripSeparator2, Me.MDrucken, Me.MVorschau, Me.ToolStripSeparator3, Me.MEnde})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        '
        'MProgLaden
        '
        resources.ApplyResources(Me.MProgLaden, "MProgLaden")
        Me.MProgLaden.Name = "MProgLaden"
        '
        'ToolStripSeparator2
        '
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'MDrucken
        '
        resources.ApplyResources(Me.MDrucken, "MDrucken")
        Me.MDrucken.Name = "MDrucken"
        '
        'MVorschau
        '
        resources.ApplyResources(Me.MVorschau, "MVorschau")
        Me.MVorschau.Name = "MVorschau"
        '
        'ToolStripSeparator3
        '
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'MEnde
        '
        resources.ApplyResources(Me.MEnde, "MEnde")
        Me.MEnde.Name = "MEnde"
        '
        'ÜbertragungToolStripMenuItem
        '
        resources.ApplyResources(Me.ÜbertragungToolStripMenuItem, "ÜbertragungToolStripMenuItem")
        Me.ÜbertragungToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MÜberstart, Me.MÜberstop})
        Me.ÜbertragungToolStripMenuItem.Name = "ÜbertragungToolStripMenuItem"
        '
        'MÜberstart
        '
        resources.ApplyResources(Me.MÜberstart, "MÜberstart")
        Me.MÜberstart.Name = "MÜberstart"
        '
        'MÜberstop
        '
        resources.ApplyResources(Me.MÜberstop, "MÜberstop")
        Me.MÜberstop.Name = "MÜberstop"
        '
        'TSEinstell
        '
        resources.ApplyResources(Me.TSEinstell, "TSEinstell")
        Me.TSEinstell.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ATATIToolStripMenuItem, Me.ProgramServerToolStripMenuItem})
        Me.TSEinstell.Name = "TSEinstell"
        '
        'ATATIToolStripMenuItem
        '
        resources.ApplyResources(Me.ATATIToolStripMenuItem, "ATATIToolStripMenuItem")
        Me.ATATIToolStripMenuItem.Name = "ATATIToolStripMenuItem"
        '
        'ProgramServerToolStripMenuItem
        '
        resources.ApplyResources(Me.ProgramServerToolStripMenuItem, "ProgramServerToolStripMenuItem")
        Me.ProgramServerToolStripMenuItem.Name = "ProgramServerToolStripMenuItem"
        '
        'TesterToolStripMenuItem
        '
        resources.ApplyResources(Me.TesterToolStripMenuItem, "TesterToolStripMenuItem")
        Me.TesterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MTestSchreiben, Me.MTestStarten})
        Me.TesterToolStripMenuItem.Name = "TesterToolStripMenuItem"
        '
        'MTestSchreiben
        '
        resources.ApplyResources(Me.MTestSchreiben, "MTestSchreiben")
        Me.MTestSchreiben.Name = "MTestSchreiben"
        '
        'MTestStarten
        '
        resources.ApplyResources(Me.MTestStarten, "MTestStarten")
        Me.MTestStarten.Name = "MTestStarten"
        '
        'TSFunktion
        '
        resources.ApplyResources(Me.TSFunktion, "TSFunktion")
        Me.TSFunktion.Name = "TSFunktion"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        resources.ApplyResources(Me.OpenFileDialog1, "OpenFileDialog1")
        '
        'Timer2
        '
        Me.Timer2.Interval = 10
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Grün")
        Me.ImageList1.Images.SetKeyName(1, "Gelb")
        Me.ImageList1.Images.SetKeyName(2, "Rot")
        '
        'SerialPortE
        '
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.TextBox3)
        Me.GroupBox3.Controls.Add(Me.TextBox2)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.ComboBox1)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        Me.TextBox3.BackColor = System.Drawing.Color.Red
        Me.TextBox3.Name = "TextBox3"
        '
        'TextBox2
        '
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox2.BackColor = System.Drawing.Color.Red
        Me.TextBox2.Name = "TextBox2"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'ComboBox1
        '
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.BackColor = System.Drawing.Color.Red
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Name = "ComboBox1"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        resources.ApplyResources(Me.SplitContainer1.Panel1, "SplitContainer1.Panel1")
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        resources.ApplyResources(Me.SplitContainer1.Panel2, "SplitContainer1.Panel2")
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        resources.ApplyResources(Me.SplitContainer2.Panel1, "SplitContainer2.Panel1")
        Me.SplitContainer2.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer2.Panel2
        '
        resources.ApplyResources(Me.SplitContainer2.Panel2, "SplitContainer2.Panel2")
        Me.SplitContainer2.Panel2.Controls.Add(Me.DG1)
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Name = "Label1"
        '
        'DG1
        '
        resources.ApplyResources(Me.DG1, "DG1")
        Me.DG1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DG1.Name = "DG1"
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Column1, "Column1")
        Me.Column1.Name = "Column1"
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Column3, "Column3")
        Me.Column3.Name = "Column3"
        '
        'SplitContainer3
        '
        resources.ApplyResources(Me.SplitContainer3, "SplitContainer3")
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        resources.ApplyResources(Me.SplitContainer3.Panel1, "SplitContainer3.Panel1")
        Me.SplitContainer3.Panel1.Controls.Add(Me.GroupBox2)
        '
        'SplitContainer3.Panel2
        '
        resources.ApplyResources(Me.SplitContainer3.Panel2, "SplitContainer3.Panel2")
        Me.SplitContainer3.Panel2.Controls.Add(Me.DG2)
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        '
        'DG2
        '
        resources.ApplyResources(Me.DG2, "DG2")
        Me.DG2.AllowUserToAddRows = False
        Me.DG2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Nummer, Me.Column2, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column11})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG2.DefaultCellStyle = DataGridViewCellStyle2
        Me.DG2.Name = "DG2"
        '
        'Nummer
        '
        Me.Nummer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        resources.ApplyResources(Me.Nummer, "Nummer")
        Me.Nummer.Name = "Nummer"
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Column2, "Column2")
        Me.Column2.Name = "Column2"
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.Column4, "Column4")
        Me.Column4.Name = "Column4"
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.Column5, "Column5")
        Me.Column5.Name = "Column5"
        '
        'Column6
        '
        Me.Column6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.Column6, "Column6")
        Me.Column6.Name = "Column6"
        '
        'Column7
        '
        resources.ApplyResources(Me.Column7, "Column7")
        Me.Column7.Name = "Column7"
        '
        'Column8
        '
        resources.ApplyResources(Me.Column8, "Column8")
        Me.Column8.Name = "Column8"
        '
        'Column9
        '
        resources.ApplyResources(Me.Column9, "Column9")
        Me.Column9.Name = "Column9"
        '
        'Column10
        '
        Me.Column10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Column10, "Column10")
        Me.Column10.Name = "Column10"
        '
        'Column11
        '
        Me.Column11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Column11, "Column11")
        Me.Column11.Name = "Column11"
        '
        'FRServer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FRServer"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DG1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DG2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSEnde As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents TSTest As ToolStripButton
    Friend WithEvents TSProgramm As ToolStripButton
    Friend WithEvents TSStart As ToolStripButton
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TSL1 As ToolStripStatusLabel
    Friend WithEvents TSL2 As ToolStripStatusLabel
    Friend WithEvents TSProgressBar1 As ToolStripProgressBar
    Friend WithEvents SerialPortS As System.IO.Ports.SerialPort
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents DateiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MProgLaden As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents MDrucken As ToolStripMenuItem
    Friend WithEvents MVorschau As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents MEnde As ToolStripMenuItem
    Friend WithEvents ÜbertragungToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MÜberstart As ToolStripMenuItem
    Friend WithEvents MÜberstop As ToolStripMenuItem
    Friend WithEvents TSEinstell As ToolStripMenuItem
    Friend WithEvents TesterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MTestSchreiben As ToolStripMenuItem
    Friend WithEvents MTestStarten As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents TSStatus As ToolStripButton
    Friend WithEvents TSStop As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents TSCombo1 As ToolStripComboBox
    Friend WithEvents TSText1 As ToolStripTextBox
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents Timer1 As Timer
    Friend WithEvents TSL3 As ToolStripStatusLabel
    Friend WithEvents TSL4 As ToolStripStatusLabel
    Friend WithEvents TSL5 As ToolStripStatusLabel
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents ATATIToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProgramServerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Timer2 As Timer
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents TSFunktion As ToolStripMenuItem
    Friend WithEvents TScanner As ToolStripSplitButton
    Friend WithEvents TSkeiner As ToolStripMenuItem
    Friend WithEvents TSUSB As ToolStripMenuItem
    Friend WithEvents TSps2 As ToolStripMenuItem
    Friend WithEvents SerialPortE As System.IO.Ports.SerialPort
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Button1 As Button
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents DG1 As DataGridView
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents DG2 As DataGridView
    Friend WithEvents TSLabelEditor As ToolStripLabel
    Friend WithEvents TSComboE As ToolStripComboBox
    Friend WithEvents TSLabelScanner As ToolStripLabel
    Friend WithEvents Nummer As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewTextBoxColumn
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents Column10 As DataGridViewTextBoxColumn
    Friend WithEvents Column11 As DataGridViewTextBoxColumn
End Class
