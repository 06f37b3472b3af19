''' <summary>
''' Writes test definitions, measuring-unit identities, runs and per-test results to an OLE DB
''' database, and holds the shared DataSet state that the MySQL module DatenBankMy also uses. DBauf
''' must run first: it fills DS and binds DTTest, DTUnit and the sprache table. On the OLE DB branch
''' it also opens Con and builds the OLE DB adapters. The DS* writers add one row to a DataTable and
''' push it with that adapter's Update. UnitSchreiben, RunToDB and ResultToDb instead send
''' parameterised commands straight over Con. Insert errors are shown with MsgBox and not rethrown.
''' </summary>
Module DatenBank
    ''' <summary>
    ''' Opened only by DBauf's non-MySQL branch and left open; UnitSchreiben, RunToDB and ResultToDb
    ''' run their commands over it.
    ''' </summary>
    Public Con As OleDb.OleDbConnection
    ''' <summary>
    ''' Holds every filled table; the DS* writers hand it, with a table name, to each adapter's
    ''' Update.
    ''' </summary>
    Public DS As DataSet
    ''' <summary>
    ''' Row shared by every DS* writer here and in DatenBankMy; each call replaces it with a fresh
    ''' row before adding it.
    ''' </summary>
    Public DR As DataRow

    Public DTRun As DataTable
    ''' <summary>
    ''' Connection string DBauf uses only for the sprache table; every other table uses CONNSTRING.
    ''' </summary>
    Public SPSTRING As String
    ''' <summary>
    ''' Set by DBauf from ConStr for the active configuration.
    ''' </summary>
    Public CONNSTRING As String
    Public DARun As OleDb.OleDbDataAdapter
    Public CBRun As OleDb.OleDbCommandBuilder

    Public DTTest As DataTable
    Public DAtest As OleDb.OleDbDataAdapter
    Public CBTest As OleDb.OleDbCommandBuilder
    ''' <summary>
    ''' Bound to DTTest by DBauf, so controls on it see rows added by DSTestid.
    ''' </summary>
    Public BStest As BindingSource

    Public DTUnit As DataTable
    Public DAUnit As OleDb.OleDbDataAdapter
    Public CBUnit As OleDb.OleDbCommandBuilder

    Public DTResult As DataTable
    Public DAResult As OleDb.OleDbDataAdapter
    Public CBResult As OleDb.OleDbCommandBuilder

    Public DTSp As DataTable
    Public DASp As OleDb.OleDbDataAdapter
    Public CBSp As OleDb.OleDbCommandBuilder

    Public BSSp As BindingSource

    Public DTVerteil As DataTable
    Public DAVerteil As OleDb.OleDbDataAdapter
    Public CBVerteil As OleDb.OleDbCommandBuilder
    Public BSVerteil As BindingSource
    '
    Public Sub DSTestid(Xtest As Mtrafo.test)
        '
        Try
            '
            DR = DTTest.NewRow
            ' TestID is trimmed; the other fields are stored as given.
            DR.Item("testid") = Xtest.TestID.Trim
            DR.Item("testmnemonic") = Xtest.Mnemonic
            DR.Item("testunits") = Xtest.Eh
            DR.Item("CheckType") = Xtest.Checktyp
            DR.Item("MinLimit") = Xtest.MinLimit
            DR.Item("MaxLimit") = Xtest.MaxLimit
            DTTest.Rows.Add(DR)
            ' Update sends every row still marked Added, using the INSERT that CBTest derived from
            ' the SELECT. A row left over from an earlier failed call is therefore retried
            ' together with this one.
            DAtest.Update(DS, "DT_tblvoltechTestID")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '
    Public Sub DSUnitId() ' Messgerät eintragen in Tabelle DT_tblVoltechATUnitID
        Try
            DR = DTUnit.NewRow
            DR.Item("ATUnitID") = g.AtUnitID
            DR.Item("Unittype") = g.UnitTyp
            ' Trim throws if UnitID or ATFirmware is Nothing. The Catch then shows the message,
            ' and no row is added because Rows.Add has not run yet.
            DR.Item("UnitID") = g.UnitID.Trim
            DR.Item("FirmwareID") = g.ATFirmware.Trim
            DTUnit.Rows.Add(DR)
            DAUnit.Update(DS, "DT_tblVoltechATUnitID")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '
    Public Sub UnitSchreiben()
        ' Checks Con for an existing unit row and writes one only when none is found. The
        ' IsNothing test returns early, so no unit row is written without an ID.
        Dim CMD As New OleDb.OleDbCommand
        ' Local reader shadows the module-level DataRow DR inside this method.
        Dim DR As OleDb.OleDbDataReader
        Dim Ifound As Boolean
        '
        If IsNothing(g.AtUnitID) Then Exit Sub
        CMD.Connection = Con
        ' OLE DB binds ? markers by position, so the parameter name below is only a label.
        CMD.CommandText = "Select * from tblVoltechATUnitID WHERE ATUnitID = ?"
        CMD.Parameters.Add("ATUnitID", OleDb.OleDbType.VarChar).Value = g.AtUnitID
        ' Not inside a Try, so a closed Con or a query error propagates to the caller.
        DR = CMD.ExecuteReader
        Ifound = False
        If DR.HasRows Then
            Ifound = True
        Else
            Ifound = False
        End If
        ' Only HasRows was needed, so no row is read; closing frees Con for the next command.
        DR.Close()
        ' Example: if the ATUnitID already has a row, Ifound is True and nothing is written;
        ' otherwise DSUnitId inserts one.
        If Not Ifound Then DSUnitId()
    End Sub
    '
    Public Sub DSResult(RD2 As Mtrafo.readings)
        '
        Try
            ' RD2.Reading goes to column Result and RD2.Pass to PassFail; the other fields map by
            ' name.
            DR = DTResult.NewRow
            DR.Item("ResultID") = RD2.ResultID
            DR.Item("RunID") = RD2.RunID
            DR.Item("TestID") = RD2.TestID
            DR.Item("TestNo") = RD2.TestNr
            DR.Item("OC_Comp") = RD2.OC_Comp
            DR.Item("SC_Comp") = RD2.SC_Comp
            DR.Item("Load_Comp") = RD2.Load_Comp
            DR.Item("Result") = RD2.Reading
            DR.Item("testStatus") = RD2.testStatus
            DR.Item("PassFail") = RD2.Pass
            DTResult.Rows.Add(DR)
            DAResult.Update(DS, "DT_tblVoltechResults")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '
    Public Sub DSRunid(Run_ID As String)
        Try
            ' The row combines the given Run_ID with values from g and R, and Progid is always 0.
            DR = DTRun.NewRow
            DR.Item("Runid") = Run_ID
            DR.Item("ATUnitID") = g.AtUnitID
            DR.Item("PartID") = R.Part
            DR.Item("FixtureID") = g.FixtureID
            DR.Item("OperatorID") = g.Benutzer
            DR.Item("BatchID") = g.BatchID
            DR.Item("Transformerserialno") = R.SerialNr
            DR.Item("OverallResult") = R.Pass
            DR.Item("Progid") = 0
            DTRun.Rows.Add(DR)
            ' Passes the DataTable itself instead of DS plus a name; the effect is the same, and
            ' the added row is sent through the adapter's INSERT.
            DARun.Update(DS.Tables("DT_tblvoltechrunid"))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '
    Public Sub DBauf()
        '
        DS = New DataSet 'Dataset erzeugen
        ' The same index into the configuration also picks the database type below.
        CONNSTRING = ConStr(g.AktKonf)
        ' Any value other than MySqlType takes the OLE DB branch. Only that branch sets Con and
        ' the OLE DB adapters used elsewhere in this module.
        If g.SQL(g.AktKonf) = MySqlType Then 'Wenn ausgewählt mySQL sonst Access
            ConMy = New MySql.Data.MySqlClient.MySqlConnection
            ConMy.ConnectionString = CONNSTRING
            ConMy.Open() 'Connection öffnen
            ' An adapter built from a connection string owns its own connection, which Fill opens
            ' and closes itself; ConMy stays open for the direct commands in DatenBankMy.
            DAtestMy = New MySql.Data.MySqlClient.MySqlDataAdapter("SELECT * FROM tblVoltechtestid", CONNSTRING)
            DAtestMy.Fill(DS, "DT_tblVoltechtestid")   'Quelle,SQLText
            ' The builder derives INSERT, UPDATE and DELETE from the SELECT, which is what lets
            ' DSTestidMy call Update.
            CBTestMy = New MySql.Data.MySqlClient.MySqlCommandBuilder(DAtestMy)  'Build Command für DataAdapter
            ' DataSet table lookup ignores case when only one table matches, so this name finds
            ' the table filled as DT_tblVoltechtestid.
            DTTest = DS.Tables("DT_tblVoltechTestID")   'Def.Datatable=Tabelle im Dataset
            BStest = New BindingSource  'Def.Bindingsource zum binden des dataset an Datenquelle 
            BStest.DataSource = DTTest

            DAUnitMy = New MySql.Data.MySqlClient.MySqlDataAdapter("SELECT * FROM tblVoltechATUnitID", CONNSTRING)
            DAUnitMy.Fill(DS, "DT_tblVoltechATUnitID")   'Quelle,SQLText
            CBUnitMy = New MySql.Data.MySqlClient.MySqlCommandBuilder(DAUnitMy)  'Build Command für DataAdapter
            DTUnit = DS.Tables("DT_tblVoltechATUnitID")   'Def.Datatable=Tabelle im Dataset
            ' The language table is optional. Any failure here is swallowed, DTSp and BSSp keep
            ' their old values, and DBauf completes normally.
            Try
                DASpMy = New MySql.Data.MySqlClient.MySqlDataAdapter("SELECT * FROM sprache", SPSTRING)
                DASpMy.Fill(DS, "DT_sprache")  'Quelle,SQLText  ,table name in Dataset
                CBSpMy = New MySql.Data.MySqlClient.MySqlCommandBuilder(DASpMy) 'Build Command für DataAdapter
                DTSp = DS.Tables("DT_sprache") 'Def. Datatable Name=table Name in Dataset
                BSSp = New BindingSource
                BSSp.DataSource = DS.Tables("DT_Sprache")
            Catch ex As Exception
            End Try
            '
        Else
            ' Mirrors the MySQL branch with OLE DB types; Con is opened here and kept open.
            Con = New OleDb.OleDbConnection   ' Define Connection
            Con.ConnectionString = CONNSTRING ' Define connection string
            Con.Open()   ' Open connection
            DAtest = New OleDb.OleDbDataAdapter("SELECT * FROM tblVoltechtestid", CONNSTRING)
            DAtest.Fill(DS, "DT_tblVoltechtestid")   'Quelle,SQLText
            CBTest = New OleDb.OleDbCommandBuilder(DAtest)  'Build Command für DataAdapter
            DTTest = DS.Tables("DT_tblVoltechTestID")   'Def.Datatable=Tabelle im Dataset
            BStest = New BindingSource  'Def.Bindingsource zum binden des dataset an Datenquelle 
            BStest.DataSource = DTTest

            DAUnit = New OleDb.OleDbDataAdapter("SELECT * FROM tblVoltechATUnitID", CONNSTRING)
            DAUnit.Fill(DS, "DT_tblVoltechATUnitID")   'Quelle,SQLText
            CBUnit = New OleDb.OleDbCommandBuilder(DAUnit)  'Build Command für DataAdapter
            DTUnit = DS.Tables("DT_tblVoltechATUnitID")   'Def.Datatable=Tabelle im Dataset
            ' Same optional load as above: a failure is ignored.
            Try
                DASp = New OleDb.OleDbDataAdapter("SELECT * FROM sprache", SPSTRING)
                DASp.Fill(DS, "DT_sprache")  'Quelle,SQLText  ,table name in Dataset
                CBSp = New OleDb.OleDbCommandBuilder(DASp) 'Build Command für DataAdapter
                DTSp = DS.Tables("DT_sprache") 'Def. Datatable Name=table Name in Dataset
                BSSp = New BindingSource
                BSSp.DataSource = DS.Tables("DT_Sprache")
            Catch ex As Exception
            End Try
        End If
    End Sub
    '
    Public Function RunToDB(SQLtext As String, ti As Date) As Boolean
        '
        Dim CMD As New OleDb.OleDbCommand
        Dim DR As OleDb.OleDbDataReader
        Dim ifound As Boolean = False

        ' The caller's SQLtext is run as an existence check. Any returned row means the run is
        ' already stored: nothing is inserted and the function returns True.
        CMD.Connection = Con
        CMD.CommandText = SQLtext
        ' No Try around the lookup, so its errors reach the caller.
        DR = CMD.ExecuteReader
        If DR.HasRows Then
            ifound = True
        Else
            ifound = False
        End If
        DR.Close()
        If Not ifound Then
            ' The command object is reused for the INSERT; clearing leaves only the ten parameters
            ' below.
            CMD.Parameters.Clear()
            ' Date and Time are bracketed because they are reserved words in Access SQL. Both
            ' receive the same ti, so one timestamp fills both columns.
            SQLtext = "INSERT INTO tblVoltechRunID ( RunID,[Date],[Time],ATUnitID,PartID,FixtureID,OperatorID,BatchID,TransformerSerialNo,OverallResult) VALUES  "
            SQLtext = SQLtext + "(?,?,?,?,?,?,?,?,?,?)"
            CMD.CommandText = SQLtext
            ' Add order must match the column list, because the ? markers bind by position.
            CMD.Parameters.Add("RunID", OleDb.OleDbType.VarChar).Value = g.RunID
            CMD.Parameters.Add("Date", OleDb.OleDbType.DBTimeStamp).Value = ti
            CMD.Parameters.Add("Time", OleDb.OleDbType.DBTimeStamp).Value = ti
            CMD.Parameters.Add("ATUnitID", OleDb.OleDbType.VarChar).Value = g.AtUnitID.ToString
            CMD.Parameters.Add("PartID", OleDb.OleDbType.VarChar).Value = g.PartID.ToString
            CMD.Parameters.Add("FixtureID", OleDb.OleDbType.VarChar).Value = g.FixtureID.ToString
            CMD.Parameters.Add("OperatorID", OleDb.OleDbType.VarChar).Value = g.Benutzer
            CMD.Parameters.Add("BatchID", OleDb.OleDbType.VarChar).Value = g.BatchID.ToString
            CMD.Parameters.Add("TransformerSerialNo", OleDb.OleDbType.VarChar).Value = R.SerialNr
            CMD.Parameters.Add("Overallresult", OleDb.OleDbType.VarChar).Value = R.Pass
            ' A failed insert is shown only; the function still returns False.
            Try
                CMD.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
        '
        RunToDB = ifound
        '
    End Function

    '
    Public Sub ResultToDb(resultid As String, J As Integer)
        '
        Dim sqltext As String
        ' J both indexes takt and is stored as TestNo. Example: J = 3 writes takt(3)'s values with
        ' TestNo 3 under the current RunID.
        Dim CMD As New OleDb.OleDbCommand

        CMD.Connection = Con
        sqltext = "INSERT INTO tblVoltechResults ( ResultID,RunID,TestID,TestNo,OC_Comp,SC_Comp,Load_Comp,Result,TestStatus,PassFail) VALUES  "
        sqltext = sqltext + "(?,?,?,?,?,?,?,?,?,?)"
        CMD.CommandText = sqltext
        CMD.Parameters.Clear()
        CMD.Parameters.Add("ResultID", OleDb.OleDbType.VarChar).Value = resultid
        CMD.Parameters.Add("RunID", OleDb.OleDbType.VarChar).Value = g.RunID
        CMD.Parameters.Add("TestID", OleDb.OleDbType.VarChar).Value = takt(J).TestID.Trim
        CMD.Parameters.Add("TestNo", OleDb.OleDbType.Integer).Value = J
        ' The three compensation values are stored as text via ToString, while Result is sent as a
        ' Double.
        CMD.Parameters.Add("OC_Comp", OleDb.OleDbType.VarChar).Value = takt(J).OC_Comp.ToString
        CMD.Parameters.Add("SC_Comp", OleDb.OleDbType.VarChar).Value = takt(J).SC_Comp.ToString
        CMD.Parameters.Add("Load_Comp", OleDb.OleDbType.VarChar).Value = takt(J).Load_Comp.ToString
        CMD.Parameters.Add("Result", OleDb.OleDbType.Double).Value = takt(J).Result
        CMD.Parameters.Add("TestStatus", OleDb.OleDbType.VarChar).Value = takt(J).TestStatus
        ' PassFail stores R.Pass as the caller set it for this value.
        CMD.Parameters.Add("Passfail", OleDb.OleDbType.VarChar).Value = R.Pass
        ' Errors are shown and the result is not retried.
        Try
            CMD.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Module
