''' <summary>
''' Holds the program-wide state that DBConnect's forms and the DatenBank routines share, along with
''' helpers for units, language lookup and query building. The structures g, R, takt and Rsg carry
''' the current run, its tests and the current selection. DatenBank reads them when it writes runs
''' and results, and the Abf routines read Rsg and g to build SQL into the private sql field. starta
''' picks the language column spr_nr, and GetLingu later reads that column from the DTSp table that
''' DBauf loaded; until both have run, GetLingu returns keys unchanged. Wandlex and wandle turn raw
''' values into text with an SI prefix.
''' </summary>
Module Mtrafo
    Public IniDatei As String
    Public SerPrgDatei As String
    Public SpDatei As String
    Public Pfad As String
    Public DBDatei As String
    Public Const Part As Integer = 1
    Public Const Fixture As Integer = 2
    Public Const Header As Integer = 3
    Public Const Bins As Integer = 4
    Public Const Listing As Integer = 5
    Public Const Custom As Integer = 6
    Private sql As String
    Public xql As String
    Public vbzkAuto As Boolean
    ''' <summary>
    ''' Indexed by configuration number: the load handler fills slots 1 to 3 from the ini keys
    ''' constr1 to constr3, and DBauf uses ConStr(g.AktKonf). That loop does not fill slot 0.
    ''' </summary>
    Public ConStr(3) As String   'AUFBAU aBCcccD
    Public ADOcon As New ADODB.Connection
    ''' <summary>
    ''' DBauf compares g.SQL(g.AktKonf) with MySqlType to choose the MySQL branch; any other value,
    ''' MsSqlType included, takes the OleDb branch.
    ''' </summary>
    Public Const MySqlType As Integer = 2
    Public Const MsSqlType As Integer = 1
    Public Structure BrimenixBlock
        Dim Start As Integer
        Dim Anzahl As Integer
        Dim StartKopf As Integer
        Dim Batch As String
        Dim Benutzer As String
        Dim Fixture As String
        Dim Part As String
        Dim ATUnitID As String
        Dim Unitid As String
        Dim Unittyp As String
    End Structure
    Public Structure Filter
        Dim Part As String
        Dim Unit As String
        Dim Oper As String
        Dim Batch As String
    End Structure
    Public Structure allgemein
        Dim EditorPfad As String
        Dim ServPfad As String
        Dim FileName As String
        Dim ComDireckt As Boolean
        Dim ComPort As String
        Dim ComPortServer As String
        Dim ComportEditor As String
        Dim IniDatei As String
        Dim ApplikationsPath As String
        Dim Datapath As String
        Dim OverallPassFail As Integer
        Dim MesswertOK As Boolean
        Dim NurGut As Integer
        Dim AFlag As Integer
        Dim Gescannt As Boolean
        Dim CloudOK As Boolean
        Dim Compensation As Boolean
        Dim NeuScannen As Boolean
        Dim Test As String
        Dim scanneranschluss As String
    End Structure
    Public Structure grafwert
        Dim TKmin As Single
        Dim TKmax As Single
        Dim TKFunk As String
        Dim TKalpha As Single
        Dim Mittw As Double
        Dim MinWert As Single
        Dim MaxWert As Single
        Dim MinLimit As Single
        Dim MaxLimit As Single
        Dim Stdabw As Single
        Dim CheckTyp As String
        Dim CP As Single
        Dim CPm As Single
        Dim CPi As Single
        Dim CPo As Single
        Dim CPu As Single
        Dim CPk As Single
        Dim varianz As Single
        Dim Median As Single
        Dim Sollwert As Single
        Dim Eh As String
    End Structure
    ''' <summary>
    ''' Layout of g and gd; DatenBank and the Abf routines read the run identity, configuration and
    ''' operator fields from g.
    ''' </summary>
    Public Structure grunddaten   'Infos zu einzelnen Runs
        Dim RunID As String
        Dim TestId As String
        Dim TestID2 As String
        Dim TestID3 As String
        Dim TestID4 As String
        Dim TestNr As Integer
        Dim TestNr2 As Integer
        Dim TestNr3 As Integer
        Dim TestNr4 As Integer
        Dim BatchID As String
        Dim Batch As String
        Dim UnitName As String
        Dim UnitID As String
        Dim UnitTyp As String
        Dim AtUnitID As String
        Dim ATFirmware As String
        Dim Filename As String
        Dim ServerVersion As String
        Dim ServerCom As Integer
        Dim PartID As String
        Dim Part As String
        Dim AQL As String
        Dim FixtureID As String
        Dim Fixture As String
        Dim Compensation As String
        Dim options As String
        Dim Firma As String
        Dim StartZeit As DateTime
        Dim EendZeit As DateTime
        Dim Benutzer As String
        Dim Datum As DateTime
        Dim Zeit As DateTime
        Dim Anzahl As Long
        Dim Gut As Long
        Dim Schlecht As Long
        Dim ReRun As Long
        Dim PassFail As String
        Dim GutP As Single
        Dim Schlechtp As Single
        Dim ReRunP As Single
        Dim Serie1 As String
        Dim Serie2 As String
        Dim w1 As Integer 'breite ueberschift 1,3,5 und 1 in kurve 2
        Dim w2 As Integer 'breite ueberschrift 2,4
        Dim w3 As Integer 'breite untere zeile 1 und 2
        Dim w4 As Integer 'breite untere zeile 3 und 4
        ''' <summary>
        ''' A fresh structure holds no SQL array. The load handler runs ReDim g.SQL(3) before
        ''' filling it, and any other instance needs the same before indexing, or the access throws.
        ''' </summary>
        Dim SQL() As Integer
        Dim StartPos As Integer
        Dim StartStr As String
        Dim EndPos As Integer
        Dim EndStr As String
        Dim EndZeit As String
        Dim MaxSpannung As Single
        Dim dbname As String
        Dim ProgTbl As Boolean
        Dim maxtest As Integer
        Dim neu_result As Boolean
        Dim neu_grund As Boolean
        Dim partseriennummer As String
        Dim MesswertOK As Boolean
        Dim DDate As String
        Dim DNote As String
        Dim MK3pfad As String
        Dim Tempkorr As Boolean
        Dim TM As Single
        Dim TK As Single
        Dim Alpha As Single
        Dim abbruch As Boolean
        ''' <summary>
        ''' Comes from the ini key Aktuell, with 1 as default, and indexes both ConStr and SQL, so a
        ''' value outside 0 to 3 makes DBauf fail with an index error.
        ''' </summary>
        Dim AktKonf As Integer
        Dim Aktualisieren As Boolean
    End Structure
    ''' <summary>
    ''' Layout of Rsg, the current selection; the Abf routines use its BatchID, PartID and ATUnitID
    ''' as query filters.
    ''' </summary>
    Public Structure gtabelle
        Dim Firma As String
        Dim ATUnitID As String
        Dim UnitID As String
        Dim UnitName As String
        Dim RunID As String
        Dim BatchID As String
        Dim TestID As String
        Dim TestID2 As String
        Dim TestID3 As String
        Dim TestID4 As String
        Dim Test As Integer
        Dim TestNr As Long
        Dim TestNr2 As Long
        Dim TestNr3 As Long
        Dim TestNr4 As Long
        Dim PartID As String
        Dim ProgID As Long
        Dim UnitTyp As String
        Dim TempNr As Single
        Dim TempID As String
        Dim Korrart As String
    End Structure
    ''' <summary>
    ''' DSResult copies these fields one to one into tblVoltechResults columns; TestNr is a string
    ''' here, while ResultToDb sends TestNo as an integer.
    ''' </summary>
    Public Structure readings
        Dim Reading As Double
        Dim Pass As String
        Dim Pol As String
        Dim PPass As String
        Dim ResultID As String
        Dim RunID As String
        Dim TestID As String
        Dim TestNr As String
        Dim OC_Comp As String
        Dim SC_Comp As String
        Dim Load_Comp As String
        Dim testStatus As String
    End Structure
    Public Structure rsoptions
        Dim atrlesen As Boolean
        Dim excelanzeige As Boolean
    End Structure
    Public Structure rsstatus
        Dim Break As Integer
        Dim CD As Integer
        Dim Cts As Integer
        Dim Dsr As Integer
        Dim ServEndeZ As Integer
        Dim ATEndeZ As Integer
        Dim AW As Integer
        Dim AW2 As Integer
    End Structure
    ''' <summary>
    ''' R, the single instance, supplies SerialNr, Pass and Part to DSRunid and RunToDB; Pass also
    ''' becomes each result's PassFail in ResultToDb.
    ''' </summary>
    Public Structure run
        Dim RunID As String
        Dim ResultNr As Long
        Dim SerialNr As String
        Dim Time As DateTime
        Dim Cycle As String
        Dim MCycle As Double
        Dim Pass As String
        Dim Part As String
        Dim Fixtur As String
        Dim F As Filter
    End Structure
    ''' <summary>
    ''' Entries of takt. ResultToDb reads TestID, the three compensation fields, Result and
    ''' TestStatus from takt(J), and DSTestid stores Mnemonic, Eh, Checktyp and the limits.
    ''' </summary>
    Public Structure test             'einzelne Ergebnisse
        Dim Mnemonic As String
        Dim TestID As String
        Dim Test As String
        Dim Eh As String
        Dim AzWert As Integer
        Dim MaxLimit As Double
        Dim MinLimit As Double
        Dim Soll As Single
        Dim Wert As Double
        Dim WMaxLimit As Double
        Dim WMinLimit As Double
        Dim WWwert As Double
        Dim WFaktor As Single
        Dim WEh As String
        Dim Checktyp As String
        Dim Start As Integer
        Dim Nummer As Integer
        Dim Result As Double
        Dim resultPos As Integer
        Dim Pol As String
        Dim SollPol As String
        Dim PassFail As Integer
        Dim SPass As String
        Dim PolPassfail As Integer
        Dim SPolPass As String
        Dim OC_Comp As String
        Dim SC_Comp As String
        Dim Load_Comp As String
        Dim TestStatus As String
    End Structure
    ''' <summary>
    ''' Picks a prefix from pico to giga in steps of 1000 by the magnitude of T and returns the
    ''' scaled text, handing the prefixed unit WEh and the factor back through ByRef. Example: T =
    ''' 0.0025 with Eh "V" lands in the below-1 band, so Faktor = 1000, WEh = "mV" and the result is
    ''' "2.500 mV", or "2.500 " when NurMW is True.
    ''' </summary>
    Public Function Wandlex(T As Single, Eh As String, ByRef WEh As String, ByRef Faktor As Double, NurMW As Boolean) As String

        Dim Ausg As String
        Dim TA As Single


        TA = Math.Abs(T)
        ' Zero is caught first because it would otherwise fall into the pico band; it keeps the
        ' unit without a prefix.
        If TA = 0 Then
            Faktor = 1
            WEh = Eh
            Ausg = Format$(T * Faktor, "###0.000 ")
        ElseIf TA < 1.0E-09 Then
            Faktor = 1.0E+12
            WEh = "p" & Eh
            Ausg = Format$(T * Faktor, "###0.000 ")
        ElseIf TA < 0.000001 Then
            Faktor = 1.0E+09
            WEh = "n" & Eh
            Ausg = Format$(T * Faktor, "###0.000 ")
        ElseIf TA < 0.001 Then
            Faktor = 1000000.0
            WEh = "µ" & Eh
            Ausg = Format$(T * Faktor, "###0.000 ")
        ElseIf TA < 1 Then
            Faktor = 1000
            WEh = "m" & Eh
            Ausg = Format$(T * Faktor, "###0.000 ")
        ElseIf TA < 1000 Then
            Faktor = 1
            WEh = Eh
            Ausg = Format$(T, "###0.000 ")
        ElseIf TA < 1000000 Then
            Faktor = 0.001
            WEh = "k" & Eh
            Ausg = Format$(T * Faktor, "###0.000 ")
        ElseIf TA < 1.0E+09 Then
            Faktor = 0.000001
            WEh = "M" & Eh
            Ausg = Format$(T * Faktor, "###0.000 ")
        Else
            Faktor = 1.0E-09
            WEh = "G" & Eh
            Ausg = Format$(T * Faktor, "###0.000 ")
        End If
        ' NurMW leaves the unit off the text, but WEh and Faktor are set either way.
        If Not NurMW Then Ausg = Ausg & WEh
        Return Ausg
    End Function
    ''' <summary>
    ''' Text variant of Wandlex. faktor is taken by value, so the scale chosen here stays local and
    ''' the caller's variable is unchanged. Example: t = "1500" with eh "Ohm" scales to 1.5 and
    ''' returns "1.500 kOhm". Non-numeric input comes back as t, a space and eh.
    ''' </summary>
    Public Function wandle(t As String, eh As String, faktor As Double) As String
        'wandelt werte die ein Farktor und eine Einheit haben
        Dim zahl As Single
        Dim bet As Single


        If IsNumeric(t) Then
            zahl = CSng(t)
            bet = Math.Abs(zahl)
            If bet = 0 Then
                faktor = 1
                Return Format$(zahl * faktor, "###0.000 ") & eh
            ElseIf bet < 0.000000001 Then
                faktor = 1.0E+12
                Return Format$(zahl * faktor, "###0.000 p") & eh
            ElseIf bet < 0.000001 Then
                faktor = 1.0E+09
                Return Format$(zahl * faktor, "###0.000 n") & eh
            ElseIf bet < 0.001 Then
                faktor = 1000000.0
                Return Format$(zahl * faktor, "###0.000 µ") & eh
            ElseIf bet < 1 Then
                faktor = 1000
                Return Format$(zahl * faktor, "###0.000 m") & eh
            ElseIf bet < 1000 Then
                faktor = 1
                Return Format$(zahl, "###0.000 ") & eh
            ElseIf bet < 1000000 Then
                faktor = 0.001
                Return Format$(zahl * faktor, "###0.000 k") & eh
            ElseIf bet < 1000000000.0 Then
                faktor = 0.000001
                Return Format$(zahl * faktor, "###0.000 M") & eh
            Else
                faktor = 1.0E-09
                Return Format$(zahl * faktor, "###0.000 G") & eh
            End If
        Else
            Return t & " " & eh
        End If
    End Function
    ''' <summary>
    ''' Maps a test mnemonic, after trimming, to the unit shown with its values. Unknown mnemonics
    ''' and dimensionless ones such as QL or TR give an empty string. The text is returned exactly
    ''' as written, so Z yields "OHM" while R yields "Ohm".
    ''' </summary>
    Public Function GetEinheit(Kurz As String) As String
        Dim U As String
        Select Case Trim(Kurz)
            Case "ries"
                U = ""
            Case "R", "IR", "RLS", "RLP"
                U = "Ohm"
            Case "C", "C2"
                U = "F"
            Case "HPAC", "HPDC"
                U = "A"
            Case "MAGI", "ILK"
                U = "A"
            Case "LL", "LS", "LP", "LSB", "LPB", "LLO", "L2"
                U = "H"
            Case "PHAS"
                U = "°"
            Case "QL", "CTY"
                U = ""
            Case "TRL", "TR"
                U = ""
            Case "VOC", "LVOC"
                U = "V"
            Case "WATT", "STRW"
                U = "W"
            Case "SURG"
                U = "V/S"
            Case "Z"
                U = "OHM"
            Case Else
                U = ""
        End Select
        Return U
    End Function
    ''' <summary>
    ''' Reads the language column from the ini key sprachenr in a.IniDatei, so a.IniDatei must be
    ''' set first, as the load handler does. A missing key gives -1; then eng.txt, looked up
    ''' relative to the current directory, selects column 2, otherwise column 1. A non-numeric value
    ''' makes CInt throw.
    ''' </summary>
    Public Sub starta()
        Mtrafo.spr_nr = CInt(GetStringIni("allg", "sprachenr", "-1", 5, a.IniDatei))
        If Mtrafo.spr_nr = -1 Then
            If System.IO.File.Exists("eng.txt") Then
                Mtrafo.spr_nr = 2
            Else
                Mtrafo.spr_nr = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only builds the query text in the private sql field and runs nothing. With g.ProgTbl set,
    ''' progid is added to both the select list and the grouping.
    ''' </summary>
    Public Sub AbfBatchProPart()
        If Not (g.ProgTbl) Then
            sql = "SELECT tblvoltechrunid.atunitid,tblvoltechrunid.fixtureid,tblvoltechrunid.batchid,tblvoltechrunid.partid,tblvoltechatunitid.firmwareid,tblvoltechatunitid.unittype, tblvoltechatunitid.unitid " _
                       & " FROM (tblvoltechatunitid INNER JOIN tblvoltechrunid ON tblvoltechatunitid.atunitid = tblvoltechrunid.atunitid) " _
                       & "WHERE tblvoltechrunid.partid= '" & Rsg.PartID & "' GROUP BY tblvoltechrunid.atunitid,tblvoltechrunid.fixtureid,tblvoltechrunid.operatorid,tblvoltechrunid.batchid,tblvoltechrunid.partid,tblvoltechatunitid.firmwareid,tblvoltechatunitid.unittype,tblvoltechatunitid.unitid; "
        Else
            sql = "SELECT tblvoltechrunid.atunitid,tblvoltechrunid.fixtureid,tblvoltechrunid.batchid,tblvoltechrunid.progid,tblvoltechrunid.partid,tblvoltechatunitid.firmwareid,tblvoltechatunitid.unittype, tblvoltechatunitid.unitid " _
                       & " FROM (tblvoltechatunitid INNER JOIN tblvoltechrunid ON tblvoltechatunitid.atunitid = tblvoltechrunid.atunitid) " _
                       & "WHERE tblvoltechrunid.partid= '" & Rsg.PartID & "' GROUP BY tblvoltechrunid.atunitid,tblvoltechrunid.fixtureid,tblvoltechrunid.operatorid,tblvoltechrunid.batchid,tblvoltechrunid.progid,tblvoltechrunid.partid,tblvoltechatunitid.firmwareid,tblvoltechatunitid.unittype,tblvoltechatunitid.unitid; "
        End If
    End Sub

    ''' <summary>
    ''' Builds the query text in sql without running it. The base text leaves two parentheses open:
    ''' the outer WHERE group and the testno comparison. Each optional clause first closes the open
    ''' one, and the last step closes the outer group. Example: TestNr 3, g.Benutzer "alle", pass
    ''' False and sort True end in "(tblvoltechresults.testno=3)) ORDER BY
    ''' tblvoltechresults.result;".
    ''' </summary>
    Public Sub AbfErgebnis(TestID As String, TestNr As Long, pass As Boolean, sort As Boolean)
        'Abfrage der Werte eines Tests
        sql = "SELECT tblvoltechresults.testid, tblvoltechresults.oc_comp, tblvoltechresults.sc_comp, tblvoltechresults.load_comp, " _
            & "tblvoltechresults.result,tblvoltechresults.passfail,  " _
            & "tblvoltechrunid.batchid,tblvoltechrunid.operatorid, tblvoltechrunid.date,tblvoltechrunid.transformerserialno " _
            & " FROM tblvoltechrunid INNER JOIN tblvoltechresults ON tblvoltechrunid.runid = tblvoltechresults.runid " _
            & "WHERE ((tblvoltechresults.testid='" & TestID & "') AND (tblvoltechrunid.batchid='" & Rsg.BatchID & "')" _
            & " AND (tblvoltechresults.testno=" & TestNr
        ' An empty operator or "alle" means all operators, so no operator condition is added.
        Select Case g.Benutzer
            Case "", "alle"
            Case Else
                sql = sql & ") AND (tblvoltechrunid.operatorid='" & g.Benutzer & "'"
        End Select
        If pass Then
            sql = sql & ") AND ((tblvoltechresults.passfail)='pass'))"
        Else
            sql = sql & "))"
        End If
        If sort Then
            sql = sql & " ORDER BY tblvoltechresults.result;"
        Else
            sql = sql & ";"
        End If
    End Sub
    ''' <summary>
    ''' Runs the grouped runs-per-unit query for Rsg.ATUnitID and loads the rows into the test
    ''' table, replacing DAtest, CBTest and DTTest. DTTest must already exist, as DBauf leaves it,
    ''' or the row count check throws. The single ? gets Rsg.ATUnitID, with Nothing sent as an empty
    ''' string.
    ''' </summary>
    Public Sub AbfSelectTest()
        If Not (g.ProgTbl) Then
            sql = "SELECT tblvoltechrunid.atunitid,tblvoltechrunid.fixtureid,tblvoltechrunid.operatorid,tblvoltechrunid.batchid,tblvoltechrunid.partid,tblvoltechatunitid.firmwareid,tblvoltechatunitid.unittype, tblvoltechatunitid.unitid " _
                       & " FROM (tblvoltechatunitid INNER JOIN tblvoltechrunid ON tblvoltechatunitid.atunitid = tblvoltechrunid.atunitid) " _
                       & "WHERE tblvoltechrunid.atunitid =? GROUP BY tblvoltechrunid.atunitid,tblvoltechrunid.fixtureid,tblvoltechrunid.operatorid,tblvoltechrunid.batchid,tblvoltechrunid.partid,tblvoltechatunitid.firmwareid,tblvoltechatunitid.unittype,tblVoltechatunitid.unitid; "
        Else
            sql = "SELECT tblvoltechrunid.atunitid,tblvoltechrunid.fixtureid,tblvoltechrunid.operatorid,tblvoltechrunid.batchid,tblvoltechrunid.progid,tblvoltechrunid.partid,tblvoltechatunitid.firmwareid,tblvoltechatunitid.unittype, tblvoltechatunitid.unitid " _
                     & " FROM (tblvoltechatunitid INNER JOIN tblvoltechrunid ON tblvoltechatunitid.atunitid = tblvoltechrunid.atunitid) " _
                      & "WHERE tblvoltechrunid.atunitid =? GROUP BY tblvoltechrunid.atunitid,tblvoltechrunid.fixtureid,tblvoltechrunid.operatorid,tblvoltechrunid.batchid,tblvoltechrunid.progid,tblvoltechrunid.partid,tblvoltechatunitid.firmwareid,tblvoltechatunitid.unittype,tblvoltechatunitid.unitid; "
        End If
        ' Old rows are removed first because Fill adds rows to an existing table of the same name;
        ' columns from earlier queries stay in the table, and new ones are added.
        If DTTest.Rows.Count > 0 Then DTTest.Rows.Clear()
        DAtest = New OleDb.OleDbDataAdapter(sql, CONNSTRING)
        DAtest.SelectCommand.Parameters.AddWithValue("@atunitid", If(Rsg.ATUnitID, ""))
        DAtest.Fill(ds, "DT_tblVoltechtestid")
        CBTest = New OleDb.OleDbCommandBuilder(DAtest)
        DTTest = ds.Tables("DT_tblVoltechTestID")
    End Sub
    ''' <summary>
    ''' Lists the distinct tests recorded for Rsg.BatchID, optionally narrowed to Rsg.PartID and
    ''' ordered by test number, and loads them into the test table as AbfSelectTest does. A PartID
    ''' of exactly "alle" after trimming, case included, drops the part filter.
    ''' </summary>
    Public Sub AbfTestProRun()
        'alle Test der angegebenen Serie
        If Trim(Rsg.PartID) = "alle" Then
            sql = "SELECT DISTINCT tblvoltechtestid.*, tblvoltechrunid.batchid, tblvoltechresults.testno " _
         & "FROM (tblvoltechtestid INNER JOIN tblvoltechresults ON tblvoltechtestid.testid = tblvoltechresults.testid) " _
         & "INNER JOIN tblvoltechrunid ON tblvoltechresults.runid = tblvoltechrunid.runid " _
         & "WHERE (tblvoltechrunid.batchid= ?) Order By tblvoltechresults.testno;"
        Else
            sql = "SELECT DISTINCT tblvoltechtestid.*, tblvoltechrunid.batchid, tblvoltechrunid.partid, tblvoltechresults.testno " _
             & "FROM (tblvoltechtestid INNER JOIN tblvoltechresults ON tblvoltechtestid.testid = tblvoltechresults.testid) " _
             & "INNER JOIN tblvoltechrunid ON tblvoltechresults.runid = tblvoltechrunid.runid " _
           & "WHERE ((tblvoltechrunid.batchid= ?) AND (tblvoltechrunid.partid= ?)) Order By tblvoltechresults.testno;"
        End If
        If DTTest.Rows.Count > 0 Then DTTest.Rows.Clear()
        DAtest = New OleDb.OleDbDataAdapter(sql, CONNSTRING)
        ' Values follow the order of the ? marks, batch first, then part; part is added only when
        ' the query has a second mark. Trim turns a Nothing BatchID into an empty string.
        DAtest.SelectCommand.Parameters.AddWithValue("@batchid", Trim(Rsg.BatchID))
        If Trim(Rsg.PartID) <> "alle" Then DAtest.SelectCommand.Parameters.AddWithValue("@partid", Trim(Rsg.PartID))
        DAtest.Fill(ds, "DT_tblVoltechtestid")
        CBTest = New OleDb.OleDbCommandBuilder(DAtest)
        DTTest = ds.Tables("DT_tblVoltechTestID")
    End Sub
    ''' <summary>
    ''' Builds, without running, the runs-per-batch query for Rsg.BatchID into sql. Only the variant
    ''' without ProgTbl selects Operatorid; with ProgTbl, progid is selected and grouped instead.
    ''' </summary>
    Public Sub AbfPartProBatch()
        If Not (g.ProgTbl) Then
            sql = "SELECT tblvoltechrunid.atunitid,tblvoltechrunid.fixtureid,tblvoltechrunid.batchid,tblvoltechrunid.partid,tblvoltechrunid.Operatorid,tblvoltechatunitid.firmwareid,tblvoltechatunitid.unittype, tblvoltechatunitid.unitid " _
                      & " FROM (tblvoltechatunitid INNER JOIN tblvoltechrunid ON tblvoltechatunitid.atunitid = tblvoltechrunid.atunitid) " _
                      & "WHERE tblvoltechrunid.batchid = '" & Rsg.BatchID & "' GROUP BY tblvoltechrunid.atunitid,tblvoltechrunid.fixtureid,tblvoltechrunid.batchid,tblvoltechrunid.partid,tblvoltechatunitid.firmwareid,tblvoltechatunitid.unittype,tblvoltechatunitid.unitid; "
        Else
            sql = "SELECT tblvoltechrunid.atunitid,tblvoltechrunid.fixtureid,tblvoltechrunid.batchid,tblvoltechrunid.progid,tblvoltechrunid.partid,tblvoltechatunitid.firmwareid,tblvoltechatunitid.unittype, tblvoltechatunitid.unitid " _
                                  & " FROM (tblvoltechatunitid INNER JOIN tblvoltechrunid ON tblvoltechatunitid.atunitid = tblvoltechrunid.atunitid) " _
                                  & "WHERE tblvoltechrunid.batchid = '" & Rsg.BatchID & "' GROUP BY tblvoltechrunid.atunitid,tblvoltechrunid.fixtureid,tblvoltechrunid.batchid,tblvoltechrunid.progid,tblvoltechrunid.partid,tblvoltechatunitid.firmwareid,tblvoltechatunitid.unittype,tblvoltechatunitid.unitid; "
        End If

    End Sub
    ''' <summary>
    ''' Loads one aggregate row into DTVerteil: average, minimum, maximum and count of results for a
    ''' test within Rsg.BatchID and Rsg.PartID. With pass True, only results whose passfail equals
    ''' 'Pass' are counted.
    ''' </summary>
    Public Sub AbfVerteilung(TestID As String, pass As Boolean)
        'Abfrage Menge Mittelwert Minimal Maximalwert eines tests
        sql = "SELECT Avg(tblvoltechresults.result) AS Mittw,Min(tblvoltechresults.result) AS MinR,Max(tblvoltechresults.result) AS MaxR,Count(tblvoltechresults.result) AS Anzahl" _
                   & " FROM tblvoltechresults INNER JOIN tblvoltechrunid ON tblvoltechresults.runid = tblvoltechrunid.runid" _
                   & " WHERE ((tblvoltechrunid.batchid=?) AND (tblvoltechrunid.partid=?" _
                    & ") AND (tblvoltechresults.testid=?"
        If pass Then
            sql = sql & ") AND ((tblvoltechresults.passfail)='Pass'));"
        Else
            sql = sql & "));"
        End If
        ' DTVerteil is Nothing before the first call, so it is cleared only when it exists;
        ' clearing keeps Fill from appending a second aggregate row after the previous one.
        If Not IsNothing(DTVerteil) Then DTVerteil.Rows.Clear()
        DAVerteil = New OleDb.OleDbDataAdapter(sql, CONNSTRING)
        ' The three values are added in the order of the ? marks, batch, part, test, and Nothing
        ' becomes an empty string.
        DAVerteil.SelectCommand.Parameters.AddWithValue("@batchid", If(Rsg.BatchID, ""))
        DAVerteil.SelectCommand.Parameters.AddWithValue("@partid", If(Rsg.PartID, ""))
        DAVerteil.SelectCommand.Parameters.AddWithValue("@testid", If(TestID, ""))
        DAVerteil.Fill(ds, "DT_Verteil")
        CBVerteil = New OleDb.OleDbCommandBuilder(DAVerteil)
        DTVerteil = ds.Tables("DT_Verteil")
    End Sub

    ''' <summary>
    ''' Example: ms "VOC" with einheit "V" gives the translated text for VOC followed by " [V]", or
    ''' "VOC [V]" when no translation exists.
    ''' </summary>
    Public Function holmesart(ms As String, einheit As String) As String
        'liefert fuer Holmes die entsprechnde Texte
        Return GetLingu(ms) & " [" & einheit & "]"
    End Function
    Public Function GetLingu(t As String) As String
        'Text zum Schluessel t aus der Tabelle sprache (Schluessel, Deutsch, Englisch), Spalte spr_nr
        If Not IsNothing(DTSp) Then
            ' A linear scan runs on every call. The key match is exact and case-sensitive, and the
            ' first matching row wins. spr_nr must be a valid column index of DTSp, or the row
            ' lookup throws.
            For Each z As DataRow In DTSp.Rows
                If z(0).ToString = t Then Return z(spr_nr).ToString
            Next
        End If
        ' When there is no table, as when DBauf could not read the language table, or no key
        ' matches, the key itself is returned, so the text shows the raw key instead of failing.
        Return t
    End Function

    Public spr_nr As Integer
    Public testfunktion As Boolean
    ''' <summary>
    ''' Indices 0 to 800, so 801 blocks.
    ''' </summary>
    Public Brimenix(800) As BrimenixBlock
    Public g As grunddaten
    Public gd As grunddaten
    Public a As allgemein           'allgemeine parameter
    Public op As rsoptions
    Public Rsg As gtabelle

    Public RD As readings

    Public R As run


    Public Grw(10) As grafwert
    Public rs As rsstatus
    ''' <summary>
    ''' Indices 0 to 100; ResultToDb uses its J directly as the index, so J must stay in that range.
    ''' </summary>
    Public takt(100) As test
    Public pn As Object
    Public maxlive As Integer
    Public oSR As Object
    Public anzahl_dia As Object
    ''' <summary>
    ''' Shared by GetLicKey and GetVerifyKey; each call overwrites it with the text that function
    ''' returns.
    ''' </summary>
    Public skey As String

    ''' <summary>
    ''' Joins four groups with hyphens and also leaves the result in skey.
    ''' </summary>
    Public Function GetLicKey() As String
        skey = "XXXXXX"
        skey = skey & "-XXXXXX"
        skey = skey & "-XXXXXX"
        skey = skey & "-XXXXXX"
        Return skey
    End Function

    ''' <summary>
    ''' Declared without a return type, so it returns Object holding the string.
    ''' </summary>
    Public Function GetVerifyKey()
        skey = "XXX-XX"
        skey = skey & "-XXXXX"
        Return skey
    End Function
    ''' <summary>
    ''' Digit strings: each character after the first becomes a letter, alternating code 90 minus
    ''' the digit and code 65 plus the digit. Example: "1234" skips "1", then 2 gives 88 (X), 3
    ''' gives 68 (D) and 4 gives 86 (V), so the result is "XDV". upair starts as False, so the first
    ''' emitted character always uses the 90-minus rule.
    ''' </summary>
    Public Function CreateId(t As String) As String
        Dim i, max, k As Integer
        Dim ret As String
        Dim dm As Integer
        Dim upair As Boolean
        ret = ""
        k = 90
        t = Trim(t)
        ' IsNumeric also accepts forms such as "1.5" or "-3"; Val gives 0 for a point or sign
        ' character, so such a position becomes Z or A.
        If IsNumeric(t) Then
            max = t.Length - 1
            For i = 1 To max
                ' The hyphen goes before the character from index 7, and that character is still
                ' appended.
                If i = 7 Then ret = ret & "-"
                If upair Then
                    upair = False
                    ret = ret & Chr(65 + Val(t.Substring(i, 1)))
                Else
                    upair = True
                    ret = ret & Chr(k - Val(t.Substring(i, 1)))
                End If
            Next
        Else
            ' Other text: each character, counted from 1, yields a number as decimal text,
            ' alternating 90 minus its code and its code minus 65. The seventh character is
            ' skipped without breaking the alternation. Example: "ABCD" gives 25, 1, 23, 3, joined
            ' as "251233", and the trim below leaves "5123". Codes above 90, such as lowercase
            ' letters, yield negative numbers with a minus sign.
            Dim n As Integer
            ' This local a hides the module's a field, the allgemein settings, inside this branch.
            Dim a As String
            n = Len(t)
            For i = 1 To n
                a = Mid(t, i, 1)
                dm = Asc(a)
                If i = 7 Then Continue For
                If upair Then
                    upair = False

                    ret = ret & Format$(dm - Asc("A"), "")
                Else
                    upair = True

                    ret = ret & Format$(k - dm, "")
                End If
            Next
            ' The first and last characters are dropped; a result of five characters or fewer
            ' becomes empty.
            If Len(ret) > 5 Then
                ret = Mid(ret, 2, Len(ret) - 2)
            Else
                ret = ""
            End If
        End If
        Return ret
    End Function
End Module
