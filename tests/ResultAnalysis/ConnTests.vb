Imports MySql.Data.MySqlClient
Imports ResultAnalysis2017
Imports Tests.ResultAnalysisTests

Namespace ConnTests
    ''' <summary>Connection profiles (FRVerbindung) and the licence dialog (FRSchutz, frmRegister).</summary>
    Public Class ConnTests
        Const Ini = "/usr/share/TALSAVEX/trafotester.ini"

        Function Wert(key As String) As String
            Return GetStringIni("allg", key, "", 300, Ini)
        End Function

        ''' <summary>Starts the program (settings, profiles), then opens the profiles dialog.</summary>
        Function Profile() As FRVerbindung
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
                Assert.Equal("MySQL localhost trafotester trafo trafo", String.Join(" ", v.CBQuelle1.Text, v.TBServer1.Text, v.TBDatabase1.Text, v.TBLogin1.Text, v.TBPassword1.Text))
                Assert.Equal("*", v.TBPassword1.PasswordChar)
                v.TBServer1.Text = "127.0.0.1"
                v.TSBSQLErzeugen.PerformClick()
                Assert.Equal("Server=127.0.0.1;UID=trafo;Pwd=*****;database=trafotester", v.TBConstr1.Text)
                v.ToolStripButton1.PerformClick()
                Assert.Equal("Server=127.0.0.1;UID=trafo;Pwd=trafo;database=trafotester", Wert("constr1"))
                Assert.All(Enumerable.Range(0, 5), Sub(i) Assert.Equal("gefunden", v.DG1(1, i).Value))
                ' A profile that fails to open: the tab change checks it, shows the error, stores nothing.
                v.TBPassword1.Text = "falsch"
                v.TSBSQLErzeugen.PerformClick()
                Dim t = Melder()
                v.TabControl1.SelectedIndex = 1
                v.TabControl1.SelectedIndex = 0
                t.Stop()
                Assert.Contains("Access denied", Meldungen.Single)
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
                Dim k As New MySqlCommand("DROP DATABASE IF EXISTS conn_neu", c)
                k.ExecuteNonQuery()
                Dim t = Antworte("conn_neu")
                v.NeueMysqlDatenbankToolStripMenuItem.PerformClick()
                t.Stop()
                k.CommandText = "SELECT GROUP_CONCAT(table_name ORDER BY table_name) FROM information_schema.tables WHERE table_schema = 'conn_neu'"
                Assert.Equal("tblprogid,tblvoltechatunitid,tblvoltechresults,tblvoltechrunid,tblvoltechtestid", k.ExecuteScalar())
                Assert.Equal("Datenbank conn_neu erzeugt", Meldungen.Last)
                k.CommandText = "DROP DATABASE conn_neu"
                k.ExecuteNonQuery()
            End Using
            v.Close()
        End Sub

        ''' <summary>Only inactive profiles may be other than MySQL: Access and SQL Server (OleDb) cannot open here.</summary>
        <Fact> Public Sub VerbindungszeichenkettenWerdenZerlegtUndGebaut()
            Oeffnen().Close()
            Dim alt = ConStr.Clone, ak = g.AktKonf, sq = g.SQL.Clone
            Try
                ConStr(1) = "Provider=SQLOLEDB;Integrated Security =SSPI;Data Source=srv;Initial Catalog=db"
                ConStr(2) = "" : ConStr(3) = ""
                g.SQL(1) = 1 : g.SQL(2) = 1 : g.AktKonf = 2
                Dim v As New FRVerbindung
                v.Show()
                Assert.Equal("SQLOLEDB SSPI srv db", String.Join(" ", v.TBProvider1.Text, v.TBIntegrated1.Text, v.TBServer1.Text, v.TBDatabase1.Text))
                v.TBProvider2.Text = "SQLOLEDB" : v.TBServer2.Text = "srv2" : v.TBLogin2.Text = "u" : v.TBPassword2.Text = "p" : v.TBDatabase2.Text = "db2"
                v.TSBSQLErzeugen.PerformClick()
                Assert.Equal("Provider = SQLOLEDB;Server=srv2;UID=u;Pwd=p;Initial Catalog =db2", ConStr(2))
                Assert.Equal("Provider = SQLOLEDB;Server=srv2;UID=u;Pwd=*****;Initial Catalog =db2", v.TBConstr2.Text)
                v.TabControl1.SelectedIndex = 2
                v.TBServer2.Text = "" : v.TBDatabase2.Text = ""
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
            File.Delete(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "trialcounter", "ConnLizenz.cnt"))
            l.AppId = "ConnLizenz"
            l.Expired = True
            Olock = l
            Try
                Dim s As New FRSchutz With {.oLock = l}
                s.Show()
                Assert.Equal("ConnLizenz 1 1 " & l.InstallDate, String.Join(" ", s.LBAppID.Text, s.LBNumofViews.Text, s.LBNumofDays.Text, s.LBFirstcall.Text))
                Assert.Equal(CreateId("5" & l.VolumeID("C:") & "2"), s.TBIDCode.Text)
                Assert.Equal(GetLingu("prognotreg") & " " & GetLingu("testzeit"), s.lblStatus_5.Text & " " & s.lblStatus_6.Text)
                Dim key = Path.GetTempFileName
                Meldungen.Clear()
                Dim t = Melder(s.OpenFileDialog1, key)
                s.cmdReadKeyFile.PerformClick()
                Assert.Equal(GetLingu("keyfehler") & vbNewLine & "ERROR:3", Meldungen.Last)
                Dim r As New Timer With {.Interval = 200}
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
                Assert.False(l.IsRegistered)
                Assert.Equal(GetLingu("progfrei"), s.cmdRegister.Text)
                s.Close()
            Finally
                Olock = alt
            End Try
        End Sub
    End Class
End Namespace
