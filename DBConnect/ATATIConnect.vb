''' <summary>
''' Hauptfenster von DBConnect: liest die Einstellungen wie ResultAnalysis2017 (Form1_Load) und öffnet die Datenbank.
''' </summary>
Public Class ATATIConnect
    Private Sub ATATIConnect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReDim g.SQL(3)
        a.IniDatei = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\TALSAVEX\trafotester.ini"
        For i As Integer = 1 To 3
            ConStr(i) = GetStringIni("allg", "constr" & i, "", 300, a.IniDatei)
            g.SQL(i) = GetStringIni("allg", "sql" & i, "0", 3, a.IniDatei)
        Next
        g.AktKonf = CInt(GetStringIni("allg", "Aktuell", "1", 30, a.IniDatei))
        starta()
        DBauf()
    End Sub

    Private Sub TSATR_Click(sender As Object, e As EventArgs) Handles TSATR.Click
        ' FrBrimenix gibt die beiden Knöpfe beim Zurückgehen wieder frei.
        TSATR.Enabled = False
        TSATRneu.Enabled = False
        FrBrimenix.Show()
    End Sub

    Private Sub TSATRneu_Click(sender As Object, e As EventArgs) Handles TSATRneu.Click
        FRServer.Show()
    End Sub

    Private Sub TSLoeschen_Click(sender As Object, e As EventArgs) Handles TSLoeschen.Click
        Frlösch.ShowDialog()
    End Sub
End Class
