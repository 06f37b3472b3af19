' Writes test-station records into database tables through ADO: unit header rows, run rows and
' per-test result rows. All the write methods use one module-level connection, so ADOAuf must run
' before any of them and ADOZu after. Most methods look up a key and add a row only when it is
' missing, while resultschreiben always adds one. Run IDs are built from the unit ID and the
' current time, and result IDs start with part of a run ID, which links each result to its run.
Imports System.Data.Odbc
Imports System.Data.OleDb

Module adodb1

    ''' <summary>
    ''' Stays Nothing until ADOAuf assigns and opens it.
    ''' </summary>
    Dim db As ADODB.Connection

    ''' <summary>
    ''' Only SchreibKopfDaten uses this recordset, and it closes it before returning. The other
    ''' methods declare a local recordset of the same name, which hides this one.
    ''' </summary>
    Dim TB As New ADODB.Recordset


    Public Sub SchreibKopfDaten(Unittype As String, UnitID As String)
        Dim SQL As String = "Unitid = '" & UnitID.Trim & "'"
        ' A cursor type of 3 gives a static cursor and a lock type of 3 gives optimistic locking,
        ' which allows AddNew and Update.
        TB.Open("tblVoltechATUnitID", Db, 3, 3)
        TB.Find(SQL)
        ' EOF after Find means no row has this UnitID, so the unit is inserted. Otherwise the
        ' stored AtUnitID is reused.
        If TB.EOF Then
            TB.AddNew()

            TB.Fields("AtUnitID").Value = Unittype & UnitID
            g.AtUnitID = Unittype & UnitID
            g.UnitID = UnitID
            TB.Fields("unittype").Value = Unittype
            TB.Fields("UnitID").Value = UnitID
            TB.Fields("firmwareid").Value = g.ATFirmware
            TB.Update()
        Else
            g.AtUnitID = TB.Fields("AtUnitID").Value
            g.UnitID = UnitID
        End If
        TB.Close()

    End Sub

    Public Sub RunSchreiben(OAResult As String)
        'formateiert tabelle : XXXXXXXXXXYYYYMMDDHHNNSS  darin enthalten individua id, jahr, Monat, tag, stunden, Minuten, Sekunden

        Dim TB As New ADODB.Recordset
        ' The run ID is the trimmed unit ID followed by eight date digits and six time digits. For
        ' example, unit "A1" gives "A1" plus 14 digits, so two calls in the same second produce
        ' the same ID.
        Dim RunID As String = g.UnitID.Trim & Format(Now, "yyyyMMdd") & Format(Now, "HHmmss")

        TB.Open("tblvoltechRunId", Db, 3, 3)
        TB.Find("Runid = '" & RunID & "'")
        If TB.EOF Then

            TB.AddNew()
            TB.Fields("RunID").Value = RunID
            TB.Fields("date").Value = Now
            TB.Fields("time").Value = Now
            TB.Fields("AtUnitID").Value = g.AtUnitID
            TB.Fields("PartID").Value = g.PartID
            TB.Fields("FixtureID").Value = g.FixtureID
            TB.Fields("OperatorID").Value = g.Benutzer
            TB.Fields("batchID").Value = g.BatchID
            TB.Fields("TransformerSerialNo").Value = g.partseriennummer
            TB.Fields("OverallResult").Value = OAResult
            TB.Update()
        Else
            RunID = TB.Fields("RunID").Value
        End If
        TB.Close()
        TB = Nothing
    End Sub


    Public Sub resultschreiben(RunId As String, i As Integer, j As Integer)
        Dim TB As New ADODB.Recordset

        TB.Open("tblvoltechResults", Db, 3, 3)
        ' Takes the first 18 characters of RunId, then i−2 as four digits, then j as two digits.
        ' For example, i=5 and j=3 append "0003" and "03". Substring throws if RunId has fewer
        ' than 18 characters.
        Dim resultId As String = RunId.Substring(0, 18) & Format(i - 2, "0000") & Format(j, "00")

        TB.AddNew()
        TB.Fields("resultid").Value = resultId
        TB.Fields("RunID").Value = RunId
        TB.Fields("testid").Value = takt(j).TestID
        TB.Fields("testno").Value = j
        TB.Fields("result").Value = takt(j).Wert
        TB.Fields("teststatus").Value = ""
        TB.Fields("OC_Comp").Value = "N/A"
        TB.Fields("SC_Comp").Value = "N/A"
        TB.Fields("Load_Comp").Value = "N/A"
        TB.Update()
        TB.Close()
    End Sub


    Public Sub SRunID(RunID As String)
        Dim TB As New ADODB.Recordset

        TB.Open("tblvoltechrunid", db, 3, 3)
        TB.Find("RunID = '" & RunID & "'")
        If TB.EOF Then
            TB.AddNew()
            TB.Fields("RunID").Value = RunID
            TB.Fields("Date").Value = g.Datum & " " & R.Time.ToString("HH:mm:ss")
            ' Copies the combined date-and-time value that was just assigned to Date.
            TB.Fields("TIME").Value = TB.Fields("Date")
            TB.Fields("ATUnitID").Value = g.AtUnitID
            TB.Fields("PartID").Value = R.Part
            TB.Fields("FixtureID").Value = g.FixtureID
            TB.Fields("OperatorID").Value = g.Benutzer
            TB.Fields("BatchID").Value = g.BatchID
            TB.Fields("Transformerserialno").Value = R.SerialNr
            TB.Fields("OverallResult").Value = R.Pass
            TB.Fields("Progid").Value = 0
            TB.Update()
        End If
        TB.Close()
    End Sub


    Public Sub SResult(ResultID As String, NR As Integer)
        Dim TB As New ADODB.Recordset
        TB.Filter = "ResultID = '" & Replace(ResultID, "'", "''") & "'"
        ' Doubling single quotes keeps the ID intact inside the SQL literal. The query returns at
        ' most the matching rows, so EOF means the result is new.
        TB.Open("select * from tblvoltechresults Where ResultID = '" & Replace(ResultID, "'", "''") & "'", db, 3, 3)
        If TB.EOF Then
            TB.AddNew()
            TB.Fields("ResultID").Value = ResultID
            TB.Fields("RunID").Value = g.RunID
            TB.Fields("testID").Value = takt(NR).TestID.Trim
            TB.Fields("TestNo").Value = NR
            TB.Fields("OC_Comp").Value = takt(NR).OC_Comp
            TB.Fields("SC_Comp").Value = takt(NR).SC_Comp
            TB.Fields("Load_Comp").Value = takt(NR).Load_Comp
            TB.Fields("Result").Value = takt(NR).Result
            TB.Fields("TestStatus").Value = takt(NR).TestStatus
            TB.Fields("PassFail").Value = R.Pass
            TB.Update()
        End If
        TB.Close()
        TB = Nothing
    End Sub

    Public Sub ADOAuf()
        ' Creates a new connection on every call. ADOZu closes it and sets it back to Nothing.
        db = New ADODB.Connection
        db.ConnectionString = CONNSTRING
        db.Open()
    End Sub

    Public Sub ADOZu()
        db.Close()
        db = Nothing
    End Sub


End Module
