<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ATATIConnect
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSATR = New System.Windows.Forms.ToolStripButton("Ergebnisdateien einlesen")
        Me.TSATRneu = New System.Windows.Forms.ToolStripButton("Live-Ergebnisse")
        Me.TSLoeschen = New System.Windows.Forms.ToolStripButton("Daten löschen")
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSATR, Me.TSATRneu, Me.TSLoeschen})
        Me.Controls.Add(Me.ToolStrip1)
        Me.ClientSize = New System.Drawing.Size(600, 150)
        Me.Text = "DBConnect"
    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSATR As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSATRneu As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSLoeschen As System.Windows.Forms.ToolStripButton
End Class
