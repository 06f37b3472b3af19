''' <summary>
''' Form for editing four stored settings: a template path, a target PDF path and the DNote and
''' DDate values. Load copies them from My.Settings into the text boxes. OK writes them back, also
''' sets DNote and DDate on MTrafo.g, and saves, while Cancel just closes.
''' </summary>
Public Class FRPfade

    Private Sub FRPfade_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        TBVorlage.Text = My.Settings.Vorlage
        TBZiel.Text = My.Settings.Ziel
        TBDNote.Text = My.Settings.DNote
        TBDDate.Text = My.Settings.DDate
    End Sub

    Private Sub TSBOK_Click(sender As System.Object, e As System.EventArgs) Handles TSBOK.Click
        My.Settings.Vorlage = TBVorlage.Text
        My.Settings.Ziel = TBZiel.Text
        My.Settings.DDate = TBDDate.Text
        My.Settings.DNote = TBDNote.Text
        ' Sets the values on MTrafo.g as well, so the running program gets them too, not only the
        ' stored settings.
        MTrafo.g.DNote = TBDNote.Text
        MTrafo.g.DDate = TBDDate.Text
        My.Settings.Save()
        Me.Close()
    End Sub

    Private Sub TSBAbbruch_Click(sender As System.Object, e As System.EventArgs) Handles TSBAbbruch.Click
        Me.Close()
    End Sub

    Private Sub BTVorlage_Click(sender As System.Object, e As System.EventArgs) Handles BTVorlage.Click
        Me.OFD1.Filter = "*.MK3|*.MK3"
        Me.OFD1.FileName = TBVorlage.Text
        Me.OFD1.ShowDialog()
        ' FileName was preset from the box, so whatever the dialog leaves in it is written back
        ' here.
        TBVorlage.Text = OFD1.FileName
    End Sub

    Private Sub BTZiel_Click(sender As System.Object, e As System.EventArgs) Handles BTZiel.Click
        Me.SFD1.Filter = "*.pdf|*.pdf"
        Me.SFD1.FileName = TBZiel.Text
        Me.SFD1.ShowDialog()
        TBZiel.Text = SFD1.FileName
    End Sub

End Class
