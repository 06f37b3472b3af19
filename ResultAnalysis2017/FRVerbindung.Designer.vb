<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRVerbindung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRVerbindung))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.DG1 = New System.Windows.Forms.DataGridView()
        Me.DGtext = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGgefunden = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TP1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TBProvider1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TBIntegrated1 = New System.Windows.Forms.TextBox()
        Me.TBPassword1 = New System.Windows.Forms.TextBox()
        Me.TBLogin1 = New System.Windows.Forms.TextBox()
        Me.TBServer1 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lb4 = New System.Windows.Forms.Label()
        Me.TBSecurity1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TBDatabase1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TBConstr1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CBQuelle1 = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TBDriver = New System.Windows.Forms.TextBox()
        Me.TP2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TBProvider2 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TBIntegrated2 = New System.Windows.Forms.TextBox()
        Me.TBPassword2 = New System.Windows.Forms.TextBox()
        Me.TBLogin2 = New System.Windows.Forms.TextBox()
        Me.TBServer2 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TBSecurity2 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TBDatabase2 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TBConstr2 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CBQuelle2 = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TBDriver2 = New System.Windows.Forms.TextBox()
        Me.TP3 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TBProvider3 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TBIntegrated3 = New System.Windows.Forms.TextBox()
        Me.TBPassword3 = New System.Windows.Forms.TextBox()
        Me.TBLogin3 = New System.Windows.Forms.TextBox()
        Me.TBServer3 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TBSecurity3 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TBDatabase3 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TBConstr3 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CBQuelle3 = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TBDriver3 = New System.Windows.Forms.TextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSende = New System.Windows.Forms.ToolStripButton()
        Me.TSDB = New System.Windows.Forms.ToolStripButton()
        Me.TSSQL = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ServerAuswählenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NeueMysqlDatenbankToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NeueMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatenbankWechselnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSBSQLErzeugen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DG1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TP1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TP2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TP3.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.DG1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl1)
        '
        'DG1
        '
        Me.DG1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGtext, Me.DGgefunden})
        resources.ApplyResources(Me.DG1, "DG1")
        Me.DG1.Name = "DG1"
        '
        'DGtext
        '
        Me.DGtext.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.DGtext, "DGtext")
        Me.DGtext.Name = "DGtext"
        '
        'DGgefunden
        '
        Me.DGgefunden.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.DGgefunden, "DGgefunden")
        Me.DGgefunden.Name = "DGgefunden"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TP1)
        Me.TabControl1.Controls.Add(Me.TP2)
        Me.TabControl1.Controls.Add(Me.TP3)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TP1
        '
        Me.TP1.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.TP1, "TP1")
        Me.TP1.Name = "TP1"
        Me.TP1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TBProvider1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TBIntegrated1, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.TBPassword1, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.TBLogin1, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TBServer1, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label24, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lb4, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TBSecurity1, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TBDatabase1, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TBConstr1, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CBQuelle1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label27, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TBDriver, 1, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TBProvider1
        '
        resources.ApplyResources(Me.TBProvider1, "TBProvider1")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TBProvider1, 2)
        Me.TBProvider1.Name = "TBProvider1"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'TBIntegrated1
        '
        resources.ApplyResources(Me.TBIntegrated1, "TBIntegrated1")
        Me.TBIntegrated1.Name = "TBIntegrated1"
        '
        'TBPassword1
        '
        resources.ApplyResources(Me.TBPassword1, "TBPassword1")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TBPassword1, 2)
        Me.TBPassword1.Name = "TBPassword1"
        '
        'TBLogin1
        '
        resources.ApplyResources(Me.TBLogin1, "TBLogin1")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TBLogin1, 2)
        Me.TBLogin1.Name = "TBLogin1"
        '
        'TBServer1
        '
        resources.ApplyResources(Me.TBServer1, "TBServer1")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TBServer1, 2)
        Me.TBServer1.Name = "TBServer1"
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'lb4
        '
        resources.ApplyResources(Me.lb4, "lb4")
        Me.lb4.Name = "lb4"
        '
        'TBSecurity1
        '
        resources.ApplyResources(Me.TBSecurity1, "TBSecurity1")
        Me.TBSecurity1.Name = "TBSecurity1"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'TBDatabase1
        '
        resources.ApplyResources(Me.TBDatabase1, "TBDatabase1")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TBDatabase1, 2)
        Me.TBDatabase1.Name = "TBDatabase1"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'TBConstr1
        '
        resources.ApplyResources(Me.TBConstr1, "TBConstr1")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TBConstr1, 2)
        Me.TBConstr1.Name = "TBConstr1"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'CBQuelle1
        '
        resources.ApplyResources(Me.CBQuelle1, "CBQuelle1")
        Me.CBQuelle1.FormattingEnabled = True
        Me.CBQuelle1.Items.AddRange(New Object() {resources.GetString("CBQuelle1.Items"), resources.GetString("CBQuelle1.Items1"), resources.GetString("CBQuelle1.Items2")})
        Me.CBQuelle1.Name = "CBQuelle1"
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        '
        'TBDriver
        '
        resources.ApplyResources(Me.TBDriver, "TBDriver")
        Me.TableLayoutPanel1.SetColumnSpan(Me.TBDriver, 2)
        Me.TBDriver.Name = "TBDriver"
        '
        'TP2
        '
        Me.TP2.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.TP2, "TP2")
        Me.TP2.Name = "TP2"
        Me.TP2.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.TBProvider2, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label9, 0, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.TBIntegrated2, 1, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.TBPassword2, 1, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.TBLogin2, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.TBServer2, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label25, 0, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.Label11, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.Label12, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.TBSecurity2, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label13, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.TBDatabase2, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label14, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.TBConstr2, 1, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.Label15, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.CBQuelle2, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label29, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.TBDriver2, 1, 2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'TBProvider2
        '
        resources.ApplyResources(Me.TBProvider2, "TBProvider2")
        Me.TableLayoutPanel2.SetColumnSpan(Me.TBProvider2, 2)
        Me.TBProvider2.Name = "TBProvider2"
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
        'TBIntegrated2
        '
        resources.ApplyResources(Me.TBIntegrated2, "TBIntegrated2")
        Me.TBIntegrated2.Name = "TBIntegrated2"
        '
        'TBPassword2
        '
        resources.ApplyResources(Me.TBPassword2, "TBPassword2")
        Me.TableLayoutPanel2.SetColumnSpan(Me.TBPassword2, 2)
        Me.TBPassword2.Name = "TBPassword2"
        '
        'TBLogin2
        '
        resources.ApplyResources(Me.TBLogin2, "TBLogin2")
        Me.TableLayoutPanel2.SetColumnSpan(Me.TBLogin2, 2)
        Me.TBLogin2.Name = "TBLogin2"
        '
        'TBServer2
        '
        resources.ApplyResources(Me.TBServer2, "TBServer2")
        Me.TableLayoutPanel2.SetColumnSpan(Me.TBServer2, 2)
        Me.TBServer2.Name = "TBServer2"
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'TBSecurity2
        '
        resources.ApplyResources(Me.TBSecurity2, "TBSecurity2")
        Me.TBSecurity2.Name = "TBSecurity2"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'TBDatabase2
        '
        resources.ApplyResources(Me.TBDatabase2, "TBDatabase2")
        Me.TableLayoutPanel2.SetColumnSpan(Me.TBDatabase2, 2)
        Me.TBDatabase2.Name = "TBDatabase2"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'TBConstr2
        '
        resources.ApplyResources(Me.TBConstr2, "TBConstr2")
        Me.TableLayoutPanel2.SetColumnSpan(Me.TBConstr2, 2)
        Me.TBConstr2.Name = "TBConstr2"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'CBQuelle2
        '
        resources.ApplyResources(Me.CBQuelle2, "CBQuelle2")
        Me.CBQuelle2.FormattingEnabled = True
        Me.CBQuelle2.Items.AddRange(New Object() {resources.GetString("CBQuelle2.Items"), resources.GetString("CBQuelle2.Items1")})
        Me.CBQuelle2.Name = "CBQuelle2"
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        '
        'TBDriver2
        '
        resources.ApplyResources(Me.TBDriver2, "TBDriver2")
        Me.TableLayoutPanel2.SetColumnSpan(Me.TBDriver2, 2)
        Me.TBDriver2.Name = "TBDriver2"
        '
        'TP3
        '
        Me.TP3.Controls.Add(Me.TableLayoutPanel3)
        resources.ApplyResources(Me.TP3, "TP3")
        Me.TP3.Name = "TP3"
        Me.TP3.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.Label16, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TBProvider3, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label17, 0, 9)
        Me.TableLayoutPanel3.Controls.Add(Me.Label18, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.TBIntegrated3, 1, 8)
        Me.TableLayoutPanel3.Controls.Add(Me.TBPassword3, 1, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.TBLogin3, 1, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.TBServer3, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label26, 0, 8)
        Me.TableLayoutPanel3.Controls.Add(Me.Label19, 0, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.Label20, 0, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.TBSecurity3, 1, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.Label21, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.TBDatabase3, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label22, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.TBConstr3, 1, 9)
        Me.TableLayoutPanel3.Controls.Add(Me.Label23, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.CBQuelle3, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label28, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TBDriver3, 1, 2)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'TBProvider3
        '
        resources.ApplyResources(Me.TBProvider3, "TBProvider3")
        Me.TableLayoutPanel3.SetColumnSpan(Me.TBProvider3, 2)
        Me.TBProvider3.Name = "TBProvider3"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'TBIntegrated3
        '
        resources.ApplyResources(Me.TBIntegrated3, "TBIntegrated3")
        Me.TBIntegrated3.Name = "TBIntegrated3"
        '
        'TBPassword3
        '
        resources.ApplyResources(Me.TBPassword3, "TBPassword3")
        Me.TableLayoutPanel3.SetColumnSpan(Me.TBPassword3, 2)
        Me.TBPassword3.Name = "TBPassword3"
        '
        'TBLogin3
        '
        resources.ApplyResources(Me.TBLogin3, "TBLogin3")
        Me.TableLayoutPanel3.SetColumnSpan(Me.TBLogin3, 2)
        Me.TBLogin3.Name = "TBLogin3"
        '
        'TBServer3
        '
        resources.ApplyResources(Me.TBServer3, "TBServer3")
        Me.TableLayoutPanel3.SetColumnSpan(Me.TBServer3, 2)
        Me.TBServer3.Name = "TBServer3"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'TBSecurity3
        '
        resources.ApplyResources(Me.TBSecurity3, "TBSecurity3")
        Me.TBSecurity3.Cursor = System.Windows.Forms.Cursors.Default
        Me.TBSecurity3.Name = "TBSecurity3"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'TBDatabase3
        '
        resources.ApplyResources(Me.TBDatabase3, "TBDatabase3")
        Me.TableLayoutPanel3.SetColumnSpan(Me.TBDatabase3, 2)
        Me.TBDatabase3.Name = "TBDatabase3"
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'TBConstr3
        '
        resources.ApplyResources(Me.TBConstr3, "TBConstr3")
        Me.TableLayoutPanel3.SetColumnSpan(Me.TBConstr3, 2)
        Me.TBConstr3.Name = "TBConstr3"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'CBQuelle3
        '
        resources.ApplyResources(Me.CBQuelle3, "CBQuelle3")
        Me.CBQuelle3.FormattingEnabled = True
        Me.CBQuelle3.Items.AddRange(New Object() {resources.GetString("CBQuelle3.Items"), resources.GetString("CBQuelle3.Items1")})
        Me.CBQuelle3.Name = "CBQuelle3"
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        '
        'TBDriver3
        '
        resources.ApplyResources(Me.TBDriver3, "TBDriver3")
        Me.TableLayoutPanel3.SetColumnSpan(Me.TBDriver3, 2)
        Me.TBDriver3.Name = "TBDriver3"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSende, Me.TSDB, Me.TSSQL, Me.TSBSQLErzeugen, Me.ToolStripButton1})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSende
        '
        resources.ApplyResources(Me.TSende, "TSende")
        Me.TSende.Name = "TSende"
        '
        'TSDB
        '
        resources.ApplyResources(Me.TSDB, "TSDB")
        Me.TSDB.Name = "TSDB"
        '
        'TSSQL
        '
        Me.TSSQL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ServerAuswählenToolStripMenuItem, Me.NeueMysqlDatenbankToolStripMenuItem, Me.NeueMSToolStripMenuItem, Me.DatenbankWechselnToolStripMenuItem})
        resources.ApplyResources(Me.TSSQL, "TSSQL")
        Me.TSSQL.Name = "TSSQL"
        '
        'ServerAuswählenToolStripMenuItem
        '
        resources.ApplyResources(Me.ServerAuswählenToolStripMenuItem, "ServerAuswählenToolStripMenuItem")
        Me.ServerAuswählenToolStripMenuItem.Name = "ServerAuswählenToolStripMenuItem"
        '
        'NeueMysqlDatenbankToolStripMenuItem
        '
        Me.NeueMysqlDatenbankToolStripMenuItem.Name = "NeueMysqlDatenbankToolStripMenuItem"
        resources.ApplyResources(Me.NeueMysqlDatenbankToolStripMenuItem, "NeueMysqlDatenbankToolStripMenuItem")
        '
        'NeueMSToolStripMenuItem
        '
        Me.NeueMSToolStripMenuItem.Name = "NeueMSToolStripMenuItem"
        resources.ApplyResources(Me.NeueMSToolStripMenuItem, "NeueMSToolStripMenuItem")
        '
        'DatenbankWechselnToolStripMenuItem
        '
        Me.DatenbankWechselnToolStripMenuItem.Name = "DatenbankWechselnToolStripMenuItem"
        resources.ApplyResources(Me.DatenbankWechselnToolStripMenuItem, "DatenbankWechselnToolStripMenuItem")
        '
        'TSBSQLErzeugen
        '
        resources.ApplyResources(Me.TSBSQLErzeugen, "TSBSQLErzeugen")
        Me.TSBSQLErzeugen.Name = "TSBSQLErzeugen"
        '
        'ToolStripButton1
        '
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FRVerbindung
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FRVerbindung"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DG1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TP1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TP2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TP3.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSende As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSDB As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSSQL As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ServerAuswählenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NeueMysqlDatenbankToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NeueMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatenbankWechselnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents DG1 As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TP1 As System.Windows.Forms.TabPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TBSecurity1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TBDatabase1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TBServer1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TBProvider1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TSBSQLErzeugen As System.Windows.Forms.ToolStripButton
    Friend WithEvents DGtext As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGgefunden As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TBLogin1 As System.Windows.Forms.TextBox
    Friend WithEvents lb4 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TBPassword1 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TBConstr1 As System.Windows.Forms.TextBox
    Friend WithEvents TP2 As System.Windows.Forms.TabPage
    Friend WithEvents TP3 As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CBQuelle1 As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TBProvider2 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TBPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents TBLogin2 As System.Windows.Forms.TextBox
    Friend WithEvents TBServer2 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TBSecurity2 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TBDatabase2 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TBConstr2 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CBQuelle2 As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TBProvider3 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TBPassword3 As System.Windows.Forms.TextBox
    Friend WithEvents TBLogin3 As System.Windows.Forms.TextBox
    Friend WithEvents TBServer3 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TBSecurity3 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TBDatabase3 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TBConstr3 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CBQuelle3 As System.Windows.Forms.ComboBox
    Friend WithEvents TBIntegrated1 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TBIntegrated2 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TBIntegrated3 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TBDriver As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TBDriver2 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TBDriver3 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
End Class
