''' <summary>
''' Keeps one shared DataSet plus, per table, a data table, a data adapter, a command builder and a
''' binding source as module-wide fields. DBauf picks OleDb or MySQL from the active configuration,
''' checks that a connection opens, then fills the test and unit tables and wires their adapters and
''' builders. Each DS writer builds one new row from Mtrafo values, adds it to its table and sends
''' it to the database at once through the matching adapter, so its table and adapter must be
''' assigned first. On failure the writers show the message, drop the pending row and set
''' Mtrafo.g.abbruch so callers can stop.
''' </summary>
Module DatenBank
    ''' <summary>
    ''' Built by DBauf from the active configuration's connection string; the adapters take it
    ''' directly and open and close their own connections during Fill and Update.
    ''' </summary>
    Public CONNSTRING As String
    Public SPSTRING As String
    ''' <summary>
    ''' Set to True by the MySQL branch of DBauf and to False by the OleDb branch; left unchanged
    ''' when the connection test fails.
    ''' </summary>
    Public Mys As Boolean
    Public DS As DataSet
    Public DR As DataRow
    Public DRV As DataRowView
    Public DTRun As DataTable
    ''' <summary>
    ''' Fields with no As clause are Object, so they hold either an OleDb or a MySQL object, and
    ''' every call on them, such as Update, is resolved at run time.
    ''' </summary>
    Public DaRun
    Public DARunOL As OleDb.OleDbDataAdapter
    Public DARunMy As MySql.Data.MySqlClient.MySqlDataAdapter
    Public CBRun
    Public CBRunOl As OleDb.OleDbCommandBuilder
    Public CBRunmy As MySql.Data.MySqlClient.MySqlCommandBuilder
    Public BSRun As BindingSource
    Public BSRun2 As BindingSource
    Public DTTest As DataTable
    Public DTTest2 As DataTable
    Public DAtest
    Public DAtestOl As OleDb.OleDbDataAdapter
    Public DAtestMy As MySql.Data.MySqlClient.MySqlDataAdapter
    Public CBTest
    Public CBTestOl As OleDb.OleDbCommandBuilder
    Public CBTestMy As MySql.Data.MySqlClient.MySqlCommandBuilder
    Public BSTest As BindingSource
    Public BSTest2 As BindingSource
    Public DTUnit As DataTable
    Public DAUnit
    Public DAUnitOl As OleDb.OleDbDataAdapter
    Public DAUnitMy As MySql.Data.MySqlClient.MySqlDataAdapter
    Public CBUnit
    Public CBUnitOL As OleDb.OleDbCommandBuilder
    Public CBUnitMy As MySql.Data.MySqlClient.MySqlCommandBuilder
    Public BSUnit As BindingSource

    Public DTResult As DataTable
    Public DAresult
    Public DAResultOl As OleDb.OleDbDataAdapter
    Public DAResultMy As OleDb.OleDbDataAdapter
    Public CBResult
    Public CBResultOL As OleDb.OleDbCommandBuilder
    Public CBResultMy As MySql.Data.MySqlClient.MySqlCommandBuilder
    Public BSResult As BindingSource

    Public DTVerteil As DataTable
    Public DAVerteilOl As OleDb.OleDbDataAdapter
    Public DAVerteil
    Public CBVerteilOl As OleDb.OleDbCommandBuilder
    Public CBVerteilMy As MySql.Data.MySqlClient.MySqlCommandBuilder
    Public BSVerteil As BindingSource

    Public DTSp As DataTable
    Public DASP
    Public DASpOl As OleDb.OleDbDataAdapter
    Public DASpMy As MySql.Data.MySqlClient.MySqlDataAdapter
    Public CBSP
    Public CBSpOl As OleDb.OleDbCommandBuilder
    Public CBSpMy As MySql.Data.MySqlClient.MySqlCommandBuilder
    Public BSSp As BindingSource

    Public DABatch
    Public DaBatchol As OleDb.OleDbDataAdapter
    Public DaBatchMy As MySql.Data.MySqlClient.MySqlDataAdapter
    Public DTBatch As DataTable
    Public BsBatch As BindingSource
    Public DAprüfer
    Public DaprüferOL As OleDb.OleDbDataAdapter
    Public DaprüferMy As MySql.Data.MySqlClient.MySqlDataAdapter
    Public DTPrüfer As DataTable
    Public BsPrüfer As BindingSource
    Public DaPart
    Public DaPartOl As OleDb.OleDbDataAdapter
    Public DaPartMy As MySql.Data.MySqlClient.MySqlDataAdapter
    Public DTPart As DataTable
    Public Bspart As BindingSource
    Public Sub DSTestid(ByVal Xtest As Mtrafo.test)
        Try
                DR = DTTest.NewRow
                ' If TestID is Nothing, Trim throws before the row is added; DR is then Detached
                ' rather than Added, so the Catch only reports and sets abbruch.
                DR.Item("testid") = Xtest.TestID.Trim()
                DR.Item("testmnemonic") = Xtest.Mnemonic
                DR.Item("testunits") = Xtest.Eh
                DR.Item("CheckType") = Xtest.Checktyp
                DR.Item("MinLimit") = Xtest.MinLimit
                DR.Item("MaxLimit") = Xtest.MaxLimit
                ' The row is added before Update. If Update throws, the Catch takes it out again, so
                ' the next Update on this table does not send it again.
                DTTest.Rows.Add(DR)
                ' Update sends only rows in the Added, Modified or Deleted state, using the INSERT
                ' made by the command builder; after success the row becomes Unchanged.
                DAtest.Update(DS, "DT_tblvoltechTestID")
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Not saved: the pending row is dropped and abbruch tells the caller, as in DBauf.
            If DR?.RowState = DataRowState.Added Then DR.RejectChanges()
            Mtrafo.g.abbruch = True
        End Try
        Exit Sub
    End Sub

    Public Sub DSUnitId()
        Try
                DR = DTUnit.NewRow
                DR.Item("ATUnitID") = Mtrafo.g.AtUnitID
                DR.Item("Unittype") = Mtrafo.g.UnitTyp
                DR.Item("UnitID") = Mtrafo.g.UnitID.Trim()
                DR.Item("FirmwareID") = Mtrafo.g.ATFirmware.Trim()
                DTUnit.Rows.Add(DR)
                DAUnit.Update(DS, "DT_tblVoltechATUnitID")
        Catch ex As Exception
            MsgBox(ex.Message)
            If DR?.RowState = DataRowState.Added Then DR.RejectChanges()
            Mtrafo.g.abbruch = True
        End Try
    End Sub

    Public Sub DSResult(ByVal RD2 As Mtrafo.readings)
        Try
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
                DAresult.Update(DS, "DT_tblVoltechResults")
        Catch ex As Exception
            MsgBox(ex.Message)
            If DR?.RowState = DataRowState.Added Then DR.RejectChanges()
            Mtrafo.g.abbruch = True
        End Try
        Exit Sub
    End Sub

    Public Sub DSRunid(ByVal Run_ID As String)
        Try
            DR = DTRun.NewRow
            DR.Item("Runid") = Run_ID
            DR.Item("ATUnitID") = Mtrafo.g.AtUnitID
            DR.Item("PartID") = Mtrafo.R.Part
            DR.Item("FixtureID") = Mtrafo.g.FixtureID
            DR.Item("OperatorID") = Mtrafo.g.Benutzer
            DR.Item("BatchID") = Mtrafo.g.BatchID
            DR.Item("Transformerserialno") = Mtrafo.R.SerialNr
            DR.Item("OverallResult") = Mtrafo.R.Pass
            ' Progid is always written as 0 here.
            DR.Item("Progid") = 0
            DTRun.Rows.Add(DR)
            ' Unlike the other writers, this one passes the DataTable itself to Update; DTRun and
            ' DaRun must already be assigned, and DBauf does not assign them.
            DaRun.Update(DS.Tables("DT_tblvoltechrunid"))
        Catch ex As Exception
            MsgBox(ex.Message)
            If DR?.RowState = DataRowState.Added Then DR.RejectChanges()
            Mtrafo.g.abbruch = True
        End Try
    End Sub

    Public Sub DBauf()
        ' DS is replaced before the connection test, so after a failed test DS is a new empty
        ' DataSet while DTTest and the other table fields still point at the previous one.
        DS = New DataSet
        Dim db As Object
        ' Each configuration has a type code; 0 and any unmatched code both give OleDb with the
        ' plain string, MsSqlType gives OleDb with a 60-second connect timeout, and MySqlType
        ' gives a MySQL connection with the same timeout.
        Select Case Mtrafo.g.SQL(Mtrafo.g.AktKonf)
            Case 0
                db = New OleDb.OleDbConnection
                CONNSTRING = Mtrafo.ConStr(Mtrafo.g.AktKonf)
            Case MsSqlType
                db = New OleDb.OleDbConnection
                CONNSTRING = Mtrafo.ConStr(Mtrafo.g.AktKonf) & ";Connect Timeout=60"
            Case MySqlType
                db = New MySql.Data.MySqlClient.MySqlConnection
                CONNSTRING = Mtrafo.ConStr(Mtrafo.g.AktKonf) & ";Connect Timeout=60"
            Case Else
                db = New OleDb.OleDbConnection
                CONNSTRING = Mtrafo.ConStr(Mtrafo.g.AktKonf)
        End Select
        Try
            ' db is Object, so ConnectionString, Open and Close bind at run time to whichever
            ' connection type was created; opening and closing at once only checks reachability,
            ' and no connection stays open.
            db.ConnectionString = CONNSTRING
            db.Open()
            db.Close()
        Catch ex As Exception
            MsgBox("keine Verbindung ")
            Mtrafo.g.abbruch = True
            Exit Sub
        End Try

        If Mtrafo.g.SQL(Mtrafo.g.AktKonf) = MySqlType Then
            ' Fill names the table DT_tblVoltechtestid; the differently cased names used later
            ' still reach it because DataSet table lookup falls back to a case-insensitive match
            ' when only one name fits.
            DAtest = New MySql.Data.MySqlClient.MySqlDataAdapter("SELECT * FROM tblVoltechtestid", CONNSTRING)
            DAtest.Fill(ds, "DT_tblVoltechtestid")
            ' The command builder attached to the adapter lets Update generate the INSERT for new
            ' rows from this SELECT.
            CBTest = New MySql.Data.MySqlClient.MySqlCommandBuilder(DAtest)
            DTTest = DS.Tables("DT_tblVoltechTestID")
            BSTest = New BindingSource
            BSTest.DataSource = DTTest
            DAUnit = New MySql.Data.MySqlClient.MySqlDataAdapter("SELECT * FROM tblVoltechATUnitID", CONNSTRING)
            DAUnit.Fill(ds, "DT_tblVoltechATUnitID")
            CBUnit = New MySql.Data.MySqlClient.MySqlCommandBuilder(DAUnit)
            DTUnit = DS.Tables("DT_tblVoltechATUnitID")
            BSUnit = New BindingSource
            BSUnit.DataSource = DTUnit
            Mys = True
        Else

            DAtest = New OleDb.OleDbDataAdapter("SELECT * FROM tblVoltechtestid", CONNSTRING)
            DAtest.Fill(ds, "DT_tblVoltechtestid")
            CBTest = New OleDb.OleDbCommandBuilder(DAtest)
            DTTest = DS.Tables("DT_tblVoltechTestID")
            BSTest = New BindingSource
            BSTest.DataSource = DTTest
            DAUnit = New OleDb.OleDbDataAdapter("SELECT * FROM tblVoltechATUnitID", CONNSTRING)
            DAUnit.Fill(ds, "DT_tblVoltechATUnitID")
            CBUnit = New OleDb.OleDbCommandBuilder(DAUnit)
            DTUnit = DS.Tables("DT_tblVoltechATUnitID")
            BSUnit = New BindingSource
            BSUnit.DataSource = DTUnit
            Mys = False
        End If

    End Sub

End Module
