Imports System.Reflection

Namespace LiveTests
    ''' <summary>Eigener Serverordner und Einstellungen (serverpfad, Quelle=Server) für einen Test; bedient Dateidialoge und schließt Meldungen.</summary>
    Friend Class Live
        Implements IDisposable
        ''' <summary>
        ''' Shared settings file: the constructor appends a section to it and Dispose writes back
        ''' the text read beforehand, so each Live changes it only for its own lifetime.
        ''' </summary>
        Const Ini As String = "/usr/share/TALSAVEX/trafotester.ini"
        Const fl As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ''' <summary>
        ''' Field initializers run before the constructor body, so this snapshot is taken before the
        ''' [allgemein] section is appended.
        ''' </summary>
        ReadOnly alt As String = File.ReadAllText(Ini)
        ''' <summary>
        ''' A Windows Forms timer ticks only while a message loop runs, so it can answer a modal
        ''' file dialog or message box that blocks the test's own thread.
        ''' </summary>
        ReadOnly t As New Timer With {.Interval = 100}
        ''' <summary>
        ''' Eight hex digits of a new GUID make the folder unique per instance; the trailing slash
        ''' lets callers append file names by plain concatenation.
        ''' </summary>
        Public ReadOnly Ordner As String = Path.Combine(Path.GetTempPath, "live" & Guid.NewGuid.ToString("N").Substring(0, 8)) & "/"
        Public ReadOnly Meldungen As New List(Of String)
        ''' <summary>
        ''' Pending answer for one file dialog, set by Waehle and cleared by the tick that answers
        ''' it; datei Nothing selects the cancel button.
        ''' </summary>
        Dim dlg As FileDialog, datei As String

        Sub New()
            Directory.CreateDirectory(Ordner)
            File.AppendAllText(Ini, vbLf & "[allgemein]" & vbLf & "serverpfad=" & Ordner & vbLf & "Quelle=Server" & vbLf)
            AddHandler t.Tick, Sub()
                                   ' ToList copies the matches first, because closing a form
                                   ' changes Application.OpenForms during enumeration; the box's
                                   ' text is read from its private field before Close.
                                   For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "MessageBoxForm").ToList
                                       Meldungen.Add(CStr(m.GetType.GetField("msgbox_text", fl).GetValue(m)))
                                       m.Close()
                                   Next
                                   ' Waits until the dialog's internal form is visible, so the
                                   ' dialog is really shown, before typing the name and clicking;
                                   ' resetting dlg makes each Waehle answer exactly one dialog.
                                   If dlg IsNot Nothing AndAlso CType(GetType(FileDialog).GetField("form", fl).GetValue(dlg), Form).Visible Then
                                       CType(GetType(FileDialog).GetField("fileNameComboBox", fl).GetValue(dlg), ComboBox).Text = datei
                                       CType(GetType(FileDialog).GetField(If(datei Is Nothing, "cancelButton", "openSaveButton"), fl).GetValue(dlg), Button).PerformClick()
                                       dlg = Nothing
                                   End If
                               End Sub
            t.Start()
        End Sub

        ''' <summary>name Nothing: der Dialog wird abgebrochen.</summary>
        Sub Waehle(d As FileDialog, name As String)
            dlg = d : datei = name
        End Sub

        ''' <summary>Hauptfenster, "Live-Ergebnisse".</summary>
        Function Oeffne() As DBConnect.FRServer
            DBConnect.My.MyProject.Forms.ATATIConnect.Show()
            DBConnect.My.MyProject.Forms.ATATIConnect.TSATRneu.PerformClick()
            Return DBConnect.My.MyProject.Forms.FRServer
        End Function

        ''' <summary>Ergebnis eines Teils für Com1, wie es der Server-Ersatz liest; ls = Messwert;Pass des Tests LS.</summary>
        Sub Teil(serie As String, ls As String)
            ' Overwrites Com1.txt on each call; a Test line holds name, unit, lower and upper
            ' limit, value and result, as the LS limits and its PASS or FAIL show in the live
            ' grid.
            File.WriteAllText(Ordner & "Com1.txt", "Part=LIVE-TR1" & vbLf & "Batch=LB-01" & vbLf & "Operator=Lena" & vbLf & "SerialNo=" & serie & vbLf &
                "Test=R;Ohm;100;120;110.5;PASS;;" & vbLf & "Test=LS;H;0.001;0.002;" & ls & ";;" & vbLf & "Test=TR;;0.9;1.1;1.01;PASS;POS;PASS" & vbLf & "Test=R;Ohm;100;120;115.5;PASS;;" & vbLf)
        End Sub

        ''' <summary>
        ''' Invokes a private instance method by name; an unknown name makes GetMethod return
        ''' Nothing and the call fail, and exceptions thrown inside arrive wrapped in
        ''' TargetInvocationException.
        ''' </summary>
        Shared Function Rufe(f As Object, name As String, ParamArray args() As Object) As Object
            Return f.GetType.GetMethod(name, fl).Invoke(f, args)
        End Function

        Shared Sub Tick(f As DBConnect.FRServer)
            Rufe(f, "Timer1_Tick", f.Timer1, EventArgs.Empty)
        End Sub

        Sub Dispose() Implements IDisposable.Dispose
            ' The own timer is disposed first so no tick touches forms while they close;
            ' ATATIConnect stays open, then the settings text is restored and the folder deleted
            ' with its contents.
            t.Dispose()
            For Each x In Application.OpenForms.Cast(Of Form).Where(Function(o) o.Name <> "ATATIConnect").ToList
                x.Close()
            Next
            File.WriteAllText(Ini, alt)
            Directory.Delete(Ordner, True)
        End Sub
    End Class

    Public Class LiveTests
        <Fact>
        Public Sub Live_Ergebnisse_zweier_Teile_mit_Grenzen_Zaehlern_Quoten_und_Korrekturdatei()
            Using u As New Live
                ' Correction file named after the part in Com1.txt: channels 1 and 4 turn the
                ' first and fourth Test values, 110.5 and 115.5 Ohm, into the 18,74 °C and 39,90
                ' °C checked below.
                File.WriteAllText(u.Ordner & "LIVE-TR1.rtk", "[allg]" & vbLf & "Anzahl=2" & vbLf & "[K1]" & vbLf & "kanal=1" & vbLf & "Funk=Temperaturmessung Ni100" & vbLf & "[K2]" & vbLf & "kanal=4" & vbLf & "Funk=Temperaturmessung PT100" & vbLf)
                u.Teil("LSN001", "0.0015;PASS")
                Dim f = u.Oeffne()
                f.TSStart.PerformClick()
                Live.Tick(f)
                Assert.Equal({"LIVE-TR1", "LB-01", "Lena", "LSN001", "4"}, {0, 1, 2, 10, 11}.Select(Function(r) CStr(f.DG1(1, r).Value)))
                ' Loading the correction file shows a message box, which the Live timer closes and
                ' records.
                Assert.Contains("Die Korrekturfunktionen wurden geladen", u.Meldungen)
                ' Ni100- und PT100-Kanal zeigen Temperaturen, die anderen den Wert mit Einheit
                Assert.Equal({"18,74 °C", "1,500 mH", "1,010 ", "39,90 °C"}, Enumerable.Range(0, 4).Select(Function(r) CStr(f.DG2(4, r).Value)))
                ' Row 1 is the LS test: its limits 0.001 and 0.002 H appear as 1,000 and 2,000 mH.
                Assert.Equal({"1,000 mH", "2,000 mH", "PASS"}, {2, 3, 5}.Select(Function(c) CStr(f.DG2(c, 1).Value)))
                Assert.Equal("PASS", f.DG2(6, 2).Value)
                ' Second part: LS 0.0025 H lies above the upper limit 0.002 and is marked FAIL.
                u.Teil("LSN002", "0.0025;FAIL")
                Live.Tick(f)
                Live.Tick(f)
                Assert.Equal({"FAIL", "Schlecht", "LSN002"}, {CStr(f.DG2(5, 1).Value), f.TSText1.Text, CStr(f.DG1(1, 10).Value)})
                ' Rows 14 to 18 count two parts, one pass and one fail, so each quota is 1 of 2 =
                ' 50,00 %.
                Assert.Equal({"2", "1", "1", "50,00 %", "50,00 %"}, {14, 15, 16, 17, 18}.Select(Function(r) CStr(f.DG1(1, r).Value)))
                f.TSStop.PerformClick()
                Assert.False(f.Timer1.Enabled)
            End Using
        End Sub

        <Fact>
        Public Sub Pruefprogramm_in_den_Tester_laden_und_Test_starten()
            Using u As New Live
                File.WriteAllText(u.Ordner & "LIVE-P1.atp", "[Part]" & vbLf & "LIVE-P1" & vbLf)
                Dim f = u.Oeffne()
                f.TSCombo1.Text = "Com7"
                f.TSStart.PerformClick()
                Live.Tick(f)
                f.TSTest.PerformClick()
                ' Exactly one message, noprog, because no program was loaded yet.
                Assert.Equal({DBConnect.My.Resources.Resource1.noprog}, u.Meldungen)
                ' Armed before TSProgramm opens the dialog, which blocks until the timer clicks
                ' Open.
                u.Waehle(f.OpenFileDialog1, u.Ordner & "LIVE-P1.atp")
                f.TSProgramm.PerformClick()
                Assert.Equal(DBConnect.My.Resources.Resource1.programm & " LIVE-P1 " & DBConnect.My.Resources.Resource1.intester, f.TSL3.Text)
                f.TSTest.PerformClick()
                Assert.Single(u.Meldungen)
                ' abgebrochene Wahl lädt das zuvor gewählte Programm nicht noch einmal
                f.TSL3.Text = ""
                u.Waehle(f.OpenFileDialog1, Nothing)
                f.TSProgramm.PerformClick()
                Assert.Equal("", f.TSL3.Text)
                Assert.Equal("FEHLT   PROGRAM DOES NOT EXIST", f.LoadProgToAT("FEHLT"))
            End Using
        End Sub

        <Fact>
        Public Sub Scanner_Wahl_und_Bediener_Auftrag_Teil_je_Port()
            Using u As New Live
                Dim f = u.Oeffne()
                f.TSStart.PerformClick()
                ' ohne Eintrag gilt "keiner": der geschlossene Scanner-Port wird nicht gelesen
                Live.Tick(f)
                Assert.Equal("keiner", f.TSLabelScanner.Text)
                ' Calls the drop-down handler with TSUSB as the clicked item, the same event a
                ' menu click raises.
                Live.Rufe(f, "TScanner_DropDownItemClicked", f.TScanner, New ToolStripItemClickedEventArgs(f.TSUSB))
                f.TextBox1.Text = "SN-USB-7"
                Live.Tick(f)
                Assert.Equal({"USB", "Messung durchführen"}, {f.TSLabelScanner.Text, f.Label1.Text})
                f.ComboBox1.Text = "Olaf"
                f.TextBox2.Text = "AUF-9"
                ' Enter is raised directly on the KeyDown handler; the values it accepts are the
                ' ones Button1 brings back below.
                Live.Rufe(f, "TextBox2_KeyDown", f.TextBox2, New KeyEventArgs(Keys.Enter))
                f.TextBox3.Text = "TEIL-3"
                Live.Rufe(f, "TextBox3_KeyDown", f.TextBox3, New KeyEventArgs(Keys.Enter))
                f.TextBox2.Text = ""
                f.TextBox3.Text = ""
                f.Button1.PerformClick()
                Assert.Equal({"Olaf", "AUF-9", "TEIL-3"}, {f.ComboBox1.Text, f.TextBox2.Text, f.TextBox3.Text})
            End Using
        End Sub

        <Fact>
        Public Sub Korrekturdatei_laden_aendern_speichern()
            Using u As New Live
                File.WriteAllText(u.Ordner & "K.rtk", "[allg]" & vbLf & "Anzahl=1" & vbLf & "[K1]" & vbLf & "kanal=9" & vbLf & "Funk=Temperaturmessung PT1000" & vbLf & "min=20" & vbLf & "max=30" & vbLf)
                u.Oeffne()
                Dim k = DBConnect.My.MyProject.Forms.FrRKorr
                k.Show()
                u.Waehle(k.OpenFileDialog1, u.Ordner & "K.rtk")
                k.TSLaden.PerformClick()
                ' The fifth column, 0,00393, is not in the file, so the form fills it itself.
                Assert.Equal({"9", "Temperaturmessung PT1000", "20", "30", "0,00393"}, Enumerable.Range(0, 5).Select(Function(c) CStr(k.DGV1(c, 0).Value)))
                ' Laden abbrechen behält die geladene Datei
                Using t As New Timer With {.Interval = 100}
                    Dim fl = BindingFlags.NonPublic Or BindingFlags.Instance
                    AddHandler t.Tick, Sub() If CType(GetType(FileDialog).GetField("form", fl).GetValue(k.OpenFileDialog1), Form).Visible Then CType(GetType(FileDialog).GetField("cancelButton", fl).GetValue(k.OpenFileDialog1), Button).PerformClick()
                    t.Start()
                    k.TSLaden.PerformClick()
                End Using
                Assert.Equal("K.rtk", k.TextBox1.Text)
                k.DGV1(3, 0).Value = "35"
                ' Min geleert und eine neue Zeile nur mit Kanal: leere Zellen laden mit ihrem Vorgabewert
                Dim tippe = Sub(c As Integer, r As Integer, s As String)
                                ' Types through the editing control, so the grid runs its edit
                                ' start and end just as for a user.
                                k.DGV1.CurrentCell = k.DGV1(c, r)
                                k.DGV1.BeginEdit(False)
                                k.DGV1.EditingControl.Text = s
                                k.DGV1.EndEdit()
                            End Sub
                tippe(2, 0, "")
                tippe(0, 1, "5")
                k.TSÜber.PerformClick()
                Assert.Equal("35", DBConnect.inidatei.GetStringIni("K1", "max", "", 10, u.Ordner & "K.rtk"))
                Using k2 As New DBConnect.FrRKorr
                    ' The bare file name is found in the test folder, the serverpfad Live wrote to
                    ' the settings.
                    k2.RTKLaden("K.rtk")
                    Assert.Equal({"9", "Temperaturmessung PT1000", "0", "35", "0,00393", "5", Nothing, "0", "0", "0,00393"}, {0, 1}.SelectMany(Function(r) Enumerable.Range(0, 5).Select(Function(c) CStr(k2.DGV1(c, r).Value))))
                End Using
            End Using
        End Sub

        <Fact>
        Public Sub Pruefsumme_und_SI_Vorsatz()
            Dim f As New DBConnect.FRServer
            Dim b As Byte() = {35, 50, 49, 0}
            ' The expected checksums equal the byte sum modulo 256: 35+50+49 = 134, 200+100 = 300
            ' → 44; the result is also stored in the array's last byte.
            Assert.Equal(134, f.Checksum(b))
            Assert.Equal(134, b(3))
            Assert.Equal(44, f.Checksum(New Byte() {200, 100, 0}))
            ' SI prefixes scale the number: k by 1000, m by 0.001, u by 0.000001; a plain number
            ' stays as it is.
            Assert.Equal({4700.0F, 0.0022F, 15.0F, 0.0000033F}, {"4.7k", "2.2m", "15", "3.3u"}.Select(Function(s) CSng(Live.Rufe(f, "RExponent", s))))
            f.Dispose()
        End Sub

        <Fact>
        Public Sub Programmliste_liest_Teil_Grenzen_Polaritaet_und_Kundentext()
            Using u As New Live
                Dim f = u.Oeffne()
                Dim z As Integer, neu As Integer
                Dim zeilen = {"[Part]", "LIVE-P1", "x", "[Fixture]", "LFX1", "[Listing]", "R,VVN,1,100,120,P", "LS,VVN,1,1m,2m,P", "TR,AVN,1,0.9,1.1,POS,P", "CTY,X,1,5k,P", "[Custom Text]", "1", "2", "3", "Kunde"}
                For Each l In zeilen
                    ' Reflection copies a ByRef argument back into the argument array, so the
                    ' updated counter is read from a(1) after each call.
                    Dim a As Object() = {l, z}
                    neu += CInt(f.GetType.GetMethod("AuswertenE", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, a))
                    z = CInt(a(1))
                    If l = "CTY,X,1,5k,P" Then Assert.Equal(4, z)
                Next
                Assert.Equal(4, neu)
                Assert.Equal({"LIVE-P1", "LFX1", "Kunde"}, {DBConnect.Mtrafo.gd.Part, DBConnect.Mtrafo.gd.FixtureID, CStr(f.DG1(1, 21).Value)})
                Dim t = DBConnect.Mtrafo.takt
                ' Rounding to six places absorbs binary error from limits written with prefixes,
                ' e.g. 1m → 0.001; the one-limit CTY line gives only a max of 5000.
                Assert.Equal({100.0, 120.0, 0.001, 0.002, 0.9, 1.1, 5000.0}, {t(1).MinLimit, t(1).MaxLimit, t(2).MinLimit, t(2).MaxLimit, t(3).MinLimit, t(3).MaxLimit, t(4).MaxLimit}.Select(Function(v) Math.Round(v, 6)))
                Assert.Equal({"LS", "VVN", "POS"}, {t(2).Mnemonic, t(2).Checktyp, t(3).SollPol})
            End Using
        End Sub
    End Class
End Namespace
