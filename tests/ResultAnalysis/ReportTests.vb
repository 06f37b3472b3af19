Imports MySql.Data.MySqlClient
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports ResultAnalysis2017
Imports Tests.ResultAnalysisTests.Ra

Namespace ReportTests
    ''' <summary>PDF report, paths, analysis, info and help of ResultAnalysis on the runs of rpt_data.sql (all named RPT-...).</summary>
    Friend Module Rpt
        ''' <summary>
        ''' Folder of trafotester.ini and of the files the program reads and writes here: templates,
        ''' RSPrint.pdf, chart images and the help PDF.
        ''' </summary>
        Public Const Ordner = "/usr/share/TALSAVEX/"

        ''' <summary>Adds rows to the database (Oeffnen first clears all RPT-... rows with rpt_data.sql).</summary>
        Sub Daten(sql As String)
            Using c As New MySqlConnection(GetStringIni("allg", "constr1", "", 300, Ordner & "trafotester.ini"))
                c.Open()
                ' Callers pass several statements joined by ";" as one command; each call opens
                ' and closes its own connection.
                Call New MySqlCommand(sql, c).ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>Opens the program's main window (the default instance, which FRAnalyse reads) and assigns part teil.</summary>
        Function Oeffnen(Optional teil As String = "RPT-P") As Form1
            Daten(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ResultAnalysis", "rpt_data.sql")))
            ' The program's default Form1 instance, not a new one, because the summary above notes
            ' FRAnalyse reads it.
            Dim f = ResultAnalysis2017.My.MyProject.Forms.Form1
            f.Show()
            Waehle(f.CBTeil, teil)
            f.BTZuweis.PerformClick()
            Return f
        End Function

        ''' <summary>Runs a poppler tool (pdftotext -layout, pdfinfo) and returns what it prints.</summary>
        Function Pdf(datei As String, Optional tool As String = "pdftotext") As String
            ' With "-layout" and "-" pdftotext prints the page text, columns kept, to standard
            ' output; pdfinfo gets only the file. Reading to the end returns once the tool closes
            ' its output.
            Dim p = Process.Start(New ProcessStartInfo(tool, If(tool = "pdftotext", "-layout ", "") & datei & If(tool = "pdftotext", " -", "")) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return p.StandardOutput.ReadToEnd
        End Function

        ''' <summary>Once a dialog of type T shows, hands it to tun (the test's user).</summary>
        Function Im(Of T As Form)(tun As Action(Of T)) As Timer
            Dim tm As New Timer With {.Interval = 150}
            AddHandler tm.Tick, Sub()
                                    Dim d = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible)
                                    ' The timer is stopped before tun runs, so tun gets the dialog
                                    ' only once. A WinForms timer ticks through the message loop,
                                    ' so it also fires while a modal dialog is open.
                                    If d IsNot Nothing Then tm.Stop() : tun(d)
                                End Sub
            tm.Start()
            Return tm
        End Function
    End Module

    Public Class ReportTests
        <Fact> Public Sub PdfBerichtHochUndQuerNachVorlage()
            Dim ziel = Path.GetTempPath & "rpt_bericht.pdf", s = ResultAnalysis2017.My.MySettings.Default
            ' Melder without a dialog only closes message boxes and collects their texts in
            ' Meldungen.
            Dim f = Oeffnen(), t = Melder()
            s.Vorlage = "Vorlage1.mk3"
            f.TSBPdf.PerformClick()
            ' A template named without a folder gives this message instead of a report.
            Assert.Equal("Keine gültige Vorlage vorhanden", Meldungen.Last)
            s.Vorlage = Ordner & "Vorlage1.mk3"
            s.Ziel = ziel
            f.TSBPdf.PerformClick()
            Dim text = Pdf(ziel)
            For Each k In {"Part: RPT-P", "Datum: 10-05-2024", "Anzahl: 6", "Pass: 5", "Fail: 1", "001 R +Ohm", "002 LS +mH", "Max +1,1000"}
                Assert.Matches(k, text)
            Next
            ' Run 6 is the one fail run: its R reading 5,6000 lies outside the limits of test 001,
            ' while LS 0,9500 passes.
            Assert.Matches("\n *6 +FAIL +5,6000 +FAIL +0,9500 +PASS", text)
            ' pdfinfo gives the page size in points: 595 x 842 is A4 upright, and TSBPdfquer
            ' writes the same file in landscape, 842 x 595.
            Assert.Contains("595 x 842", Pdf(ziel, "pdfinfo"))
            f.TSBPdfquer.PerformClick()
            Assert.Contains("842 x 595", Pdf(ziel, "pdfinfo"))
            ' 18 tests and 75 runs in portrait: three blocks of up to 8 tests, each on two pages (70 runs fit on one).
            Daten("INSERT INTO tblVoltechTestID VALUES " & String.Join(",", Enumerable.Range(1, 18).Select(Function(j) $"('RPT-V{j}','R','Ohm','R',4.5,5.5)")) &
                    "; INSERT INTO tblVoltechRunID VALUES " & String.Join(",", Enumerable.Range(1, 75).Select(Function(r) $"('RPT-V{r}','2024-06-01 08:00:00','2024-06-01 08:00:00','RPT-AT','RPT-V','RPT-F','RPT-Olga','N','RPT-B','PASS',0)")) &
                    "; INSERT INTO tblVoltechResults VALUES " & String.Join(",", From r In Enumerable.Range(1, 75), j In Enumerable.Range(1, 18) Select $"('RPT-V{r}-{j}','RPT-V{r}','RPT-V{j}',{j},'','','',5,'0','PASS')"))
            ' Btteil clears the part choice so that RPT-V can be assigned instead of RPT-P.
            f.Btteil.PerformClick()
            Waehle(f.CBTeil, "RPT-V")
            f.BTZuweis.PerformClick()
            f.TSBPdf.PerformClick()
            ' The RPT-V rows are deleted right after printing, before the checks, so a failing
            ' assert leaves none behind.
            Daten("DELETE FROM tblVoltechResults WHERE RunID LIKE 'RPT-V%'; DELETE FROM tblVoltechRunID WHERE RunID LIKE 'RPT-V%'; DELETE FROM tblVoltechTestID WHERE TestID LIKE 'RPT-V%'")
            text = Pdf(ziel)
            Assert.Matches("Pages: +6\n", Pdf(ziel, "pdfinfo"))
            ' 6 pages = 3 blocks × 2. Run 1 heads the first page of each block and run 71 the
            ' second, hence 3 and 3. Test 018 is only in the last block of 2 tests, whose header
            ' shows on both its pages, hence 2.
            Assert.Equal("3 3 2", System.Text.RegularExpressions.Regex.Matches(text, "(?m)^ *1 +PASS +5,0000").Count & " " & System.Text.RegularExpressions.Regex.Matches(text, "(?m)^ *71 +PASS +5,0000").Count & " " & System.Text.RegularExpressions.Regex.Matches(text, "018 R").Count)
            t.Stop()
            f.Close()
        End Sub

        <Fact> Public Sub PfadeOkSpeichertAbbruchVerwirft()
            Dim f = Oeffnen(), s = ResultAnalysis2017.My.MySettings.Default
            s.Vorlage = "\a\alt.mk3"
            Dim ziel = s.Ziel
            ' Armed before the click, since the check right after Klick expects the dialog to be
            ' answered already.
            Im(Of FRPfade)(Sub(d)
                               d.TBVorlage.Text = "\b\neu.mk3"
                               d.TSBOK.PerformClick()
                           End Sub)
            Klick(f.LBVorlage)
            Assert.Equal("\b\neu.mk3 \b\neu.mk3", s.Vorlage & " " & f.TBVorlage.Text)
            Im(Of FRPfade)(Sub(d)
                               d.TBZiel.Text = "\c\weg.pdf"
                               d.TSBAbbruch.PerformClick()
                           End Sub)
            Klick(f.LBZiel)
            ' Cancel leaves both the setting and the main window's text at the value read before
            ' the dialog.
            Assert.Equal(ziel & " " & ziel, s.Ziel & " " & f.TBZiel.Text)
            f.Close()
        End Sub

        <Fact> Public Sub AnalyseZeigtJeTestDiagrammeUndKennzahlen()
            ' The test writes franzeige keys, so the ini text is kept here and written back in
            ' Finally.
            Dim ini = File.ReadAllText(Ordner & "trafotester.ini")
            ' Bericht.mk3 is copied from the project folder, four levels above the test binaries,
            ' into Ordner.
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "ResultAnalysis2017", "Bericht.mk3"), Ordner & "Bericht.mk3", True)
            Dim f = Oeffnen(), t = Melder()
            Meldungen.Clear()
            Try
                Klick(f.DGTest, 0)
                Klick(f.DGTest, 1)
                f.TSBAnalyse.PerformClick()
                Dim w = Application.OpenForms.OfType(Of FRAnalyse).ToArray
                ' The message texts are joined onto the count, so a failure shows any message the
                ' program gave.
                Assert.Equal("2", w.Length & String.Join("|", Meldungen))
                ' Pass runs only (the window's start choice): R 5,0 5,2 4,8 5,1 4,9 in 4,5..5,5; LS 1,00..1,08 mH in 0,9..1,1.
                Assert.Equal("5,000 0,025 158,114 mOhm 4,800 5,200 1,054 1,054 0,5270 0,5270 1,0541", Zahlen(w(0)))
                ' Same order; Cpk 0,632 is below Cp 1,054 because the LS mean is off the centre of
                ' its limits.
                Assert.EndsWith("1,054 0,632 0,3162 0,7379 0,6537", Zahlen(w(1)))
                ' Median of the pass runs, then of all six (mean of the two middle ones).
                Assert.Equal("5,000", w(0).TB1Med.Text)
                w(0).TSCgutschlecht.SelectedIndex = 0
                ' Index 0 takes all six runs: sorted 4,8 4,9 5,0 5,1 5,2 5,6, middle two 5,0 and
                ' 5,1.
                Assert.Equal("Anzahl: 6 5,050", w(0).TSsl1.Text & " " & w(0).TB1Med.Text)
                w(0).KAchse1.SelectedIndex = 1
                Assert.Equal("Resultate --> [Ohm]", w(0).TCH11.Axis.Bottom.Title.Caption)
                w(0).KAchse1.SelectedIndex = 0
                w(0).TBTol1.Text = "20"
                ' The Enter handler is called directly with no sender; with the axis in percent
                ' deviation, a 20 % tolerance sets the bottom axis to -20.
                w(0).GetType.GetMethod("TBTol1_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w(0), {Nothing, New KeyEventArgs(Keys.Enter)})
                Assert.Equal(-20.0, w(0).TCH11.Axis.Bottom.Minimum)
                ' Fail runs only: the histogram counts the one fail run (within the 20 %), as the value chart does.
                w(0).TSCgutschlecht.SelectedIndex = 2
                Assert.Equal("Anzahl: 1 1", w(0).TSsl1.Text & " " & Balken(w(0).TCH11))
                w(0).TSCgutschlecht.SelectedIndex = 0
                w(0).TSMToleranz.PerformClick()
                ' Limits 4,5..5,5 around 5,0 are ±10 %, which TSMToleranz puts back.
                Assert.Equal("10,00", w(0).TBTol1.Text)
                w(0).Misoll1.SelectedIndex = 3
                w(0).AuswahlSpeichernToolStripMenuItem.PerformClick()
                ' Saving writes tolerance, nominal choice and x-axis title to the ini section
                ' franzeige.
                Assert.Equal("10,00|" & w(0).Misoll1.Text & "|Abweichung in %", String.Join("|", {"toleranz1", "misoll", "xachse"}.Select(Function(k) GetStringIni("franzeige", k, "", 30, Ordner & "trafotester.ini"))))
                ' The old RSPrint.pdf is deleted, so the text read below comes from this print.
                File.Delete(Ordner & "RSPrint.pdf")
                w(0).TSBDrucken.PerformClick()
                Assert.True(w(0).Visible)
                Dim text = Pdf(Ordner & "RSPrint.pdf")
                Assert.Contains("Analyse: R - ", text)
                ' All six runs are chosen again: 30,6 / 6 = 5,1.
                Assert.Contains("Mittelwert: 5,1 Ohm", text)
                Assert.True(File.Exists(Ordner & "Chart1.jpeg") And File.Exists(Ordner & "Chart2.jpeg"))
                For Each fx In w
                    fx.Close()
                Next
                ' The saved view comes back in the next window, also a saved "fail runs only" (-1).
                WriteStringIni("franzeige", "gutschlecht", "-1", Ordner & "trafotester.ini")
                f.TSBAnalyse.PerformClick()
                w = Application.OpenForms.OfType(Of FRAnalyse).ToArray
                ' Tolerance 10,00, nominal choice 3 and axis 0 come back as saved, and the saved
                ' -1 selects index 2, fail runs only.
                Assert.Equal("10,00 3 0 2", w(0).TBTol1.Text & " " & w(0).Misoll1.SelectedIndex & " " & w(0).KAchse1.SelectedIndex & " " & w(0).TSCgutschlecht.SelectedIndex)
            Finally
                t.Stop()
                For Each fx In Application.OpenForms.OfType(Of FRAnalyse).ToList
                    fx.Close()
                Next
                f.Close()
                File.WriteAllText(Ordner & "trafotester.ini", ini)
            End Try
        End Sub

        Function Zahlen(w As FRAnalyse) As String
            ' Trimmed texts in the fixed order that the expected strings in the tests use.
            Return String.Join(" ", {w.TB1Mitt, w.TB1Var, w.TB1Std, w.TB1stdEh, w.TB1min, w.TB1max, w.TB1Cp, w.TB1Cpk, w.TB1Cpo, w.TB1Cpu, w.TB1Cpm}.Select(Function(b) b.Text.Trim))
        End Function

        ''' <summary>The number of results the histogram (series 0 of the chart) counts.</summary>
        Function Balken(c As AxTeeChart.AxTChart) As Double
            ' The private Y list of series 0 holds the bar heights, so their sum is the number of
            ' results counted.
            Return CType(GetType(AxTeeChart.Series).GetField("Y", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(c.Series(0)), List(Of Double)).Sum
        End Function

        ''' <summary>Assigns part teil (added by Daten) and opens the analysis of its first test.</summary>
        Function Analyse(f As Form1, teil As String) As FRAnalyse
            f.Btteil.PerformClick()
            Waehle(f.CBTeil, teil)
            f.BTZuweis.PerformClick()
            Klick(f.DGTest, 0)
            f.TSBAnalyse.PerformClick()
            ' Single fails unless exactly one analysis window is open.
            Return Application.OpenForms.OfType(Of FRAnalyse).Single
        End Function

        <Fact> Public Sub AnalyseEinesTestsMitSollwertNull()
            Dim ini = File.ReadAllText(Ordner & "trafotester.ini")
            ' Written before the window opens, so the window starts with tolerance 7.
            WriteStringIni("franzeige", "toleranz1", "7", Ordner & "trafotester.ini")
            Dim f = Oeffnen(), t = Melder()
            Try
                ' Limits -0,5..0,5 (nominal 0), readings -0,1 and 0,1 (mean 0).
                Daten("INSERT INTO tblVoltechTestID VALUES ('RPT-T4','R','Ohm','R',-0.5,0.5);" &
                      "INSERT INTO tblVoltechRunID VALUES ('RPT-N1','2024-05-12 08:00:00','2024-05-12 08:00:00','RPT-AT','RPT-N','RPT-F','RPT-Olga','N8','RPT-B','PASS',0)," &
                      "('RPT-N2','2024-05-12 09:00:00','2024-05-12 09:00:00','RPT-AT','RPT-N','RPT-F','RPT-Olga','N9','RPT-B','PASS',0);" &
                      "INSERT INTO tblVoltechResults VALUES ('RPT-N1-1','RPT-N1','RPT-T4',1,'','','',-0.1,'0','PASS'),('RPT-N2-1','RPT-N2','RPT-T4',1,'','','',0.1,'0','PASS')")
                Dim w = Analyse(f, "RPT-N")
                ' The user's tolerance stays.
                Assert.Equal("7", w.TBTol1.Text)
                ' Measured values around the mean 0, then around the nominal 0: the window answers.
                w.KAchse1.SelectedIndex = 1
                w.Misoll1.SelectedIndex = 2
                Assert.Equal("Anzahl: 2 7", w.TSsl1.Text & " " & w.TBTol1.Text)
                w.TSMToleranz.PerformClick()
                ' With nominal 0, TSMToleranz leaves the user's 7 in place.
                Assert.Equal("7", w.TBTol1.Text)
                w.Close()
            Finally
                t.Stop()
                f.Close()
                File.WriteAllText(Ordner & "trafotester.ini", ini)
                ' Removes the rows this test added, whatever the outcome.
                Daten("DELETE FROM tblVoltechResults WHERE RunID LIKE 'RPT-N%'; DELETE FROM tblVoltechRunID WHERE RunID LIKE 'RPT-N%'; DELETE FROM tblVoltechTestID WHERE TestID = 'RPT-T4'")
            End Try
        End Sub

        <Fact> Public Sub AnalyseVonMehrAls64000Ergebnissen()
            Dim f = Oeffnen(), t = Melder()
            Try
                Daten("INSERT INTO tblVoltechRunID VALUES ('RPT-G1','2024-05-13 08:00:00','2024-05-13 08:00:00','RPT-AT','RPT-G','RPT-F','RPT-Olga','N10','RPT-B','PASS',0);" &
                      "INSERT INTO tblVoltechResults SELECT CONCAT('RPT-G-',seq),'RPT-G1','RPT-T1',1,'','','',4.8+(seq MOD 5)/10,'0','PASS' FROM seq_1_to_64001")
                Dim w = Analyse(f, "RPT-G")
                ' Both the count and the histogram sum must reach 64001, so no result past 64000
                ' is dropped.
                Assert.Equal("Anzahl: 64001 64001", w.TSsl1.Text & " " & Balken(w.TCH11))
                w.Close()
            Finally
                t.Stop()
                f.Close()
                Daten("DELETE FROM tblVoltechResults WHERE RunID = 'RPT-G1'; DELETE FROM tblVoltechRunID WHERE RunID = 'RPT-G1'")
            End Try
        End Sub

        <Fact> Public Sub AnalyseEinesTestsOhneErgebnisseMeldetEs()
            Dim f = Oeffnen(), t = Melder()
            ' The row clicked under RPT-P does not carry over once RPT-Q is assigned, so the
            ' analysis finds no test chosen.
            Klick(f.DGTest, 0)
            f.Btteil.PerformClick()
            Waehle(f.CBTeil, "RPT-Q")
            f.BTZuweis.PerformClick()
            f.TSBAnalyse.PerformClick()
            t.Stop()
            Assert.Equal("Bitte mindestens einen Test wählen", Meldungen.Last)
            For Each fx In Application.OpenForms.OfType(Of FRAnalyse).ToList
                fx.Close()
            Next
            f.Close()
        End Sub

        <Fact> Public Sub InfoUndMk3Hilfe()
            Dim f = Oeffnen(), info = ""
            Im(Of FrInfo)(Sub(d)
                              info = d.LBInfo.Text
                              d.Close()
                          End Sub)
            f.InfoToolStripMenuItem.PerformClick()
            ' The info text starts with the program name, then a line with its version.
            Assert.Matches("^ResultAnalysis2017\r?\nVersion \d", info)
            File.Delete(Ordner & "MK3_Seitenbeschreibungssprache.pdf")
            Dim t = Melder()
            f.MK3HelpToolStripMenuItem.PerformClick()
            t.Stop()
            ' With the file deleted first, the help must write the embedded PDF out again, byte
            ' for byte.
            Assert.Equal(ResultAnalysis2017.My.Resources.MK3_Seitenbeschreibungssprache, File.ReadAllBytes(Ordner & "MK3_Seitenbeschreibungssprache.pdf"))
            Assert.True(f.Visible)
            f.Close()
        End Sub
    End Class

    ''' <summary>The rules the report and analysis jobs rest on.</summary>
    Public Class ReportRegelTests
        <Fact> Public Sub StandartabwTeiltDurchNMinusEins()
            Dim w As New FRAnalyse, m = GetType(FRAnalyse).GetMethod("standardabw", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            ' Arguments: values, count, then std, variance and mean, filled ByRef through the
            ' Invoke array. 2, 4, 6: mean 4, squares 4 + 0 + 4 = 8, divided by 3 - 1 gives
            ' variance 4, std 2.
            Dim a() As Object = {New Single() {2, 4, 6}, 3.0F, 0.0F, 0.0F, 0.0}
            m.Invoke(w, a)
            Assert.Equal("2 4 4", String.Join(" ", a(2), a(3), a(4)))
            a = {New Single() {7}, 1.0F, 5.0F, 5.0F, 9.0}
            m.Invoke(w, a)
            ' A single value gives std and variance 0 and overwrites the 5s passed in; the mean is
            ' 7.
            Assert.Equal("0 0 7", String.Join(" ", a(2), a(3), a(4)))
            w.Dispose()
        End Sub

        <Fact> Public Sub FeldSetztKennzahlenUndKopfdatenEin()
            Rsg.Test = 2
            Grw(2).Mittw = 5.25 : Grw(2).Eh = "Ohm" : Grw(2).CPk = 1.5F : g.PartID = "RPT-X"
            ' Rsg.Test selects entry 2 of Grw. The mean carries its unit, the name case does not
            ' matter, and an unknown field stays as it is.
            Assert.Equal("5,25 Ohm|1,5|RPT-X|<<UNBEKANNT>>", String.Join("|", {"<<MEAN>>", "<<cpk>>", "<<PARTID>>", "<<UNBEKANNT>>"}.Select(AddressOf Feld)))
        End Sub

        <Fact> Public Sub Mk3VorlageBefehleUndFelder()
            ' PdfSharp needs a font resolver; one is set only when none is set yet.
            If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FontResolver = New WindowsFontResolver
            Dim d = Path.GetTempPath
            File.WriteAllText(d & "rpt_teil.mk3", "[fontsize=30]" & vbCrLf & "[fontbold=1]" & vbCrLf)
            File.WriteAllText(d & "rpt.mk3", String.Join(vbCrLf, "[color=Red]", "[fontname=Arial]", "[file=rpt_teil.mk3]", "[rechteck=20,30,10,5]",
                                                          "50,>5,Teil <<PARTID>> von <<UNITID>>!", "[bild=fehlt.jpeg,10,10]", "", "[fontsize=60]"))
            ' Templates and included files are named without a folder; MK3pfad points to the temp
            ' folder they were written to.
            g.PartID = "RPT-X" : g.UnitID = "U7" : g.MK3pfad = d
            Dim t = Melder()
            Dim doc As New PdfDocument
            Gfx = XGraphics.FromPdfPage(doc.AddPage, XGraphicsUnit.Millimeter)
            MPDFprint.PDFLesmaske("rpt.mk3")
            t.Stop()
            Assert.Equal("10 1 255 0 Teil RPT-X von U7! 40", String.Join(" ", PD.FontSize, PD.FontBold, PD.Color.R, PD.Color.G, PD.T, PD.AY))
            ' A missing image gives a message while the template is still read to its end.
            Assert.EndsWith("fehlt.jpeg nicht vorhanden", Meldungen.Last)
            ' Offsets: ">n" adds n to the position, "<n" takes it off; endtext draws the text after "=".
            File.WriteAllText(d & "rpt_rel.mk3", String.Join(vbCrLf, "[rechteck=20,30,10,5]", "[rechteck=<12,>15,10,5]", "[linie=>15,>5,>10,>0]", "<17,<10,", "[endtext=Ende gut]"))
            MPDFprint.PDFLesmaske("rpt_rel.mk3")
            Assert.Equal("26 50", PD.AX & " " & PD.AY)
            doc.Save(d & "rpt.pdf")
            ' The text drawn by endtext ends up in the saved PDF.
            Assert.Contains("Ende gut", Pdf(d & "rpt.pdf"))
        End Sub
    End Class
End Namespace
