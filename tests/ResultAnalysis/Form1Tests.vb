Imports ResultAnalysis2017

Namespace ResultAnalysisTests
    ''' <summary>The jobs of ResultAnalysis' main window, each as a user does it.</summary>
    Public Class Form1Tests
        Function Liste(l As ListBox) As String
            ' Like keeps items containing "RA" followed by "-" or "0", e.g. "RA-P1" and
            ' "AT3600-RA01", so entries from other test data are left out.
            Return String.Join(",", l.Items.Cast(Of String).Where(Function(s) s Like "*RA[-0]*"))
        End Function

        <Fact> Public Sub StartFindetTabellenUndFuelltListen()
            Dim f = Oeffnen()
            Dim v = ResultAnalysis2017.My.MyProject.Forms.FRVerbindung
            ' Before the language is changed, GetLingu answers in German.
            Assert.Equal("Mittelwert", GetLingu("mittw"))
            ' German is German in the setting's long and short form, for both look-ups.
            Dim s = ResultAnalysis2017.My.MySettings.Default, sprache = s.Sprache
            Try
                s.Sprache = "de"
                Assert.Equal("Mittelwert Mittelwert Widerstand [Ohm]", GetLingu("mittw") & " " & MyRes("mittw") & " " & holmesart("R", "Ohm"))
                s.Sprache = "de-DE"
                Assert.Equal("Mittelwert", MyRes("mittw"))
            Finally
                s.Sprache = sprache
            End Try
            ' With all tables found the profiles dialog stays hidden.
            Assert.False(v.Visible)
            Assert.Equal("gefunden", v.DG1(1, 1).Value)
            Assert.Equal("AT3600-RA01,ATi-RA02|RA-P1,RA-P2|RA-B1,RA-B2,RA-B3|RA-Anna,RA-Bernd",
                         String.Join("|", {Liste(f.CBGerät), Liste(f.CBTeil), Liste(f.CBAuftrag), Liste(f.CBPrüfer)}))
            f.Close()
        End Sub

        <Fact> Public Sub ErsterStartSchreibtDasProfilFuerDieNaechsten()
            Const Ini = "/usr/share/TALSAVEX/trafotester.ini"
            Dim alt = File.ReadAllText(Ini), t = Melder()
            ' The profiles dialog, shown as no profile opens, is closed as a user does.
            AddHandler t.Tick, Sub()
                                   ' ToList because closing changes the open forms during
                                   ' enumeration.
                                   For Each d In Application.OpenForms.OfType(Of FRVerbindung).Where(Function(x) x.Visible).ToList
                                       d.Close()
                                   Next
                               End Sub
            Try
                ' Only an empty [allg] section: no profile exists.
                File.WriteAllText(Ini, "[allg]" & vbLf)
                ' Mono has no OleDb, so this start ends where it opens the Access file; the profile
                ' the next start reads (sql1, constr1) is written by then.
                Dim f As New Form1
                f.Show()
                f.Close()
                ' Only the first 45 characters of constr1 are compared, up to "Data Source=",
                ' whatever path follows.
                Assert.Equal("0|PROVIDER=Microsoft.jet.oledb.4.0;Data Source=", GetStringIni("allg", "sql1", "", 3, Ini) & "|" & Left(GetStringIni("allg", "constr1", "", 300, Ini), 45))
            Finally
                t.Stop()
                File.WriteAllText(Ini, alt)
            End Try
        End Sub

        <Fact> Public Sub StartMitMehrAls201Geraeten()
            ' The startup run loads ConStr(1) for the direct inserts below.
            Oeffnen().Close()
            ' seq_1_to_202 yields the numbers 1 to 202, so each statement inserts 202 rows: units
            ' RA-U1 to RA-U202 and one run for each.
            Dim k As New MySql.Data.MySqlClient.MySqlCommand("INSERT INTO tblVoltechATUnitID SELECT CONCAT('RA-U',seq),'AT3600',CONCAT('RAU',seq),'1.0' FROM seq_1_to_202;" &
                "INSERT INTO tblVoltechRunID SELECT CONCAT('RA-U',seq),'2024-03-09 08:00:00','2024-03-09 08:00:00',CONCAT('RA-U',seq),'RA-P3','RA-F1','RA-Anna','S','RA-B4','PASS',0 FROM seq_1_to_202",
                New MySql.Data.MySqlClient.MySqlConnection(ConStr(1)))
            k.Connection.Open()
            Try
                k.ExecuteNonQuery()
                Dim f As New Form1
                f.Show()
                ' The last of the 202 devices must still be selectable.
                Waehle(f.CBGerät, "AT3600-RAU202")
                Assert.Equal("Unit=AT3600-RAU202 RA-U202", f.LBUnit.Text & " " & Mtrafo.R.F.Unit)
                f.Close()
            Finally
                ' Removes the inserted rows even if an assertion failed.
                k.CommandText = "DELETE FROM tblVoltechRunID WHERE RunID LIKE 'RA-U%'; DELETE FROM tblVoltechATUnitID WHERE ATUnitID LIKE 'RA-U%'"
                k.ExecuteNonQuery()
                k.Connection.Close()
            End Try
        End Sub

        <Fact> Public Sub AuswahlEngtEinUndZuruecksetzenLoest()
            Dim f = Oeffnen()
            ' Choosing a part narrows the device and order lists to those with runs of that part.
            Waehle(f.CBTeil, "RA-P1")
            Assert.Equal("Part=RA-P1", f.LBPart.Text)
            Assert.Equal("AT3600-RA01,ATi-RA02|RA-B1,RA-B2", Liste(f.CBGerät) & "|" & Liste(f.CBAuftrag))
            Waehle(f.CBGerät, "AT3600-RA01")
            Waehle(f.CBAuftrag, "RA-B1")
            Waehle(f.CBPrüfer, "RA-Anna")
            Assert.Equal("RA-AT1 RA-P1 RA-B1 RA-Anna", String.Join(" ", Mtrafo.R.F.Unit, Mtrafo.R.F.Part, Mtrafo.R.F.Batch, Mtrafo.R.F.Oper))
            ' Each reset button clears its choice; afterwards the part list is complete again.
            For Each b In {f.BTgerät, f.Btteil, f.BtAuftrag, f.BtPrüfer}
                b.PerformClick()
            Next
            Assert.Equal("", Mtrafo.R.F.Unit & Mtrafo.R.F.Part & Mtrafo.R.F.Batch & Mtrafo.R.F.Oper)
            Assert.Equal("Part =", f.LBPart.Text)
            Assert.Equal("RA-P1,RA-P2", Liste(f.CBTeil))
            f.Close()
        End Sub

        <Fact> Public Sub ZuweisenZaehltLaeufeTestsUndErgebnisse()
            ' The timer starts before the window, so the message on assigning with nothing chosen
            ' is caught.
            Dim t = Melder()
            Dim f = Oeffnen()
            f.BTZuweis.PerformClick()
            Assert.Equal("Es wurde nichts Ausgewählt", Meldungen.Last)
            Waehle(f.CBTeil, "RA-P1")
            f.BTZuweis.PerformClick()
            t.Stop()
            ' Four runs, two tests, and 3 and 12 in the status labels.
            Assert.Equal("4 2 3 12", String.Join(" ", f.DGRun.RowCount, f.DGTest.RowCount, f.TSLTests.Text, f.TSLresults.Text))
            ' 3 pass and 1 fail of 4 runs give 75,00 % and 25,00 %; the rerun count is separate, 1
            ' of 4 = 25,00 %.
            Assert.Equal("3 75,00 % 1 25,00 % 1 25,00 %", String.Join(" ", f.TBPass.Text, f.TBPassP.Text, f.TBFail.Text, f.TBFailP.Text, f.TBReRun.Text, f.TBReRunP.Text))
            f.RBPass.Checked = True
            f.BTZuweis.PerformClick()
            ' With only passes shown, RA-1 and RA-4 are left.
            Assert.Equal("RA-1 RA-4", String.Join(" ", f.DGRun("ColRunID", 0).Value, f.DGRun("ColRunID", 1).Value))
            f.Close()
        End Sub

        <Fact> Public Sub LaufZeigtErgebnisseInUmgerechnetenEinheiten()
            Dim f = Oeffnen()
            Waehle(f.CBTeil, "RA-P1")
            f.BTZuweis.PerformClick()
            Klick(f.DGRun, 1)
            ' Values appear in scaled units, 7,100 mOhm and 990,000 µH, with their limits.
            Assert.Equal("1|R|mOhm|7,100 |4|6", Zeile(f.DGRes, 0))
            Assert.Equal("2|LS|µH|990,000 |900|1100", Zeile(f.DGRes, 1))
            f.Close()
        End Sub

        <Fact> Public Sub StartUndEndeGrenzenDieLaeufeEin()
            Dim f = Oeffnen()
            Waehle(f.CBTeil, "RA-P1")
            f.BTZuweis.PerformClick()
            Klick(f.LBStart)
            ' The click with True on run row 2 copies its time into the start picker.
            Klick(f.DGRun, 2, True)
            Assert.Equal(#3/5/2024 10:00:00 AM#, f.DTPStart.Value)
            f.CBStart.Checked = True
            ' Checking CBStart limits the list to 2 runs.
            Assert.Equal(2, f.DGRun.RowCount)
            Klick(f.LBEnde)
            Klick(f.DGRun, 0, True)
            f.CBEnde.Checked = True
            ' The end taken from row 0 leaves only RA-3.
            Assert.Equal("RA-3 1", f.DGRun("ColRunID", 0).Value & " " & f.DGRun.RowCount)
            ' Assigning again keeps the chosen times, and the results are those of RA-3 alone.
            f.BTZuweis.PerformClick()
            Assert.Equal(#3/5/2024 10:00:00 AM#, f.DTPStart.Value)
            Assert.Equal("3", f.TSLresults.Text)
            f.Close()
        End Sub

        <Fact> Public Sub CsvExportSchreibtGrenzenUndLaeufe()
            Dim datei = Path.Combine(Path.GetTempPath, "ra_export.csv")
            ' Deleting the fixed export file first keeps a stale file from passing the checks.
            File.Delete(datei)
            Dim f = Oeffnen()
            Waehle(f.CBTeil, "RA-P1")
            f.BTZuweis.PerformClick()
            ' Answers the save dialog with the export path.
            Dim t = Melder(f.SaveFileDialog1, datei)
            f.TSBExport.PerformClick()
            t.Stop()
            Dim csv = File.ReadAllText(datei)
            Assert.Contains("Part#:RA-P1;;", csv)
            ' Fields are separated by semicolons, with decimal commas and four decimals.
            Assert.Contains(";;Min;;4,0000;;;0,9000;;;", csv)
            Assert.Contains("1;FAIL;;FAIL;7,1000;;PASS;0,9900;;", csv)
            f.Close()
        End Sub

        <Fact> Public Sub EndeSchliesstDasFenster()
            Dim f = Oeffnen()
            f.TSBEnde.PerformClick()
            ' Ending disposes the window, not only hides it.
            Assert.True(f.IsDisposed)
        End Sub
    End Class
End Namespace
