Namespace DBConnectTests
    ''' <summary>
    ''' The tests share the form default instances and the MySQL database named by DBConnect's
    ''' settings, and xUnit runs the tests of one class one after another. Each test ends with
    ''' ToolStripButton1, which gives back the buttons of the main window that Oeffnen clicks.
    ''' </summary>
    Public Class FrBrimenixTests
        <Fact>
        Public Sub Start_liest_Einstellungen_und_verbindet_Datenbank()
            Dim m = DBConnect.My.MyProject.Forms.ATATIConnect
            m.Show()
            ' Showing the form loads the active configuration and opens the connection; CONNSTRING
            ' must be the string built from that configuration.
            Assert.Equal(DBConnect.Mtrafo.ConStr(DBConnect.Mtrafo.g.AktKonf), DBConnect.DatenBank.CONNSTRING)
            Assert.Equal(ConnectionState.Open, DBConnect.DatenBankMy.ConMy.State)
            Assert.NotNull(DBConnect.DatenBank.BStest)
        End Sub

        <Fact>
        Public Sub Datei_lesen_listet_Bloecke_und_zeigt_Tests_eines_Blocks()
            Dim b = Oeffnen()
            Rufe(b, "Lesen", Beispiel)
            ' Columns 1 to 7 hold part, batch, operator, fixture, date, time and the number of
            ' results in the block; 3 + 2 gives the five runs the writing test expects.
            Dim bloecke = {({"DBC-PART-A", "DBC-B1", "DBCop1", "DBCFX1", "15.03.2024", "10:15:01", "3"}), ({"DBC-PART-B", "DBC-B2", "DBCop2", "DBCFX2", "15.03.2024", "11:20:00", "2"})}
            For Each r In {0, 1}
                Assert.Equal(bloecke(r), {1, 2, 3, 4, 5, 6, 7}.Select(Function(c) CStr(b.Gitter3.Item(c, r).Value)).ToArray)
            Next
            ' Column 1, row 1 is a click on the second block.
            Rufe(b, "Gitter3_CellClick", b.Gitter3, New DataGridViewCellEventArgs(1, 1))
            Assert.Equal({"R", "LS", "CTY", "ILK", "PHAS"}, Enumerable.Range(0, 5).Select(Function(r) CStr(b.DGTest.Item(1, r).Value)).ToArray)
            ' DIFF where both limits are set and MIN where only the minimum is, as the limit test
            ' shows; CTY without limit columns has no check type, and PHAS has "-".
            Assert.Equal({"DIFF", "MIN", Nothing, "MAX", "-"}, Enumerable.Range(0, 5).Select(Function(r) CStr(b.DGTest.Item("DGTCheck", r).Value)).ToArray)
            ' The limit is shown as the text of the file, not as a reformatted number.
            Assert.Equal("110.0", b.DGTest.Item("DGTMax", 0).Value)
            ' Rows 2 and 3 of Gitter2 list the serial numbers of the second block's results.
            Assert.Equal("SN101", b.Gitter2.Item(1, 2).Value)
            Assert.Equal("SN102", b.Gitter2.Item(1, 3).Value)
            b.ToolStripButton1.PerformClick()
        End Sub

        <Fact>
        Public Sub Klick_auf_Spaltenkopf_oder_leere_Zeile_liest_keinen_Block()
            Dim b = Oeffnen()
            Rufe(b, "Lesen", Beispiel)
            Rufe(b, "Gitter3_CellClick", b.Gitter3, New DataGridViewCellEventArgs(1, 1))
            ' Row -1 is the column header and row 2 the empty row after the two blocks; neither
            ' may replace the block shown.
            Rufe(b, "Gitter3_CellClick", b.Gitter3, New DataGridViewCellEventArgs(1, -1))
            Rufe(b, "Gitter3_CellClick", b.Gitter3, New DataGridViewCellEventArgs(1, 2))
            b.Gitter3.CurrentCell = b.Gitter3.Item(1, 2)
            ' A right click on the empty row must neither write nor leave the grid disabled.
            Rufe(b, "Gitter3_MouseClick", b.Gitter3, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
            ' weiter gezeigt: der zuletzt angeklickte Block 2
            Assert.Equal("DBCFX2", b.Gitter1.Item(1, 7).Value)
            Assert.Equal({"R", "LS", "CTY", "ILK", "PHAS"}, Enumerable.Range(0, 5).Select(Function(r) CStr(b.DGTest.Item(1, r).Value)).ToArray)
            Assert.True(b.Gitter3.Enabled)
            b.ToolStripButton1.PerformClick()
        End Sub

        <Fact>
        Public Sub Bloecke_ohne_Grenzwertzeile_und_mit_gleichen_Tests_schreiben_je_Block_die_eigene_TestID()
            Dim b = Oeffnen()
            Sql("DELETE FROM tblVoltechResults WHERE RunID LIKE 'DBC0002%'")
            Sql("DELETE FROM tblVoltechRunID WHERE RunID LIKE 'DBC0002%'")
            ' zuerst eine Datei mit mehr Zeilen in Block 2, dann eine, deren Block 2 keine Grenzwertzeile und keine Zeilen hat
            Rufe(b, "Lesen", Beispiel)
            ' The second file has fewer lines in block 2 and no limit line there, so this checks
            ' that nothing left over from the first file is kept.
            Rufe(b, "Lesen", Path.Combine(Path.GetDirectoryName(Beispiel), "bloecke.brimenix"))
            Rufe(b, "Gitter3_CellClick", b.Gitter3, New DataGridViewCellEventArgs(1, 1))
            Assert.True(b.Gitter3.Enabled)
            Assert.Equal(Cursors.Default, b.Cursor)
            ' Bediene without names only closes the message boxes.
            Dim t = Bediene(b)
            b.TSLesenschreiben.PerformClick()
            t.Stop()
            ' Four runs in all over the blocks of bloecke.brimenix.
            Assert.Equal(4, Anzahl("tblVoltechRunID", "DBC0002"))
            ' Counts the written results of DBC0002 whose test definition meets the condition.
            Dim je = Function(bed As String) Sql("SELECT COUNT(*) FROM tblVoltechResults r JOIN tblVoltechTestID d ON d.TestID = r.TestID WHERE r.RunID LIKE 'DBC0002%' AND " & bed)
            ' RLS mit Minimum 91.5 in Block 1, mit 81.5 in Block 3 und 4 (zwei Definitionen mit gleichem Maximum)
            Assert.Equal({1L, 3L}, {je("d.MinLimit = 91.5"), je("d.MinLimit = 81.5")})
            ' RLP hat nur in Block 1 Grenzen, in Block 3 und 4 die Prüfart "-"; CTY in jedem Lauf, in Block 4 als Test 2
            Assert.Equal({1L, 4L}, {je("d.TestMnemonic = 'RLP'"), je("d.TestMnemonic = 'CTY'")})
            ' CTY ohne Grenzwertspalten hat eine leere Prüfart, kein NULL, das die Analyse nicht lesen kann
            Assert.Equal(0L, Sql("SELECT COUNT(*) FROM tblVoltechTestID WHERE TestMnemonic = 'CTY' AND CheckType IS NULL"))
            b.ToolStripButton1.PerformClick()
        End Sub

        <Fact>
        Public Sub Schreiben_legt_Geraet_Tests_Laeufe_Ergebnisse_an_und_doppelt_nichts()
            Dim b = Oeffnen()
            ' The sample with unit DBT0003 has five results in two blocks.
            Rufe(b, "Lesen", Datei("DBT0003"))
            Dim t = Bediene(b)
            b.TSLesenschreiben.PerformClick()
            Assert.Equal(5, Anzahl("tblVoltechRunID", "DBT0003"))
            ' vier Tests je Lauf; PHAS hat die Prüfart "-" und keine TestID
            Assert.Equal(20, Anzahl("tblVoltechResults", "DBT0003"))
            ' SN101 belongs to block 2, so its run carries block 2's operator.
            Assert.Equal("DBCop2", Sql("SELECT OperatorID FROM tblVoltechRunID WHERE TransformerSerialNo = 'SN101' AND RunID LIKE 'DBT0003%'"))
            ' The unit is stored once, with AT3600 in front of the unit ID.
            Assert.Equal(1L, Sql("SELECT COUNT(*) FROM tblVoltechATUnitID WHERE ATUnitID = 'AT3600DBT0003'"))
            ' A second write of the same file must find the runs and tests already there and add
            ' nothing.
            b.TSLesenschreiben.PerformClick()
            t.Stop()
            Assert.Equal(5, Anzahl("tblVoltechRunID", "DBT0003"))
            Assert.Equal(20, Anzahl("tblVoltechResults", "DBT0003"))
            ' beide Blöcke und das zweite Schreiben finden die Tests wieder, auch bei Grenzen wie 1.000E-03 und 2.5E-05
            Assert.Equal(1L, Sql("SELECT COUNT(*) FROM tblVoltechTestID WHERE TestMnemonic = 'LS' AND MaxLimit = 0 AND MinLimit BETWEEN 0.00099 AND 0.00101"))
            Assert.Equal(1L, Sql("SELECT COUNT(*) FROM tblVoltechTestID WHERE TestMnemonic = 'ILK' AND MaxLimit BETWEEN 0.000024 AND 0.000026"))
            b.ToolStripButton1.PerformClick()
        End Sub

        <Fact>
        Public Sub Rechtsklick_schreibt_einen_Block_mit_RunID_und_ResultID()
            Dim b = Oeffnen()
            Rufe(b, "Lesen", Datei("DBT0004", "15.10.2024"))
            b.Gitter3.CurrentCell = b.Gitter3.Item(1, 0)
            Rufe(b, "Gitter3_MouseClick", b.Gitter3, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
            ' Geräte-ID, Datum der Datei (JahrMonatTag), Uhrzeit der Zeile; ResultID hängt die Testnummer an
            Assert.Equal("DBT000420241015101531", Sql("SELECT RunID FROM tblVoltechRunID WHERE TransformerSerialNo = 'SN002' AND RunID LIKE 'DBT0004%'"))
            ' Test 4 appends "04", giving DBT00042024101510153104.
            Assert.Equal("DBT00042024101510153104", Sql("SELECT ResultID FROM tblVoltechResults WHERE TestNo = 4 AND RunID = 'DBT000420241015101531'"))
            ' Only the selected first block is written, and it has three results.
            Assert.Equal(3, Anzahl("tblVoltechRunID", "DBT0004"))
            b.ToolStripButton1.PerformClick()
        End Sub

        <Fact>
        Public Sub Grenzwerte_mit_Exponent_und_Pruefart_bei_Maximum_vor_Minimum()
            Dim b = Oeffnen()
            Dim p = Path.Combine(Path.GetTempPath(), "DBTgrenz.brimenix")
            ' In this file the Maximum column comes before Minimum; test 1 has both limits and
            ' test 2 only a minimum.
            File.WriteAllLines(p, {"Test Date: 01.02.2024", "Part #,P", "Batch #,B", "Operator,O", "Fixture ID,F",
                "Result #,Serial #,Time,Result,001 R,,,,002 C,,,",
                ",,,,Reading,Pass/Fail,Maximum,Minimum,Reading,Pass/Fail,Maximum,Minimum", ",,,,,,,,,,,",
                ",,,,,,1.5E+03,2.2E-1,,,,3.3E-12", "1,S1,09:00:00,PASS,1,PASS,,,1E-11,PASS,,"})
            Rufe(b, "Lesen", p)
            ' BlockLesen reads block 1 into Mtrafo.takt, whose entries are indexed by test number
            ' starting at 1.
            Rufe(b, "BlockLesen", 1)
            Dim t = DBConnect.Mtrafo.takt
            ' 1.5E+03 → 1500 and 2.2E-1 → 0.22; the missing maximum of test 2 reads as 0, and
            ' 3.3E-12 keeps its exponent.
            Assert.Equal({1500, 0.22, 0, 0.0000000000033}, {t(1).MaxLimit, t(1).MinLimit, t(2).MaxLimit, t(2).MinLimit})
            Assert.Equal({"DIFF", "MIN"}, {t(1).Checktyp, t(2).Checktyp})
            b.ToolStripButton1.PerformClick()
        End Sub

        <Fact>
        Public Sub Stop_beendet_nach_dem_laufenden_Block()
            Dim b = Oeffnen()
            Rufe(b, "Lesen", Datei("DBT0005"))
            ' Once the status shows that writing has begun, the handler presses Stop
            ' (ToolStripButton3) during the first block.
            AddHandler b.TSSL2.TextChanged, Sub() If b.TSSL1.Text = "Daten schreiben" Then b.ToolStripButton3.PerformClick()
            Dim t = Bediene(b)
            b.TSLesenschreiben.PerformClick()
            t.Stop()
            ' Three runs means block 1 was finished and block 2 was not started.
            Assert.Equal(3, Anzahl("tblVoltechRunID", "DBT0005"))
            ' danach zeigt ein Klick auf einen Block wieder dessen Tests
            Rufe(b, "Gitter3_CellClick", b.Gitter3, New DataGridViewCellEventArgs(1, 1))
            Assert.True(b.Gitter3.Enabled)
            b.ToolStripButton1.PerformClick()
        End Sub

        <Fact>
        Public Sub Verzeichnis_liest_und_schreibt_mehrere_Dateien()
            Dim b = Oeffnen()
            Dim ordner = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "DBTordner")).FullName
            Datei("DBT0006", , ordner)
            Datei("DBT0007", "16.03.2024", ordner)
            b.OpenFileDialog1.InitialDirectory = ordner
            ' Two quoted names in the file name box select both files at once.
            Dim t = Bediene(b, """DBT0006.brimenix"" ""DBT0007.brimenix""")
            b.TSBVerzeichnis.PerformClick()
            t.Stop()
            ' Each file writes its five runs under its own unit ID.
            Assert.Equal(5, Anzahl("tblVoltechRunID", "DBT0006"))
            Assert.Equal(5, Anzahl("tblVoltechRunID", "DBT0007"))
            b.ToolStripButton1.PerformClick()
        End Sub

        <Fact>
        Public Sub Zurueck_gibt_die_Knoepfe_des_Hauptfensters_frei()
            Dim b = Oeffnen()
            Dim m = DBConnect.My.MyProject.Forms.ATATIConnect
            ' While FrBrimenix is open, both main window buttons are disabled.
            Assert.False(m.TSATR.Enabled Or m.TSATRneu.Enabled)
            b.ToolStripButton1.PerformClick()
            Assert.True(m.TSATR.Enabled And m.TSATRneu.Enabled)
        End Sub
    End Class
End Namespace
