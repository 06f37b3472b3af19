' Provides MySQL versions of the DatenBank writers, combining the shared DS, DR, DTTest, DTUnit
' and DTResult with ConMy and the adapters declared here. DBauf's MySQL branch must run first: it
' opens ConMy and fills the test and unit tables through DAtestMy and DAUnitMy. UnitSchreibenMy
' and RunToDBMy query ConMy for an existing row and write only when none is found. ResultToDbMy
' inserts one test result. Insert errors are shown with MsgBox, while the lookup queries pass
' their errors to the caller.
Imports MySql.Data.MySqlClient
Module DatenBankMy
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ MYSQL++++++++++++++++++++++++++++++++++++++++++++++
    Public ConMy As MySqlConnection
    ''' <summary>
    ''' One adapter and builder pair per table; each builder supplies the INSERT its adapter's
    ''' Update runs.
    ''' </summary>
    Public DARunMy As MySqlDataAdapter
    Public CBRunMy As MySqlCommandBuilder
    Public DAtestMy As MySqlDataAdapter
    Public CBTestMy As MySqlCommandBuilder
    Public DAUnitMy As MySqlDataAdapter
    Public CBUnitMy As MySqlCommandBuilder
    Public DAResultMy As MySqlDataAdapter
    Public CBResultMy As MySqlCommandBuilder
    Public DASpMy As MySqlDataAdapter
    Public CBSpMy As MySqlCommandBuilder
    Public DAVerteilMy As MySqlDataAdapter
    Public CBVerteilMy As MySqlCommandBuilder

    ''' <summary>
    ''' Builds the same row as DSTestid but writes it through DAtestMy, so it relies on the MySQL
    ''' branch of DBauf.
    ''' </summary>
    Public Sub DSTestidMy(Xtest As Mtrafo.test)
        '
        Try
            '
            DR = DTTest.NewRow
            DR.Item("testid") = Xtest.TestID.Trim
            DR.Item("testmnemonic") = Xtest.Mnemonic
            DR.Item("testunits") = Xtest.Eh
            DR.Item("CheckType") = Xtest.Checktyp
            DR.Item("MinLimit") = Xtest.MinLimit
            DR.Item("MaxLimit") = Xtest.MaxLimit
            DTTest.Rows.Add(DR)
            ' Update also resends any earlier row still marked Added.
            DAtestMy.Update(DS, "DT_tblvoltechTestID")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '
    Public Sub DSResultmy(RD2 As Mtrafo.readings)
        ' Same field mapping as DSResult: Reading goes to Result and Pass to PassFail.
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
            ' Sends the added row through the INSERT of DAResultMy's builder.
            DAResultMy.Update(DS, "DT_tblVoltechResults")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '
    Public Sub DSUnitIdMy() ' Messgerät eintragen in Tabelle DT_tblVoltechATUnitID
        '
        Try
            ' Same unit row as DSUnitId; a Nothing UnitID or ATFirmware throws in Trim before the
            ' row is added.
            DR = DTUnit.NewRow
            DR.Item("ATUnitID") = g.AtUnitID
            DR.Item("Unittype") = g.UnitTyp
            DR.Item("UnitID") = g.UnitID.Trim
            DR.Item("FirmwareID") = g.ATFirmware.Trim
            DTUnit.Rows.Add(DR)
            DAUnitMy.Update(DS, "DT_tblVoltechATUnitID")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '
    Public Sub UnitSchreibenMy() ' wenn Unitidentification noch nicht eingeschrieben ist

        ' Lookup-then-insert on ConMy, with the same flow as UnitSchreiben.
        Dim CMD As New MySqlCommand
        Dim DR As MySqlDataReader
        Dim Ifound As Boolean

        CMD.Connection = ConMy
        ' The MySQL connector binds by name, so @ATUnitID matches the parameter added below.
        CMD.CommandText = "Select * from tblVoltechATUnitID WHERE ATUnitID = @ATUnitID"
        CMD.Parameters.Add("@ATUnitID", MySqlDbType.VarChar).Value = g.AtUnitID
        ' Not inside a Try, so a closed ConMy or a query error reaches the caller.
        DR = CMD.ExecuteReader
        Ifound = False
        If DR.HasRows Then
            Ifound = True
        Else
            Ifound = False
        End If
        ' Only HasRows was used; closing frees ConMy for the insert's own work.
        DR.Close()
        ' DSUnitIdMy writes through DAUnitMy, not ConMy.
        If Not Ifound Then DSUnitIdMy()
    End Sub
    '
    Public Function RunToDBMy(SQLtext As String, ti As Date) As Boolean
        '
        Dim CMD As New MySqlCommand
        Dim DR As MySqlDataReader
        Dim ifound As Boolean = False

        ' Runs the caller's SQLtext as an existence check; any row makes the function return True
        ' without inserting.
        CMD.Connection = ConMy
        CMD.CommandText = SQLtext
        DR = CMD.ExecuteReader
        If DR.HasRows Then
            ifound = True
        Else
            ifound = False
        End If
        DR.Close()
        If Not ifound Then
            ' The same command object is reused, so clearing leaves only the ten insert
            ' parameters.
            CMD.Parameters.Clear()
            SQLtext = "INSERT INTO tblVoltechRunID ( RunID,Date,Time,ATUnitID,PartID,FixtureID,OperatorID,BatchID,TransformerSerialNo,OverallResult) VALUES  "
            SQLtext = SQLtext + "(?,?,?,?,?,?,?,?,?,?)"
            CMD.CommandText = SQLtext
            CMD.Parameters.Add("RunID", MySqlDbType.VarChar).Value = g.RunID
            ' Date and Time both receive ti, as Timestamp and DateTime types.
            CMD.Parameters.Add("Date", MySqlDbType.Timestamp).Value = ti
            CMD.Parameters.Add("Time", MySqlDbType.DateTime).Value = ti
            CMD.Parameters.Add("ATUnitID", MySqlDbType.VarChar).Value = g.AtUnitID.ToString
            CMD.Parameters.Add("PartID", MySqlDbType.VarChar).Value = g.PartID.ToString
            CMD.Parameters.Add("FixtureID", MySqlDbType.VarChar).Value = g.FixtureID.ToString
            CMD.Parameters.Add("OperatorID", MySqlDbType.VarChar).Value = g.Benutzer
            CMD.Parameters.Add("BatchID", MySqlDbType.VarChar).Value = g.BatchID.ToString
            CMD.Parameters.Add("TransformerSerialNo", MySqlDbType.VarChar).Value = R.SerialNr
            CMD.Parameters.Add("Overallresult", MySqlDbType.VarChar).Value = R.Pass
            ' A failed insert is shown only, and the function still returns False.
            Try
                CMD.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
        '
        RunToDBMy = ifound
    End Function
    '
    Public Sub ResultToDbMy(ResultId As String, J As Integer)
        '
        Dim sqltext As String
        ' Writes takt(J) under the current RunID, storing J itself as TestNo, as ResultToDb does.
        Dim CMD As New MySqlCommand

        CMD.Connection = ConMy
        sqltext = "INSERT INTO tblVoltechResults ( ResultID,RunID,TestID,TestNo,OC_Comp,SC_Comp,Load_Comp,Result,TestStatus,PassFail) VALUES  "
        sqltext = sqltext + "(?,?,?,?,?,?,?,?,?,?)"
        CMD.CommandText = sqltext
        CMD.Parameters.Clear()
        CMD.Parameters.Add("ResultID", MySqlDbType.VarChar).Value = ResultId
        CMD.Parameters.Add("RunID", MySqlDbType.VarChar).Value = g.RunID
        CMD.Parameters.Add("TestID", MySqlDbType.VarChar).Value = takt(J).TestID.Trim
        ' TestNo goes as Int32 and Result as Double; the remaining values are sent as text.
        CMD.Parameters.Add("TestNo", MySqlDbType.Int32).Value = J
        CMD.Parameters.Add("OC_Comp", MySqlDbType.VarChar).Value = takt(J).OC_Comp.ToString
        CMD.Parameters.Add("SC_Comp", MySqlDbType.VarChar).Value = takt(J).SC_Comp.ToString
        CMD.Parameters.Add("Load_Comp", MySqlDbType.VarChar).Value = takt(J).Load_Comp.ToString
        CMD.Parameters.Add("Result", MySqlDbType.Double).Value = takt(J).Result
        CMD.Parameters.Add("TestStatus", MySqlDbType.VarChar).Value = takt(J).TestStatus
        ' PassFail stores R.Pass as the caller set it for this value.
        CMD.Parameters.Add("Passfail", MySqlDbType.VarChar).Value = R.Pass
        ' Errors are shown and not retried.
        Try
            CMD.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Module
