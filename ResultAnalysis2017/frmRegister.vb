' Registration dialog: hands the chosen key file to the licence library and reports its answer.
Public Class frmRegister
    Inherits System.Windows.Forms.Form

    Friend WithEvents LBKey As New Label
    Friend WithEvents TBKey As New TextBox
    Friend WithEvents BTOK As New Button
    Friend WithEvents BTAbbruch As New Button

    Public Sub New()
        Text = "Registrierung"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(400, 100)
        LBKey.SetBounds(12, 12, 376, 20)
        LBKey.Text = "KeyFile (*.key)"
        TBKey.SetBounds(12, 34, 376, 22)
        BTOK.SetBounds(232, 66, 75, 25)
        BTOK.Text = "OK"
        BTAbbruch.SetBounds(313, 66, 75, 25)
        BTAbbruch.Text = "Abbruch"
        BTAbbruch.DialogResult = DialogResult.Cancel
        ' Enter runs the same key-file check as OK, while Escape closes the dialog as Cancel
        ' without checking anything.
        AcceptButton = BTOK
        CancelButton = BTAbbruch
        Controls.AddRange(New Control() {LBKey, TBKey, BTOK, BTAbbruch})
    End Sub

    Private Sub BTOK_Click(sender As Object, e As EventArgs) Handles BTOK.Click
        ' The dialog closes with OK only when ReadKeyFile returns True. Otherwise the form stays
        ' open and shows the text for the keyfehler key with ErrCode as a whole number, so the
        ' path can be corrected and tried again.
        If Olock.ReadKeyFile(TBKey.Text.Trim, False) Then
            DialogResult = DialogResult.OK
        Else
            MsgBox(GetLingu("keyfehler") & vbNewLine & "ERROR:" & CStr(CInt(Olock.ErrCode)), MsgBoxStyle.Critical)
        End If
    End Sub
End Class
