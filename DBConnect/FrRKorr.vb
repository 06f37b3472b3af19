''' <summary>
''' Edits per-channel settings stored in an .rtk file of INI-style sections. RTKLaden reads the
''' section count from "allg", then reads sections K1, K2, … for channel number, function, min, max
''' and alpha. It stores each section's values in Grw at that channel number and shows one grid row
''' per section. Saving writes the grid rows back in the same layout to the file named in TextBox1
''' under ServPfad, then closes the form; cancelling only closes it.
''' </summary>
Public Class FrRKorr

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub FrRKorr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub TSLaden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSLaden.Click
        RTKLaden("")

    End Sub
    ''' <summary>
    ''' An empty FN1 lets the user pick a file in a dialog; otherwise FN1 is treated as a file name
    ''' relative to ServPfad.
    ''' </summary>
    Sub RTKLaden(ByVal FN1 As String)
        Dim AFN1 As Integer
        Dim FN As String
        Dim SFN As String()
        Dim KK As Integer
        Dim Schl As String
        If FN1 = "" Then
            OpenFileDialog1.Filter = "*.rtk|*.rtk"
            OpenFileDialog1.FileName = "*.rtk"
            OpenFileDialog1.InitialDirectory = Mtrafo.a.ServPfad
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            FN = OpenFileDialog1.FileName
        Else
            FN = Mtrafo.a.ServPfad + FN1
        End If
        SFN = FN.Split("\"c, "/"c)
        ' Only the last path segment is kept, so saving targets ServPfad plus this name even when
        ' the file was picked from another folder.
        TextBox1.Text = SFN(SFN.Length - 1)
        If FN > "" Then
            AFN1 = CInt(Val(GetStringIni("allg", "Anzahl", "0", 2, FN)))
            For i As Integer = 1 To AFN1
                Schl = "K" + CStr(i)
                ' A section without a "kanal" key yields channel 0, so its values land in Grw(0).
                KK = CInt(Val(GetStringIni(Schl, "kanal", "0", 2, FN)))
                Grw(KK).TKFunk = GetStringIni(Schl, "Funk", " ", 50, FN)
                Grw(KK).TKmin = CSng(GetStringIni(Schl, "min", "0", 10, FN))
                Grw(KK).TKmax = CSng(GetStringIni(Schl, "max", "0", 10, FN))
                Grw(KK).TKalpha = CSng(GetStringIni(Schl, "alpha", "0,00393", 10, FN))
                ' Setting the count to i + 1 keeps one spare row after the loaded ones, so three
                ' sections give four rows.
                DGV1.RowCount = i + 1
                DGV1.Item(0, i - 1).Value = KK
                ' A function that the column's list does not offer is shown as an empty cell.
                DGV1.Item(1, i - 1).Value = If(Column4.Items.Contains(Grw(KK).TKFunk), Grw(KK).TKFunk, Nothing)
                DGV1.Item(2, i - 1).Value = Grw(KK).TKmin.ToString
                DGV1.Item(3, i - 1).Value = Grw(KK).TKmax.ToString
                DGV1.Item(4, i - 1).Value = Grw(KK).TKalpha.ToString
            Next
        End If
    End Sub

    Private Sub TSÜber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSÜber.Click
        Dim AFN1 As Integer
        Dim FN As String
        Dim Schl As String
        ' The spare last row is not saved, so a grid of four rows writes Anzahl 3.
        AFN1 = DGV1.RowCount - 1
        FN = Mtrafo.a.ServPfad + TextBox1.Text
        If FN > "" Then
            WriteStringIni("allg", "Anzahl", CStr(AFN1), FN)
            For i As Integer = 1 To AFN1
                Schl = "K" + CStr(i)
                ' An empty cell leaves its key out, so loading gives the key's default.
                WriteStringIni(Schl, "kanal", If(DGV1.Item(0, i - 1).FormattedValue <> "", DGV1.Item(0, i - 1).Value.ToString, Nothing), FN)
                WriteStringIni(Schl, "Funk", CStr(DGV1.Item(1, i - 1).Value), FN)
                WriteStringIni(Schl, "min", If(DGV1.Item(2, i - 1).FormattedValue <> "", DGV1.Item(2, i - 1).Value.ToString, Nothing), FN)
                WriteStringIni(Schl, "max", If(DGV1.Item(3, i - 1).FormattedValue <> "", DGV1.Item(3, i - 1).Value.ToString, Nothing), FN)
                WriteStringIni(Schl, "alpha", If(DGV1.Item(4, i - 1).FormattedValue <> "", DGV1.Item(4, i - 1).Value.ToString, Nothing), FN)
            Next
        End If
        Me.Close()
    End Sub

    Private Sub TSAbbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSAbbruch.Click
        Me.Close()
    End Sub
End Class
