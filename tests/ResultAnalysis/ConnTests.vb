Imports MySql.Data.MySqlClient
Imports ResultAnalysis2017
Imports Tests.ResultAnalysisTests

Namespace ConnTests
    ''' <summary>Connection profiles (FRVerbindung) and the licence dialog (FRSchutz, frmRegister).</summary>
    Public Class ConnTests
        ''' <summary>
        ''' Same shared settings file; tests that change it read its text first and write it back in
        ''' Finally.
        ''' </summary>
        Const Ini = "/usr/share/TALSAVEX/trafotester.ini"

        Function Wert(key As String) As String
            ' Reads one key of section allg in the settings file.
            Return GetStringIni("allg", key, "", 300, Ini)
        End Function

        ''' <summary>The server's connections of user trafo, this one included.</summary>
        Function Verbindungen() As Long
            Using c As New MySqlConnection(ConStr(1))
                c.Open()
                ' The count runs on its own connection, which the Using closes right after.
                Return CLng(New MySqlCommand("SELECT COUNT(*) FROM information_schema.processlist WHERE user = 'trafo'", c).ExecuteScalar())
            End Using
        End Function

        ''' <summary>Starts the program (settings, profiles), then opens the profiles dialog.</summary>
        Function Profile() As FRVerbindung
            ' Runs the program's startup so settings and profiles are loaded, then closes the main
            ' window and drops its messages, so only the dialog's messages are checked.
            Oeffnen().Close()
            Meldungen.Clear()
            Dim v As New FRVerbindung
            v.Show()
            Return v
        End Function

        ''' <summary>Answers the input box with text and closes message boxes.</summary>
        Function Antworte(text As String) As Timer
            Dim t = Melder()
            AddHandler t.Tick, Sub()
                                   ' Any open form with an accept button and a text box is taken
                                   ' as the input box: its first text box gets the answer and the
                                   ' accept button is clicked; ToList because that closes the
                                   ' form.
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.AcceptButton IsNot Nothing AndAlso x.Controls.OfType(Of TextBox).Any).ToList
                                       f.Controls.OfType(Of TextBox).First.Text = text
                                       f.AcceptButton.PerformClick()
                                   Next
                               End Sub
            Return t
        End Function

        <Fact> Public Sub ProfilZeigenBauenPruefenUndEndeSpeichert()
            Dim alt = File.ReadAllText(Ini)
            Try
                Dim v = Profile()
                ' Profile 1 as loaded at startup: source, server, database, login and password.
                Assert.Equal("MySQL localhost trafotester trafo trafo", String.Join(" ", v.CBQuelle1.Text, v.TBServer1.Text, v.TBDatabase1.Text, v.TBLogin1.Text, v.TBPassword1.Text))
                Assert.Equal("*", v.TBPassword1.PasswordChar)
                ' Choosing a server (a new connection brings no string) and a cancelled file choice keep the profile.
                Dim vorher = Wert("sql1") & " " & Wert("constr1")
                v.ServerAuswählenToolStripMenuItem.PerformClick()
                ' m closes message boxes meanwhile; ab waits for the file dialog's form to be
                ' visible, stops itself and cancels, so it acts on one dialog only.
                Dim m = Melder(), ab As New Timer With {.Interval = 150}
                AddHandler ab.Tick, Sub()
                                        Dim np = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                                        If Not CType(GetType(FileDialog).GetField("form", np).GetValue(v.OpenFileDialog1), Form).Visible Then Return
                                        ab.Stop()
                                        CType(GetType(FileDialog).GetField("cancelButton", np).GetValue(v.OpenFileDialog1), Button).PerformClick()
                                    End Sub
                ab.Start()
                ' TSDB blocks in the dialog until ab cancels it.
                v.TSDB.PerformClick()
                m.Stop()
                Assert.Equal(vorher & " localhost", Wert("sql1") & " " & Wert("constr1") & " " & v.TBServer1.Text)
                v.TBServer1.Text = "127.0.0.1"
                v.TSBSQLErzeugen.PerformClick()
                ' The shown string masks the password with five asterisks.
                Assert.Equal("Server=127.0.0.1;UID=trafo;Pwd=*****;database=trafotester", v.TBConstr1.Text)
                v.ToolStripButton1.PerformClick()
                ' Storing writes the real password into constr1, and the table check marks all
                ' five rows found.
                Assert.Equal("Server=127.0.0.1;UID=trafo;Pwd=trafo;database=trafotester", Wert("constr1"))
                Assert.All(Enumerable.Range(0, 5), Sub(i) Assert.Equal("gefunden", v.DG1(1, i).Value))
                ' Each check of the tables closes its connection again.
                Dim n = Verbindungen()
                ' Each round trip between the tabs checks the tables; if those connections stayed
                ' open, three rounds would add at least three.
                For i = 1 To 3
                    v.TabControl1.SelectedIndex = 1
                    v.TabControl1.SelectedIndex = 0
                Next
                Assert.InRange(Verbindungen() - n, 0, 1)
                ' A profile that fails to open: the tab change checks it, shows the error, stores nothing.
                v.TBPassword1.Text = "falsch"
                v.TSBSQLErzeugen.PerformClick()
                ' Catches the error box raised by the tab change.
                Dim t = Melder()
                v.TabControl1.SelectedIndex = 1
                v.TabControl1.SelectedIndex = 0
                t.Stop()
                ' Single also proves that exactly one message was shown.
                Assert.Contains("Access denied", Meldungen.Single)
                ' constr1 still holds the last stored, working string.
                Assert.Equal("Server=127.0.0.1;UID=trafo;Pwd=trafo;database=trafotester", Wert("constr1"))
                v.TabControl1.SelectedIndex = 2
                v.TSende.PerformClick()
                Assert.Equal("3", Wert("Aktuell"))
            Finally
                File.WriteAllText(Ini, alt)
            End Try
        End Sub

        <Fact> Public Sub NeueMySqlDatenbankHatFuenfTabellen()
            Dim v = Profile()
            Using c As New MySqlConnection(ConStr(1))
                c.Open()
                ' Removes a database left from an earlier run, so the creation below starts clean.
                Dim k As New MySqlCommand("DROP DATABASE IF EXISTS conn_neu", c)
                k.ExecuteNonQuery()
                ' The input box is answered with the new database's name while the menu command
                ' blocks.
                Dim t = Antworte("conn_neu")
                v.NeueMysqlDatenbankToolStripMenuItem.PerformClick()
                t.Stop()
                k.CommandText = "SELECT GROUP_CONCAT(table_name ORDER BY table_name) FROM information_schema.tables WHERE table_schema = 'conn_neu'"
                ' The five table names, sorted by GROUP_CONCAT, compared as one string.
                Assert.Equal("tblprogid,tblvoltechatunitid,tblvoltechresults,tblvoltechrunid,tblvoltechtestid", k.ExecuteScalar())
                Assert.Equal("Datenbank conn_neu erzeugt", Meldungen.Last)
                ' A name that exists already: the error shows, no success.
                t = Antworte("conn_neu")
                v.NeueMysqlDatenbankToolStripMenuItem.PerformClick()
                t.Stop()
                ' The second attempt with the same name ends in the server's error, not in the
                ' success text.
                Assert.Contains("database exists", Meldungen.Last)
                ' Drops the database so later runs start without it.
                k.CommandText = "DROP DATABASE conn_neu"
                k.ExecuteNonQuery()
            End Using
            v.Close()
        End Sub

        ''' <summary>At the start the window hides itself only when the four tables of results are there; TBLProgID is not one of them.</summary>
        <Fact> Public Sub StartfensterBleibtWennEineTabelleFehlt()
            Oeffnen().Close()
            Dim alt = File.ReadAllText(Ini), s = ConStr(1)
            Using c As New MySqlConnection(s)
                c.Open()
                ' Of the four tables of results, TBLVoltechATUnitID is left out; TblProgID is
                ' created but does not count.
                Dim k As New MySqlCommand("DROP DATABASE IF EXISTS conn_teil; CREATE DATABASE conn_teil; CREATE TABLE conn_teil.TblProgID(ID int); " &
                                          "CREATE TABLE conn_teil.TBLVoltechRunID(RunID int); CREATE TABLE conn_teil.TBLVoltechTestID(TestID int); CREATE TABLE conn_teil.TBLVoltechResults(ResultID int)", c)
                k.ExecuteNonQuery()
                Try
                    ' Points profile 1 at the partial database for this start only; Finally
                    ' restores the string and the flag.
                    ConStr(1) = s.Replace("database=trafotester", "database=conn_teil")
                    vbzkAuto = True
                    Dim v As New FRVerbindung
                    v.Show()
                    ' Pumps messages for two seconds, so a hide that follows the Show would have
                    ' happened before the check.
                    Dim bis = Now.AddSeconds(2)
                    Do While Now < bis
                        Application.DoEvents()
                    Loop
                    Assert.True(v.Visible)
                    ' Row 0 shows "--" instead of "gefunden".
                    Assert.Equal("--", v.DG1(1, 0).Value)
                    v.Close()
                Finally
                    ConStr(1) = s : vbzkAuto = False
                    File.WriteAllText(Ini, alt)
                    ' Drops the partial database after the settings are restored.
                    k.CommandText = "DROP DATABASE conn_teil"
                    k.ExecuteNonQuery()
                End Try
            End Using
        End Sub

        ''' <summary>Only inactive profiles may be other than MySQL: Access and SQL Server (OleDb) cannot open here.</summary>
        <Fact> Public Sub VerbindungszeichenkettenWerdenZerlegtUndGebaut()
            Oeffnen().Close()
            ' Clone copies the arrays, so assigning them back in Finally undoes every change to
            ' their elements.
            Dim alt = ConStr.Clone, ak = g.AktKonf, sq = g.SQL.Clone
            Try
                ' Even with a space before "=", integrated security is split into provider, SSPI,
                ' source and catalog, as checked next.
                ConStr(1) = "Provider=SQLOLEDB;Integrated Security =SSPI;Data Source=srv;Initial Catalog=db"
                ConStr(2) = "" : ConStr(3) = ""
                g.SQL(1) = 1 : g.SQL(2) = 1 : g.AktKonf = 2
                Dim v As New FRVerbindung
                v.Show()
                Assert.Equal("SQLOLEDB SSPI srv db", String.Join(" ", v.TBProvider1.Text, v.TBIntegrated1.Text, v.TBServer1.Text, v.TBDatabase1.Text))
                ' Access: the file goes under Data Source, with no Server key.
                v.CBQuelle2.SelectedIndex = 0
                v.TBProvider2.Text = "Microsoft.Jet.OLEDB.4.0" : v.TBDatabase2.Text = "/daten/result.mdb"
                v.TSBSQLErzeugen.PerformClick()
                ' Access strings keep the spaced "Provider =" and give the file as Data Source.
                Assert.Equal("Provider = Microsoft.Jet.OLEDB.4.0;Data Source=/daten/result.mdb", ConStr(2))
                v.CBQuelle2.SelectedIndex = 1
                v.TBProvider2.Text = "SQLOLEDB" : v.TBServer2.Text = "srv2" : v.TBLogin2.Text = "u" : v.TBPassword2.Text = "p" : v.TBDatabase2.Text = "db2"
                v.TSBSQLErzeugen.PerformClick()
                Assert.Equal("Provider = SQLOLEDB;Server=srv2;UID=u;Pwd=p;Initial Catalog =db2", ConStr(2))
                ' ConStr(2) keeps the password; only the text box shows it masked.
                Assert.Equal("Provider = SQLOLEDB;Server=srv2;UID=u;Pwd=*****;Initial Catalog =db2", v.TBConstr2.Text)
                v.TabControl1.SelectedIndex = 2
                v.TBServer2.Text = "" : v.TBDatabase2.Text = ""
                ' Storing from the third tab refills the emptied server and database fields by
                ' splitting the stored string again.
                v.ToolStripButton1.PerformClick()
                Assert.Equal("srv2 db2 u p", String.Join(" ", v.TBServer2.Text, v.TBDatabase2.Text, v.TBLogin2.Text, v.TBPassword2.Text))
                v.Close()
            Finally
                ConStr = alt : g.AktKonf = ak : g.SQL = sq
            End Try
        End Sub

        ''' <summary>As start() shows it once the trial is over; the stand-in refuses every key.</summary>
        <Fact> Public Sub LizenzdialogNachTestzeitVerweigertSchluessel()
            Dim alt = Olock
            Dim l As New sevSoft.sevLock("k") With {.UserMode = sevSoft.sevLock.sevLockUserMode.umCounter}
            ' Deleting this application ID's counter file makes the views and days shown below
            ' start at 1.
            File.Delete(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "trialcounter", "ConnLizenz.cnt"))
            l.AppId = "ConnLizenz"
            l.Expired = True
            Olock = l
            Try
                Dim s As New FRSchutz With {.oLock = l}
                s.Show()
                Assert.Equal("ConnLizenz 1 1 " & l.InstallDate, String.Join(" ", s.LBAppID.Text, s.LBNumofViews.Text, s.LBNumofDays.Text, s.LBFirstcall.Text))
                ' The ID code is built from "5", the C: volume ID and "2".
                Assert.Equal(CreateId("5" & l.VolumeID("C:") & "2"), s.TBIDCode.Text)
                Assert.Equal(GetLingu("prognotreg") & " " & GetLingu("testzeit"), s.lblStatus_5.Text & " " & s.lblStatus_6.Text)
                Dim key = Path.GetTempFileName
                Meldungen.Clear()
                ' Answers the key-file dialog with an empty temp file, which is refused with error
                ' 3.
                Dim t = Melder(s.OpenFileDialog1, key)
                s.cmdReadKeyFile.PerformClick()
                Assert.Equal(GetLingu("keyfehler") & vbNewLine & "ERROR:3", Meldungen.Last)
                Dim r As New Timer With {.Interval = 200}
                ' Waits for the register form, then enters a path that does not exist, confirms
                ' (refused with error 2) and closes the form.
                AddHandler r.Tick, Sub()
                                       Dim f = Application.OpenForms.OfType(Of frmRegister).FirstOrDefault
                                       If f Is Nothing Then Return
                                       r.Stop()
                                       f.TBKey.Text = key & ".fehlt"
                                       f.BTOK.PerformClick()
                                       f.BTAbbruch.PerformClick()
                                   End Sub
                r.Start()
                s.cmdRegister.PerformClick()
                t.Stop()
                Assert.Equal(GetLingu("keyfehler") & vbNewLine & "ERROR:2", Meldungen.Last)
                ' After both refusals the lock stays unregistered and the button keeps the
                ' progfrei text.
                Assert.False(l.IsRegistered)
                Assert.Equal(GetLingu("progfrei"), s.cmdRegister.Text)
                s.Close()
            Finally
                ' Restores the original lock for the other tests.
                Olock = alt
            End Try
        End Sub
    End Class
End Namespace
