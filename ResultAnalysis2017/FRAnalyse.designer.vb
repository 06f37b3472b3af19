<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRAnalyse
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRAnalyse))
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TCH11 = New AxTeeChart.AxTChart()
        Me.TCH12 = New AxTeeChart.AxTChart()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSsl1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMZurück = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMDrucken = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMASpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMNurGute = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMGutUndSchlecht = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuswahlSpeichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMToleranz = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMNeu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSBZurück = New System.Windows.Forms.ToolStripButton()
        Me.TSBDrucken = New System.Windows.Forms.ToolStripButton()
        Me.TSBToleranz = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBNeu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSCgutschlecht = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSBTempkorr = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.TBTol1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.TBSchritt1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.Misoll1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.KAchse1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSTB1 = New System.Windows.Forms.ToolStripLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TB1MaxEh = New System.Windows.Forms.TextBox()
        Me.TB1MinEh = New System.Windows.Forms.TextBox()
        Me.TB1MitEh = New System.Windows.Forms.TextBox()
        Me.TB1stdEh = New System.Windows.Forms.TextBox()
        Me.TB1Med = New System.Windows.Forms.TextBox()
        Me.TB1Cpm = New System.Windows.Forms.TextBox()
        Me.TB1Cpu = New System.Windows.Forms.TextBox()
        Me.TB1Cpo = New System.Windows.Forms.TextBox()
        Me.TB1Cpk = New System.Windows.Forms.TextBox()
        Me.TB1Cp = New System.Windows.Forms.TextBox()
        Me.TB1max = New System.Windows.Forms.TextBox()
        Me.TB1min = New System.Windows.Forms.TextBox()
        Me.TB1Mitt = New System.Windows.Forms.TextBox()
        Me.TB1Var = New System.Windows.Forms.TextBox()
        Me.TB1Std = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.TCH11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TCH12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TCH11)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TCH12)
        '
        'TCH11
        '
        resources.ApplyResources(Me.TCH11, "TCH11")
        Me.TCH11.Name = "TCH11"
        Me.TCH11.OcxState = CType(resources.GetObject("TCH11.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'TCH12
        '
        resources.ApplyResources(Me.TCH12, "TCH12")
        Me.TCH12.Name = "TCH12"
        Me.TCH12.OcxState = CType(resources.GetObject("TCH12.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSsl1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'TSsl1
        '
        Me.TSsl1.Name = "TSsl1"
        resources.ApplyResources(Me.TSsl1, "TSsl1")
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        resources.ApplyResources(Me.ToolStripStatusLabel2, "ToolStripStatusLabel2")
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        resources.ApplyResources(Me.ToolStripStatusLabel3, "ToolStripStatusLabel3")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.TSMASpeichern, Me.ExtrasToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMZurück, Me.TSMDrucken})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        resources.ApplyResources(Me.DateiToolStripMenuItem, "DateiToolStripMenuItem")
        '
        'TSMZurück
        '
        resources.ApplyResources(Me.TSMZurück, "TSMZurück")
        Me.TSMZurück.Name = "TSMZurück"
        '
        'TSMDrucken
        '
        resources.ApplyResources(Me.TSMDrucken, "TSMDrucken")
        Me.TSMDrucken.Name = "TSMDrucken"
        '
        'TSMASpeichern
        '
        Me.TSMASpeichern.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMNurGute, Me.TSMGutUndSchlecht, Me.AuswahlSpeichernToolStripMenuItem})
        Me.TSMASpeichern.Name = "TSMASpeichern"
        resources.ApplyResources(Me.TSMASpeichern, "TSMASpeichern")
        '
        'TSMNurGute
        '
        Me.TSMNurGute.Name = "TSMNurGute"
        resources.ApplyResources(Me.TSMNurGute, "TSMNurGute")
        '
        'TSMGutUndSchlecht
        '
        Me.TSMGutUndSchlecht.Name = "TSMGutUndSchlecht"
        resources.ApplyResources(Me.TSMGutUndSchlecht, "TSMGutUndSchlecht")
        '
        'AuswahlSpeichernToolStripMenuItem
        '
        Me.AuswahlSpeichernToolStripMenuItem.Name = "AuswahlSpeichernToolStripMenuItem"
        resources.ApplyResources(Me.AuswahlSpeichernToolStripMenuItem, "AuswahlSpeichernToolStripMenuItem")
        '
        'ExtrasToolStripMenuItem
        '
        Me.ExtrasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMToleranz, Me.TSMNeu})
        Me.ExtrasToolStripMenuItem.Name = "ExtrasToolStripMenuItem"
        resources.ApplyResources(Me.ExtrasToolStripMenuItem, "ExtrasToolStripMenuItem")
        '
        'TSMToleranz
        '
        Me.TSMToleranz.Name = "TSMToleranz"
        resources.ApplyResources(Me.TSMToleranz, "TSMToleranz")
        '
        'TSMNeu
        '
        Me.TSMNeu.Name = "TSMNeu"
        resources.ApplyResources(Me.TSMNeu, "TSMNeu")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSBZurück, Me.TSBDrucken, Me.TSBToleranz, Me.ToolStripSeparator5, Me.TSBNeu, Me.ToolStripSeparator6, Me.TSCgutschlecht, Me.ToolStripSeparator7, Me.TSBTempkorr})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSBZurück
        '
        resources.ApplyResources(Me.TSBZurück, "TSBZurück")
        Me.TSBZurück.Name = "TSBZurück"
        '
        'TSBDrucken
        '
        resources.ApplyResources(Me.TSBDrucken, "TSBDrucken")
        Me.TSBDrucken.Name = "TSBDrucken"
        '
        'TSBToleranz
        '
        Me.TSBToleranz.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.TSBToleranz, "TSBToleranz")
        Me.TSBToleranz.Name = "TSBToleranz"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'TSBNeu
        '
        Me.TSBNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.TSBNeu, "TSBNeu")
        Me.TSBNeu.Name = "TSBNeu"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'TSCgutschlecht
        '
        Me.TSCgutschlecht.Name = "TSCgutschlecht"
        resources.ApplyResources(Me.TSCgutschlecht, "TSCgutschlecht")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'TSBTempkorr
        '
        resources.ApplyResources(Me.TSBTempkorr, "TSBTempkorr")
        Me.TSBTempkorr.Name = "TSBTempkorr"
        '
        'ToolStrip2
        '
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.TBTol1, Me.ToolStripSeparator1, Me.ToolStripLabel2, Me.TBSchritt1, Me.ToolStripSeparator2, Me.ToolStripLabel3, Me.Misoll1, Me.ToolStripSeparator3, Me.ToolStripLabel4, Me.KAchse1, Me.ToolStripSeparator4, Me.TSTB1})
        Me.ToolStrip2.Name = "ToolStrip2"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        '
        'TBTol1
        '
        Me.TBTol1.Name = "TBTol1"
        resources.ApplyResources(Me.TBTol1, "TBTol1")
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        resources.ApplyResources(Me.ToolStripLabel2, "ToolStripLabel2")
        '
        'TBSchritt1
        '
        Me.TBSchritt1.Name = "TBSchritt1"
        resources.ApplyResources(Me.TBSchritt1, "TBSchritt1")
        '
        'ToolStripSeparator2
        '
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        Me.ToolStripSeparator2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        resources.ApplyResources(Me.ToolStripLabel3, "ToolStripLabel3")
        '
        'Misoll1
        '
        Me.Misoll1.Name = "Misoll1"
        resources.ApplyResources(Me.Misoll1, "Misoll1")
        '
        'ToolStripSeparator3
        '
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        Me.ToolStripSeparator3.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        resources.ApplyResources(Me.ToolStripLabel4, "ToolStripLabel4")
        '
        'KAchse1
        '
        Me.KAchse1.Name = "KAchse1"
        resources.ApplyResources(Me.KAchse1, "KAchse1")
        '
        'ToolStripSeparator4
        '
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        Me.ToolStripSeparator4.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'TSTB1
        '
        Me.TSTB1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TSTB1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSTB1.Name = "TSTB1"
        resources.ApplyResources(Me.TSTB1, "TSTB1")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SplitContainer2)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'TB1MaxEh
        '
        resources.ApplyResources(Me.TB1MaxEh, "TB1MaxEh")
        Me.TB1MaxEh.Name = "TB1MaxEh"
        '
        'TB1MinEh
        '
        resources.ApplyResources(Me.TB1MinEh, "TB1MinEh")
        Me.TB1MinEh.Name = "TB1MinEh"
        '
        'TB1MitEh
        '
        resources.ApplyResources(Me.TB1MitEh, "TB1MitEh")
        Me.TB1MitEh.Name = "TB1MitEh"
        '
        'TB1stdEh
        '
        resources.ApplyResources(Me.TB1stdEh, "TB1stdEh")
        Me.TB1stdEh.Name = "TB1stdEh"
        '
        'TB1Med
        '
        resources.ApplyResources(Me.TB1Med, "TB1Med")
        Me.TB1Med.Name = "TB1Med"
        '
        'TB1Cpm
        '
        resources.ApplyResources(Me.TB1Cpm, "TB1Cpm")
        Me.TB1Cpm.Name = "TB1Cpm"
        '
        'TB1Cpu
        '
        resources.ApplyResources(Me.TB1Cpu, "TB1Cpu")
        Me.TB1Cpu.Name = "TB1Cpu"
        '
        'TB1Cpo
        '
        resources.ApplyResources(Me.TB1Cpo, "TB1Cpo")
        Me.TB1Cpo.Name = "TB1Cpo"
        '
        'TB1Cpk
        '
        resources.ApplyResources(Me.TB1Cpk, "TB1Cpk")
        Me.TB1Cpk.Name = "TB1Cpk"
        '
        'TB1Cp
        '
        resources.ApplyResources(Me.TB1Cp, "TB1Cp")
        Me.TB1Cp.Name = "TB1Cp"
        '
        'TB1max
        '
        resources.ApplyResources(Me.TB1max, "TB1max")
        Me.TB1max.Name = "TB1max"
        '
        'TB1min
        '
        resources.ApplyResources(Me.TB1min, "TB1min")
        Me.TB1min.Name = "TB1min"
        '
        'TB1Mitt
        '
        resources.ApplyResources(Me.TB1Mitt, "TB1Mitt")
        Me.TB1Mitt.Name = "TB1Mitt"
        '
        'TB1Var
        '
        resources.ApplyResources(Me.TB1Var, "TB1Var")
        Me.TB1Var.Name = "TB1Var"
        '
        'TB1Std
        '
        resources.ApplyResources(Me.TB1Std, "TB1Std")
        Me.TB1Std.Name = "TB1Std"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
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
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1Std, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1Var, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1Mitt, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1min, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1max, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1Cp, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1Cpk, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1Cpo, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1Cpu, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1Cpm, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1Med, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1stdEh, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1MitEh, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1MinEh, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TB1MaxEh, 2, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'FRAnalyse
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FRAnalyse"
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.TCH11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TCH12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents DateiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMZurück As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMDrucken As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMASpeichern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMNurGute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMGutUndSchlecht As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtrasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMToleranz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMNeu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSBZurück As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBToleranz As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSBNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSBTempkorr As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TBTol1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TBSchritt1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Misoll1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents KAchse1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSsl1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AuswahlSpeichernToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSTB1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSCgutschlecht As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents TCH11 As AxTeeChart.AxTChart
    Friend WithEvents TCH12 As AxTeeChart.AxTChart
    Friend WithEvents TB1MaxEh As System.Windows.Forms.TextBox
    Friend WithEvents TB1MinEh As System.Windows.Forms.TextBox
    Friend WithEvents TB1MitEh As System.Windows.Forms.TextBox
    Friend WithEvents TB1stdEh As System.Windows.Forms.TextBox
    Friend WithEvents TB1Med As System.Windows.Forms.TextBox
    Friend WithEvents TB1Cpm As System.Windows.Forms.TextBox
    Friend WithEvents TB1Cpu As System.Windows.Forms.TextBox
    Friend WithEvents TB1Cpo As System.Windows.Forms.TextBox
    Friend WithEvents TB1Cpk As System.Windows.Forms.TextBox
    Friend WithEvents TB1Cp As System.Windows.Forms.TextBox
    Friend WithEvents TB1max As System.Windows.Forms.TextBox
    Friend WithEvents TB1min As System.Windows.Forms.TextBox
    Friend WithEvents TB1Mitt As System.Windows.Forms.TextBox
    Friend WithEvents TB1Var As System.Windows.Forms.TextBox
    Friend WithEvents TB1Std As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TSBDrucken As System.Windows.Forms.ToolStripButton
End Class
