' Maintains three numbered database connection profiles, held in the shared ConStr strings and
' g.SQL source types, with g.AktKonf naming the active one. VerbZeiKetAnzeigen splits each stored
' string at ";" and "=" into the tab's text boxes, then Tabelleanzeigen connects with the active
' profile, marks which of five expected tables exist, sums their bits into gefunden and writes all
' three profiles to the INI file. ErstelleSQL builds a new string back from the boxes, and the
' menu handlers either pick an Access file or create a MySQL or SQL Server database with the same
' five tables. Load may start a timer that closes the form once the required tables are present.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Public Class FRVerbindung
    ''' <summary>
    ''' Bit sum from the most recent successful table scan; reset to 0 at each scan, left unchanged
    ''' when the connection fails.
    ''' </summary>
    Private gefunden As Integer
    ''' <summary>
    ''' False until the first VerbZeiKetAnzeigen has finished, so tab changes raised while the form
    ''' is being filled do not start extra scans.
    ''' </summary>
    Private gestartet As Boolean
    ''' <summary>
    ''' VerbZeiKetAnzeigen ends with the table scan, so gefunden is current by the time the
    ''' automatic check below reads it.
    ''' </summary>
    Private Sub FRVerbindung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        VerbZeiKetAnzeigen()
        If vbzkAuto Then
            ' gefunden adds one bit per table found (results 1, ATUnitID 2, RunID 4, TestID 8,
            ' ProgID 16). The form hides itself once the first four tables are all there; TBLProgID
            ' is not needed for that.
            If (gefunden And 15) = 15 Then Timer1.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' The timer is switched off first so the close runs only once per start.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        'Hier nur das Fenster verstecken
        Timer1.Enabled = False
        ' Close on a dialog only hides it, so the instance and its field values remain for the next
        ' Show.
        Me.Close()

    End Sub

    Public Sub VerbZeiKetAnzeigen()
        ' Tabs are zero-based and profiles one-based, so g.AktKonf must lie between 1 and the tab
        ' count.
        TabControl1.SelectedTab = TabControl1.TabPages(g.AktKonf - 1)
        ' Setting SelectedIndex raises the CBQuelle handlers, which write the same value back into
        ' g.SQL.
        CBQuelle1.SelectedIndex = g.SQL(1)
        CBQuelle2.SelectedIndex = g.SQL(2)
        CBQuelle3.SelectedIndex = g.SQL(3)
        ' VB string comparison treats Nothing like "", so a missing or empty string takes the Else
        ' branch and blanks the fields.
        If ConStr(1) > "" Then
            ' A trailing ";" yields an empty segment whose key matches no case, so vbz1(1) is not
            ' read for it.
            Dim vbz() As String = ConStr(1).Split(";")
            For j = 0 To vbz.Length - 1
                Dim vbz1() As String = vbz(j).Split("=")
                ' Keys are matched case-insensitively after trimming, but values are taken as
                ' written, including any leading spaces.
                Select Case vbz1(0).Trim.ToLower
                    Case "provider"
                        TBProvider1.Text = vbz1(1)
                    Case "integrated security"
                        TBIntegrated1.Text = vbz1(1)
                    Case "pwd"
                        TBPassword1.Text = vbz1(1)
                    Case "persist security info"
                        TBSecurity1.Text = vbz1(1)
                    Case "user id", "uid"
                        TBLogin1.Text = vbz1(1)
                    Case "data source"
                        ' g.SQL(1) is converted to Boolean, so source type 0 puts Data Source into
                        ' the database box (the file path) and any other type into the server box.
                        If (g.SQL(1)) Then
                            TBServer1.Text = vbz1(1)
                        Else
                            TBDatabase1.Text = vbz1(1)
                        End If

                    Case "database"
                        TBDatabase1.Text = vbz1(1)
                    Case "initial catalog"
                        TBDatabase1.Text = vbz1(1)
                    Case "initial file name"
                        TBDatabase1.Text = vbz1(1)
                    ' A string such as "Server=srv;Database=db" fills TBServer1 with "srv" and
                    ' TBDatabase1 with "db".
                    Case "server spn", "server"
                        TBServer1.Text = vbz1(1)
                    Case "driver"
                        TBDriver.Text = vbz1(1)
                End Select
            Next j
        Else
            TBProvider1.Text = ""
            TBServer1.Text = ""
            TBDatabase1.Text = ""
            TBLogin1.Text = ""
            TBPassword1.Text = ""
        End If

        If ConStr(2) > "" Then
            Dim vbz() As String = ConStr(2).Split(";")
            For j = 0 To vbz.Length - 1
                Dim vbz1() As String = vbz(j).Split("=")
                Select Case vbz1(0).Trim.ToLower
                    Case "provider"
                        TBProvider2.Text = vbz1(1)
                    Case "integrated security"
                        TBIntegrated2.Text = vbz1(1)
                    Case "pwd"
                        TBPassword2.Text = vbz1(1)
                    Case "persist security info"
                        TBSecurity2.Text = vbz1(1)
                    Case "user id", "uid"
                        TBLogin2.Text = vbz1(1)
                    Case "initial catalog"
                        TBDatabase2.Text = vbz1(1)
                    Case "data source"
                        If (g.SQL(2)) Then
                            TBServer2.Text = vbz1(1)
                        Else
                            TBDatabase2.Text = vbz1(1)
                        End If
                    ' The key is recognised but its value is not shown for this profile.
                    Case "initial file name"

                    Case "server"
                        TBServer2.Text = vbz1(1)
                End Select
            Next j
        Else
            TBProvider2.Text = ""
            TBServer2.Text = ""
            TBDatabase2.Text = ""
            TBLogin2.Text = ""
            TBPassword2.Text = ""
        End If
        If ConStr(3) > "" Then
            Dim vbz() As String = ConStr(3).Split(";")
            For j = 0 To vbz.Length - 1
                Dim vbz1() As String = vbz(j).Split("=")
                Select Case vbz1(0).Trim.ToLower
                    Case "provider"
                        TBProvider3.Text = vbz1(1)
                    Case "integrated security"
                        TBIntegrated3.Text = vbz1(1)
                    Case "pwd"
                        TBPassword3.Text = vbz1(1)
                    Case "persist security info"
                        TBSecurity3.Text = vbz1(1)
                    ' Only "uid" fills the login here; a "user id" key is ignored for the third
                    ' profile.
                    Case "uid"
                        TBLogin3.Text = vbz1(1)
                    Case "initial catalog"
                        TBDatabase3.Text = vbz1(1)
                    Case "data source"
                        If (g.SQL(3)) Then
                            TBServer3.Text = vbz1(1)
                        Else
                            TBDatabase3.Text = vbz1(1)
                        End If
                    Case "initial file name"

                    Case "server"
                        TBServer3.Text = vbz1(1)
                End Select
            Next j
        Else
            TBProvider3.Text = ""
            TBServer3.Text = ""
            TBDatabase3.Text = ""
            TBLogin3.Text = ""
            TBPassword3.Text = ""
        End If

        'Tabelle suchen
        Tabelleanzeigen()
        gestartet = True

    End Sub
    Private Sub Tabelleanzeigen()
        ' Without a string for the active profile there is no scan, gefunden keeps its value and
        ' nothing is written to the INI file.
        If ConStr(g.AktKonf) = "" Then Exit Sub 'wenn keine verbindungszeichenkette, nicht suchen

        Dim verbindung As Object
        Try
            ' verbindung is declared as Object, so the calls below are late bound and work for both
            ' OleDbConnection and MySqlConnection. Types 0 and 3 are handled the same way.
            Select Case g.SQL(g.AktKonf)
                Case 0 '"Access"
                    verbindung = New OleDbConnection
                    verbindung.ConnectionString = ConStr(g.AktKonf)
                    verbindung.Open()
                Case MsSqlType
                    verbindung = New OleDbConnection
                    ' Only the MsSqlType path adds a 30-second connect timeout to the stored
                    ' string; the stored string itself is not changed.
                    verbindung.ConnectionString = ConStr(g.AktKonf) & ";Connect Timeout =30"
                    verbindung.Open()
                Case MySqlType
                    verbindung = New MySqlConnection
                    verbindung.ConnectionString = ConStr(g.AktKonf)
                    verbindung.Open()
                Case Else ' 3
                    verbindung = New OleDbConnection
                    verbindung.ConnectionString = ConStr(g.AktKonf)
                    verbindung.Open()
            End Select
        Catch ex As Exception
            ' On a failed connection the grid and INI file are left as they were.
            MsgBox(ex.Message)
            Exit Sub
        End Try

        'schreibt die vorhandenen tabellen in DG1
        DG1.RowCount = 6
        ' Column 0 holds the display names, column 1 the found marker for the same row.
        DG1.Item(0, 0).Value = "TBLVoltechUnitID"
        DG1.Item(0, 1).Value = "TBLVoltechRunID"
        DG1.Item(0, 2).Value = "TBLVoltechTestID"
        DG1.Item(0, 3).Value = "TBLVoltechresults"
        DG1.Item(0, 4).Value = "TBLProgID"
        ' The schema table is read before the connection is closed; the loop below works only on
        ' the returned DataTable.
        Dim dt As DataTable = verbindung.GetSchema("Tables")
        verbindung.Close()
        For i = 0 To 4
            ' Every row starts as "--" so a table missing from this scan does not keep an old
            ' "gefunden".
            DG1.Item(1, i).Value = "--"
        Next i
        Dim tmp As String = ""
        gefunden = 0
        For i = 0 To dt.Rows.Count - 1
            tmp = dt.Rows(i).Item("Table_Name")
            ' Names are lowered first, so "TBLVOLTECHRESULTS" and "tblVoltechResults" both match;
            ' with all five tables present gefunden ends at 1+2+4+8+16 = 31.
            Select Case tmp.ToLower
                Case "tblvoltechresults"
                    DG1.Item(1, 3).Value = "gefunden"
                    gefunden += 1
                Case "tblvoltechatunitid"
                    DG1.Item(1, 0).Value = "gefunden"
                    gefunden += 2
                Case "tblvoltechrunid"
                    DG1.Item(1, 1).Value = "gefunden"
                    gefunden += 4
                Case "tblvoltechtestid"
                    DG1.Item(1, 2).Value = "gefunden"
                    gefunden += 8
                Case "tblprogid"
                    DG1.Item(1, 4).Value = "gefunden"
                    gefunden += 16
            End Select
        Next i

        'schreibt die aktuelle kennung in die ini datei
        WriteStringIni("allg", "constr1", ConStr(1), a.IniDatei)
        WriteStringIni("allg", "constr2", ConStr(2), a.IniDatei)
        WriteStringIni("allg", "constr3", ConStr(3), a.IniDatei)
        WriteStringIni("allg", "sql1", g.SQL(1), a.IniDatei)
        WriteStringIni("allg", "sql2", g.SQL(2), a.IniDatei)
        WriteStringIni("allg", "sql3", g.SQL(3), a.IniDatei)

    End Sub

    Private Sub TSDB_Click(sender As Object, e As EventArgs) Handles TSDB.Click
        SuchDbFile()

    End Sub


    Private Sub SuchDbFile()
        ' Both extensions are offered; the provider is chosen below from the chosen name.
        OpenFileDialog1.Filter = "ACESS <=2003 (*.mdb;*.accdb)|*.MDB;*.ACCDB"
        ' With no earlier file the dialog starts in the common application data folder.
        If DBDatei = "" Then DBDatei = Application.CommonAppDataPath
        OpenFileDialog1.FileName = DBDatei
        ' Cancel or an empty name leaves the path, profile type and string unchanged.
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        If OpenFileDialog1.FileName = "" Then Exit Sub
        DBDatei = OpenFileDialog1.FileName
        WriteStringIni("allg", "dbpfad", DBDatei, a.IniDatei)
        ' Picking a file always makes the active profile an Access source, both in the INI file
        ' and in g.SQL.
        WriteStringIni("allg", "sql" & g.AktKonf, "0", a.IniDatei)
        g.SQL(g.AktKonf) = 0
        ' A path such as "...\daten.mdb" gets the Jet 4.0 provider; any other name, such as
        ' "...\daten.accdb", gets ACE 12.0.
        If InStr(DBDatei, ".mdb") Then
            ConStr(g.AktKonf) = "PROVIDER=Microsoft.jet.oledb.4.0;Data Source=" & DBDatei
        Else
            ConStr(g.AktKonf) = "PROVIDER=Microsoft.ace.oledb.12.0;Data Source=" & DBDatei
        End If
        WriteStringIni("allg", "constr" & g.AktKonf, ConStr(g.AktKonf), a.IniDatei)
        ' This redisplay also reruns the table scan for the new file.
        VerbZeiKetAnzeigen()

    End Sub
    Private Sub ServerAuswählenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ServerAuswählenToolStripMenuItem.Click
        'Sub neue Datenverbindung erstellen
        Dim verbindung As ADODB.Connection
        verbindung = New ADODB.Connection
        ' A new connection brings no string; the profile stays as it is then.
        If verbindung.ConnectionString = "" Then Exit Sub
        ' When a string is present it is treated as an MsSqlType source for the active profile.
        ConStr(g.AktKonf) = (verbindung.ConnectionString)
        g.SQL(g.AktKonf) = MsSqlType
        VerbZeiKetAnzeigen()
        WriteStringIni("allg", "constr" & g.AktKonf, ConStr(g.AktKonf), a.IniDatei)
        WriteStringIni("allg", "sql" & g.AktKonf, g.SQL(g.AktKonf), a.IniDatei)
    End Sub
    Private Sub NeueMysqlDatenbankToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NeueMysqlDatenbankToolStripMenuItem.Click
        ' An empty or cancelled input still reaches ErstelleMysqlDB, which passes the name to the
        ' server as given.
        Dim dbName As String = InputBox("Name der Datenbank")
        ' The success message depends on the function's result, so a failure shows only the error
        ' text from inside.
        If ErstelleMysqlDB(dbName) Then MsgBox("Datenbank " & dbName & " erzeugt")
        VerbZeiKetAnzeigen()
    End Sub
    ''' <summary>
    ''' Returns False unless every statement ran; the default return value of the function is left
    ''' in place when the Catch runs.
    ''' </summary>
    Private Function ErstelleMysqlDB(dbname As String) As Boolean
        Try
            ' Backticks inside the name are doubled for MySQL quoting, so a name a`b becomes
            ' `a``b`.
            Dim qname As String = "`" & Replace(dbname, "`", "``") & "`"
            ' Uses the active profile's string, so it must already point at a reachable MySQL
            ' server.
            Adocon.Open(ConStr(g.AktKonf))
            ' Any failure skips the remaining statements and shows its message. ConStr and g.dbname
            ' change only if every statement ran.
            Adocon.Execute("CREATE DATABASE " & qname & " ;")
            Adocon.Close()
            ' Reopened without an argument after the CREATE DATABASE, then switched to the new
            ' database with USE.
            Adocon.Open()
            Adocon.Execute("USE " & qname & " ; ")

            'tabelle testid erstellen
            Adocon.Execute("CREATE TABLE TBLVoltechTestID(testID nvarChar(25), testMnemonic nvarchar(10), TestUnits nvarchar(10), CheckType nvarchar(5), MinLimit double, MaxLimit double) ;")

            'Tabelle runid erstellen
            Adocon.Execute("CREATE TABLE TBLVoltechRunID(RunID nvarChar(25), Date datetime, Time datetime, ATUnitID nvarchar(25), PartID nvarchar(25), FixtureID varchar(25), OperatorID varchar(25), TransformerSerialNo nvarchar(25), BatchID nvarchar(25), OverallResult nvarchar(10), ProgID int);")


            'Tabelle resultde erstellen
            Adocon.Execute("CREATE TABLE TBLVoltechResults(ResultID nvarChar(25),  RunID nvarchar(25), TestID nvarchar(25), TestNo int, OC_Comp nvarchar(5), SC_Comp nvarchar(5), Load_Comp nvarchar(5), Result double, TestStatus nvarchar(5), PassFail nvarchar(5));")

            'Tabelle TBLVoltechATUnitID
            Adocon.Execute("CREATE TABLE TBLVoltechATUnitID(ATUnitID nvarChar(25), UnitType nvarchar(10), UnitID nvarchar(10), FirmwareID nvarchar(10));")

            'Tabelle ProgID
            Adocon.Execute("CREATE TABLE TblProgID(ID INT NOT NULL AUTO_INCREMENT , ProgName nvarchar(50), Datum datetime, PBin text, ProgPfad nvarchar(255), PRIMARY KEY (ID));")

            Adocon.Execute("USE " & qname & "; ")
            ' The profile now holds the connection's own string, and the caller's
            ' VerbZeiKetAnzeigen redisplays it and rescans.
            ConStr(g.AktKonf) = Adocon.ConnectionString
            g.dbname = dbname
            ErstelleMysqlDB = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function
    Private Sub NeueMSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NeueMSToolStripMenuItem.Click
        Dim dbName As String = InputBox("Name der Datenbank")
        ErstelleSQLDB(dbName)
        ' Shown after ErstelleSQLDB returns, without checking a result.
        MsgBox("Datenbank " & dbName & " erzeugt")
        VerbZeiKetAnzeigen()
    End Sub
    Private Sub ErstelleSQLDB(dbname As String)
        ' Closing brackets are doubled for SQL Server quoting, so a name a]b becomes [a]]b].
        Dim qname As String = "[" & Replace(dbname, "]", "]]") & "]"

        ' No Try here; an error in any statement leaves ConStr and g.dbname unchanged and is
        ' raised to the caller.
        Adocon.Open(ConStr(g.AktKonf))
        Adocon.Execute("CREATE DATABASE " & qname & ";")
        Adocon.Close()
        Adocon.Open()
        Adocon.Execute("USE " & qname & " ; ")

        'tabelle testid erstellen
        Adocon.Execute("CREATE TABLE TBLVoltechTestID(testID nvarChar(25));")
        Adocon.Execute("ALTER Table TBLVOLTECHTESTID add testMnemonic nvarchar(10), TestUnits nvarchar(10), CheckType nvarchar(5), MinLimit float, MaxLimit float ;")

        'Tabelle runid erstellen
        Adocon.Execute("CREATE TABLE TBLVoltechRunID(RunID nvarChar(25));")
        Adocon.Execute("ALTER Table TBLVoltechRunID add Date datetime, Time datetime, ATUnitID nvarchar(25), PartID nvarchar(25), FixtureID nvarchar(25), OperatorID nvarchar(25), TransformerSerialNo nvarchar(25), BatchID nvarchar(25), OverallResult nvarchar(10), ProgID int;")

        'Tabelle resultde erstellen
        Adocon.Execute("CREATE TABLE TBLVoltechResults(ResultID nvarChar(25));")
        Adocon.Execute("ALTER Table TBLVoltechResults add RunID nvarchar(25), TestID nvarchar(25), TestNo int, OC_Comp nvarchar(5), SC_Comp nvarchar(5), Load_Comp nvarchar(5), Result float, TestStatus nvarchar(5), PassFail nvarchar(5);")

        'Tabelle TBLVoltechATUnitID
        Adocon.Execute("CREATE TABLE TBLVoltechATUnitID(ATUnitID nvarChar(25));")
        Adocon.Execute("ALTER Table TBLVoltechATUnitID add UnitType nvarchar(10), UnitID nvarchar(10), FirmwareID nvarchar(10);")

        'Tabelle ProgID
        Adocon.Execute("CREATE TABLE TblProgID(ID INT PRIMARY KEY IDENTITY);")
        Adocon.Execute("ALTER Table TblProgID add ProgName nvarchar(50), Datum datetime, PBin ntext, ProgPfad nvarchar(255);")

        Adocon.Execute("USE " & qname & "; ")
        ' As in the MySQL path, the profile takes over the connection's string and the new
        ' database name.
        ConStr(g.AktKonf) = Adocon.ConnectionString
        g.dbname = dbname
    End Sub
    Private Sub TSende_Click(sender As Object, e As EventArgs) Handles TSende.Click
        ' Stores which profile was active when the form was left.
        WriteStringIni("allg", "Aktuell", g.AktKonf, a.IniDatei)
        Me.Close()
    End Sub

    Private Sub TSBSQLErzeugen_Click(sender As Object, e As EventArgs) Handles TSBSQLErzeugen.Click
        ErstelleSQL()

    End Sub
    Private Sub ErstelleSQL()
        ' c1 receives the real password and becomes the profile string; c2 masks it and is only
        ' shown in the TBConstr box.
        Dim c1 As String = ""
        Dim c2 As String = ""
        Select Case g.AktKonf
            Case 1
                ' Example for profile 1 with type 0, provider "P", password "x" and database
                ' "d.mdb": c1 is "Provider=P;Pwd=x;Data Source=d.mdb", c2 is
                ' "Provider=P;Pwd=*****;Data Source=d.mdb".
                If TBProvider1.Text > "" Then c1 = "Provider=" & TBProvider1.Text & ";" Else c1 = ""
                If TBIntegrated1.Text > "" Then c1 += ("Integrated Security =" & TBIntegrated1.Text & ";")
                If TBDriver.Text > "" Then c1 += ("Driver=" & TBDriver.Text & "; ")
                If TBSecurity1.Text > "" Then c1 += ("Persist Security Info=" & TBSecurity1.Text & ";")

                ' Type 0 (Access) never gets a Server part, since its file is named by Data
                ' Source.
                If g.SQL(g.AktKonf) <> 0 Then c1 += "Server=" & TBServer1.Text & ";"
                If TBLogin1.Text > "" Then c1 += ("UID=" & TBLogin1.Text & ";")
                c2 = c1
                If TBPassword1.Text > "" Then
                    c1 += ("Pwd=" & TBPassword1.Text & ";")
                    c2 += ("Pwd=*****" & ";")
                End If
                ' A type matching none of these cases gets no database part.
                Select Case g.SQL(g.AktKonf)
                    Case 0 ' Access
                        c1 += ("Data Source=" & TBDatabase1.Text)
                        c2 += ("Data Source=" & TBDatabase1.Text)
                    Case MsSqlType
                        c1 += ("Initial Catalog=" & TBDatabase1.Text)
                        c2 += ("Initial Catalog=" & TBDatabase1.Text)
                    Case MySqlType
                        c1 += ("database=" & TBDatabase1.Text)
                        c2 += ("database=" & TBDatabase1.Text)
                End Select
                TBConstr1.Text = c2
            Case 2
                ' Profiles 2 and 3 always write a Provider part, even when the box is empty.
                c1 = "Provider = " & TBProvider2.Text & ";"
                If TBIntegrated2.Text > "" Then c1 += ("Integrated Security =" & TBIntegrated2.Text & ";")
                If TBDriver2.Text > "" Then c1 += ("Driver =" & TBDriver2.Text & "; ")
                If TBSecurity2.Text > "" Then c1 += ("Persist Security Info =" & TBSecurity2.Text & ";")
                If g.SQL(g.AktKonf) <> 0 Then c1 += "Server=" & TBServer2.Text & ";"
                If TBLogin2.Text > "" Then c1 += ("UID=" & TBLogin2.Text & ";")
                c2 = c1
                If TBPassword2.Text > "" Then
                    c1 += ("Pwd=" & TBPassword2.Text & ";")
                    c2 += ("Pwd=*****" & ";")
                End If
                ' Here any non-zero type uses Initial Catalog, with no separate MySQL key.
                If g.SQL(g.AktKonf) = 0 Then
                    c1 += ("Data Source=" & TBDatabase2.Text)
                    c2 += ("Data Source=" & TBDatabase2.Text)
                Else
                    c1 += ("Initial Catalog =" & TBDatabase2.Text)
                    c2 += ("Initial Catalog =" & TBDatabase2.Text)
                End If
                TBConstr2.Text = c2
            Case 3
                c1 = "Provider = " & TBProvider3.Text & ";"
                If TBDriver3.Text > "" Then c1 += ("Driver =" & TBDriver3.Text & "; ")
                If TBIntegrated3.Text > "" Then c1 += ("Integrated Security =" & TBIntegrated3.Text & "; ")
                If TBSecurity3.Text > "" Then c1 += ("Persist Security Info =" & TBSecurity3.Text & "; ")
                If g.SQL(g.AktKonf) <> 0 Then c1 += ("Server=" & TBServer3.Text & "; ")
                If TBLogin3.Text > "" Then c1 += ("UID=" & TBLogin3.Text & "; ")
                c2 = c1
                If TBPassword3.Text > "" Then
                    c1 += ("Pwd=" & TBPassword3.Text & ";")
                    c2 += ("Pwd=*****" & ";")
                End If
                If g.SQL(g.AktKonf) = 0 Then
                    c1 += ("Data Source=" & TBDatabase3.Text)
                    c2 += ("Data Source=" & TBDatabase3.Text)
                Else
                    c1 += ("Initial Catalog =" & TBDatabase3.Text)
                    c2 += ("Initial Catalog =" & TBDatabase3.Text)
                End If
                TBConstr3.Text = c2
        End Select
        ' Any g.AktKonf outside 1 to 3 leaves c1 empty and clears that profile's string. The new
        ' string is not scanned or saved here; that happens at the next Tabelleanzeigen.
        ConStr(g.AktKonf) = c1
    End Sub


    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' The third tab has index 2 and so selects profile 3.
        g.AktKonf = TabControl1.SelectedIndex + 1
        DatenBank.CONNSTRING = ConStr(g.AktKonf)
        ' Skipped while VerbZeiKetAnzeigen is still filling the form the first time, since it runs
        ' the scan itself at its end.
        If gestartet Then Tabelleanzeigen()

    End Sub

    Private Sub ToolStripButton1_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' Reloads the fields from the stored strings, discarding unsaved edits, and rescans the
        ' active profile.
        VerbZeiKetAnzeigen()

    End Sub

    Private Sub CBQuelle1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBQuelle1.SelectedIndexChanged
        ' The list position is stored as the source type, so the list order must match the type
        ' numbers used elsewhere, with index 0 for Access.
        g.SQL(1) = CBQuelle1.SelectedIndex

    End Sub

    Private Sub CBQuelle2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBQuelle2.SelectedIndexChanged
        g.SQL(2) = CBQuelle2.SelectedIndex

    End Sub

    Private Sub CBQuelle3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBQuelle3.SelectedIndexChanged
        g.SQL(3) = CBQuelle3.SelectedIndex
    End Sub

    Private Sub TableLayoutPanel1_Paint(sender As Object, e As PaintEventArgs) Handles TableLayoutPanel1.Paint

    End Sub

    Private Sub DatenbankWechselnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DatenbankWechselnToolStripMenuItem.Click

    End Sub
End Class
