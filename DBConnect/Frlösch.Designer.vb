<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frlösch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frlösch))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSBEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSBAlleDatenDesGerätes = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSBAlleDatenDesAuftrags = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSBAlleteil = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LV1 = New System.Windows.Forms.ListView()
        Me.CTeil = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.CAuftrag = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.CGerät = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.DG1 = New System.Windows.Forms.DataGridView()
        Me.ToolStrip1.SuspendLayout
        CType(Me.DG1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 703)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(765, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSBEnde, Me.ToolStripButton2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(765, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TSBEnde
        '
        Me.TSBEnde.Image = My.Resources.Resources.TUER
        Me.TSBEnde.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBEnde.Name = "TSBEnde"
        Me.TSBEnde.Size = New System.Drawing.Size(73, 22)
        Me.TSBEnde.Text = "Beenden"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSBAlleDatenDesGerätes, Me.TSBAlleDatenDesAuftrags, Me.TSBAlleteil})
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"),System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(111, 22)
        Me.ToolStripButton2.Text = "Daten löschen"
        '
        'TSBAlleDatenDesGerätes
        '
        Me.TSBAlleDatenDesGerätes.Name = "TSBAlleDatenDesGerätes"
        Me.TSBAlleDatenDesGerätes.Size = New System.Drawing.Size(197, 22)
        Me.TSBAlleDatenDesGerätes.Text = "Alle Daten des Gerätes"
        '
        'TSBAlleDatenDesAuftrags
        '
        Me.TSBAlleDatenDesAuftrags.Name = "TSBAlleDatenDesAuftrags"
        Me.TSBAlleDatenDesAuftrags.Size = New System.Drawing.Size(197, 22)
        Me.TSBAlleDatenDesAuftrags.Text = "Alle Daten des Auftrags"
        '
        'TSBAlleteil
        '
        Me.TSBAlleteil.Name = "TSBAlleteil"
        Me.TSBAlleteil.Size = New System.Drawing.Size(197, 22)
        Me.TSBAlleteil.Text = "Alle Daten des Teile"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = true
        Me.ComboBox1.Location = New System.Drawing.Point(111, 37)
        Me.ComboBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(345, 24)
        Me.ComboBox1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(30, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Tester:"
        '
        'LV1
        '
        Me.LV1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CTeil, Me.CAuftrag, Me.CGerät})
        Me.LV1.Location = New System.Drawing.Point(32, 81)
        Me.LV1.Name = "LV1"
        Me.LV1.Size = New System.Drawing.Size(703, 270)
        Me.LV1.TabIndex = 4
        Me.LV1.UseCompatibleStateImageBehavior = false
        Me.LV1.View = System.Windows.Forms.View.Details
        '
        'CTeil
        '
        Me.CTeil.Text = "Teil"
        Me.CTeil.Width = 126
        '
        'CAuftrag
        '
        Me.CAuftrag.Text = "Auftrag"
        Me.CAuftrag.Width = 123
        '
        'CGerät
        '
        Me.CGerät.Text = "Gerät"
        Me.CGerät.Width = 125
        '
        'DG1
        '
        Me.DG1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG1.Location = New System.Drawing.Point(33, 382)
        Me.DG1.Name = "DG1"
        Me.DG1.Size = New System.Drawing.Size(702, 302)
        Me.DG1.TabIndex = 5
        '
        'Frlösch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(765, 725)
        Me.Controls.Add(Me.DG1)
        Me.Controls.Add(Me.LV1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Frlösch"
        Me.Text = "Frlösch"
        Me.ToolStrip1.ResumeLayout(false)
        Me.ToolStrip1.PerformLayout
        CType(Me.DG1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents LV1 As ListView
    Friend WithEvents DG1 As DataGridView
    Friend WithEvents TSBEnde As ToolStripButton
    Friend WithEvents ToolStripButton2 As ToolStripDropDownButton
    Friend WithEvents TSBAlleDatenDesGerätes As ToolStripMenuItem
    Friend WithEvents TSBAlleDatenDesAuftrags As ToolStripMenuItem
    Friend WithEvents TSBAlleteil As ToolStripMenuItem
    Friend WithEvents CTeil As ColumnHeader
    Friend WithEvents CAuftrag As ColumnHeader
    Friend WithEvents CGerät As ColumnHeader
End Class
