' Info dialog: program name and version.
Public Class FrInfo
    Inherits System.Windows.Forms.Form

    Friend WithEvents LBInfo As New Label
    Friend WithEvents BTOK As New Button

    Public Sub New()
        Text = "Info"
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Size(320, 110)
        LBInfo.SetBounds(12, 12, 296, 50)
        BTOK.SetBounds(233, 72, 75, 25)
        BTOK.Text = "OK"
        ' Setting DialogResult lets the button close the modal dialog without a Click handler, and
        ' AcceptButton makes Enter press it.
        BTOK.DialogResult = DialogResult.OK
        AcceptButton = BTOK
        Controls.AddRange(New Control() {LBInfo, BTOK})
    End Sub

    Private Sub FrInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The label is set on Load, so product name and version appear on a second line whenever
        ' the dialog loads.
        LBInfo.Text = My.Application.Info.ProductName & vbNewLine & "Version " & My.Application.Info.Version.ToString
    End Sub
End Class
