' Loads the runs, tests and results that match the chosen filters into grids and pass/fail
' statistics, and builds a PDF limits report from them. Queries are built as strings. SqlParam
' appends each filter value to a list and returns the matching placeholder, and ParameterSetzen
' then binds that list to the adapter in order, for either the MySQL or the OleDb provider chosen
' by mys. The radio button handler sets FPass, which both the run query and the run grid filter
' use. pdfDrucken reads DGTest, DGRun and the pass/fail text boxes that BTZuweis_Click fills, so a
' selection must be loaded first.
Imports System.Data.OleDb
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports MySql.Data
Imports MySql.Data.MySqlClient
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Function SqlParam(ByVal Werte As List(Of Object), ByVal Wert As Object) As String
        Werte.Add(Wert)
        If mys Then Return "@p" & Werte.Count
        Return "?"
    End Function

    Private Sub ParameterSetzen(ByVal Adapter As Object, ByVal Werte As List(Of Object))
        For j As Integer = 0 To Werte.Count - 1
            Adapter.SelectCommand.Parameters.AddWithValue("@p" & (j + 1), Werte(j))
        Next
    End Sub

    ''' <summary>
    ''' Runs three queries in turn (runs, tests, results), binds them to grids, fills the filter
    ''' text boxes and counts pass, fail and re-run. It then warns when two adjacent tests share a
    ''' test number. Nothing happens unless FString has been built.
    ''' </summary>
    Private Sub BTZuweis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTZuweis.Click
        Dim i As Integer
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        If FString = "" Then
            MsgBox("Es wurde nichts Ausgewählt")
            Exit Sub
        End If
        Dim Where As String = FString
        ' FPass is written into the SQL as text; the radio handler sets it only to "", "PASS" or
        ' "FAIL".
        If FPass > "" Then
            Where = Where & " and OverallResult = '" & FPass & "'"
        End If
        DTPStart.Enabled = True
        DTPEnd.Enabled = True
        ' Any error from clearing the previous run table is ignored so the query still runs.
        Try
            DatenBank.DTrun.Clear()
        Catch ex As Exception
        End Try
        Dim Auswahl As String
        If mys Then
            Auswahl = "SELECT * FROM tblvoltechrunid WHERE " & Where
            DaRun = New MySqlClient.MySqlDataAdapter(Auswahl, CONNSTRING)
            CBRun = New MySqlClient.MySqlCommandBuilder(DaRun)
        Else
            Auswahl = "SELECT * FROM tblvoltechrunid WHERE " & Where
            DaRun = New OleDb.OleDbDataAdapter(Auswahl, CONNSTRING)
            CBRun = New OleDb.OleDbCommandBuilder(DaRun)
        End If
        ' The values in FWerte are bound to the placeholders inside FString.
        ParameterSetzen(DaRun, FWerte)
        ' Fill adds rows to the table of that name in DS, creating it on first use.
        DaRun.Fill(DS, "DT_tblvoltechrunid")
        DTRun = DS.Tables("DT_tblvoltechrunid")
        BSRun2 = New BindingSource
        BSRun2.DataSource = DTRun
        BSRun2.Filter = ""
        ' Sorting by Date puts the earliest run at row 0 and the latest at the last row, which the
        ' start and end pickers read below.
        BSRun2.Sort = "Date"
        DGRun.DataSource = BSRun2
        TSLTeile.Text = DGRun.RowCount
        ' An empty result stops here, before tests and results are loaded and before any
        ' percentage is computed.
        If DGRun.RowCount = 0 Then
            MsgBox("Für diese Auswahl sind Keine Daten vorhanden ")
            Exit Sub
        End If
        DGRun.Refresh()
        ' A ticked start or end keeps the time the user chose; the queries below filter on it.
        If Not CBStart.Checked Then DTPStart.Value = DGRun.Item("Coldate", 0).Value
        If Not CBEnde.Checked Then DTPEnd.Value = DGRun.Item("Coldate", DGRun.RowCount - 1).Value
        Dim vSQLtest As String
        Dim TestWerte As New List(Of Object)
        ' A batch text adds the run table's batchid column to the test selection.
        If TBBatch.Text.Trim > "" Then
            vSQLtest = "SELECT DISTINCT tblvoltechtestid.*, tblvoltechrunid.batchid, tblvoltechresults.testno " &
            "FROM (tblvoltechtestid INNER JOIN tblvoltechresults ON tblvoltechtestid.testid = tblvoltechresults.testid) INNER JOIN tblvoltechrunid ON tblvoltechresults.runid = tblvoltechrunid.runid"
        Else
            vSQLtest = "SELECT DISTINCT tblvoltechtestid.*, tblvoltechresults.testno FROM (tblvoltechtestid INNER JOIN tblvoltechresults ON tblvoltechtestid.testid = tblvoltechresults.testid) INNER JOIN tblvoltechrunid ON tblvoltechresults.runid = tblvoltechrunid.runid"
        End If
        Dim Filtered As Boolean = False
        ' The first condition opens WHERE with "(" and sets Filtered; later ones join with AND.
        ' The closing ")" is added before ORDER BY only when Filtered is set. For example, PASS
        ' plus unit "U1" gives WHERE (…OverallResult= 'PASS' AND …ATUnitid = @p1) Order By ….
        If FPass > "" Then
            vSQLtest = vSQLtest & " WHERE (tblvoltechrunid.OverallResult= '" & FPass.Trim & "'"
            Filtered = True
        End If
        If R.F.Batch.Trim > "" Then
            If Filtered Then
                vSQLtest = vSQLtest & " AND tblVoltechRunID.batchid = " & SqlParam(TestWerte, R.F.Batch.Trim)
            Else
                vSQLtest = vSQLtest & " WHERE (tblvoltechrunid.batchid= " & SqlParam(TestWerte, R.F.Batch.Trim)
                Filtered = True
            End If
        End If

        If R.F.Unit > "" Then
            If Filtered Then
                vSQLtest = vSQLtest & " AND tblVoltechRunID.ATUnitid = " & SqlParam(TestWerte, R.F.Unit)
            Else
                vSQLtest = vSQLtest & " WHERE (tblVoltechRunID.ATunitid = " & SqlParam(TestWerte, R.F.Unit)
                Filtered = True
            End If
            LBUnit.Text = "Unit = " & R.F.Unit
            LBUnit.BackColor = Color.LightGreen
        End If
        If R.F.Part > "" Then
            If Filtered Then
                vSQLtest = vSQLtest & " AND tblVoltechRunID.partid = " & SqlParam(TestWerte, R.F.Part)
            Else
                vSQLtest = vSQLtest & " WHERE (tblVoltechRunID.partid = " & SqlParam(TestWerte, R.F.Part)
                Filtered = True
            End If
            LBPart.Text = "Part = " & R.F.Part
            LBPart.BackColor = Color.LightGreen
        End If
        If R.F.Oper > "" Then
            If Filtered Then
                vSQLtest = vSQLtest & " AND tblVoltechrunid.Operatorid = " & SqlParam(TestWerte, R.F.Oper)
            Else
                vSQLtest = vSQLtest & " WHERE (tblVoltechRunID.Operatorid = " & SqlParam(TestWerte, R.F.Oper)
                Filtered = True
            End If
        End If
        ' Time bounds join with AND and, when Filtered is set, end up inside the parentheses.
        ' Under MySQL they continue the numbering, e.g. "@p3" after batch and unit.
        If CBStart.Checked Then
            vSQLtest = vSQLtest & " AND tblVoltechrunid.time >= " & SqlParam(TestWerte, DTPStart.Value)
        End If
        If CBEnde.Checked Then
            vSQLtest = vSQLtest & " AND tblVoltechrunid.time <= " & SqlParam(TestWerte, DTPEnd.Value)
        End If

        'Order to view first testname
        If Filtered Then
            vSQLtest = vSQLtest & ") Order By tblvoltechresults.testno;"
        Else
            vSQLtest = vSQLtest & " Order By tblvoltechresults.testno;"
        End If
        If mys Then
            DAtest = New MySqlClient.MySqlDataAdapter(vSQLtest, CONNSTRING)
            CBTest = New MySqlClient.MySqlCommandBuilder(DAtest)
        Else
            DAtest = New OleDb.OleDbDataAdapter(vSQLtest, CONNSTRING)
            CBTest = New OleDb.OleDbCommandBuilder(DAtest)
        End If
        ' TestWerte holds values in the order their placeholders were appended: batch, unit, part,
        ' operator, start, end, skipping those not set.
        ParameterSetzen(DAtest, TestWerte)
        ' Old test rows are cleared so the refill does not add to them; errors here are ignored.
        Try
            DTTest.Rows.Clear()
            DTTest2.Rows.Clear()
        Catch ex As Exception
        End Try


        ' The same query fills two tables. DataSet lookup falls back to a case-insensitive match,
        ' so "DT_tblVoltechTestID" finds the table filled as "DT_tblVoltechtestid".
        DAtest.Fill(DS, "DT_tblVoltechtestid")
        DAtest.Fill(DS, "DT_tblVoltechtestid2")
        DTTest = DS.Tables("DT_tblVoltechTestID")
        DTTest2 = DS.Tables("DT_tblVoltechTestID2")
        BSTest = New BindingSource
        BSTest2 = New BindingSource
        BSTest.DataSource = DTTest
        BSTest2.DataSource = DTTest2
        ' The 'POL' filter hides those rows only in the grid. DTTest still holds them, so the
        ' count in TSLTests includes them, and DTTest2 stays unfiltered.
        BSTest.Filter = "CheckType <> 'POL'"
        DGTest.DataSource = BSTest
        TSLTests.Text = DTTest.Rows.Count
        'SQL mit zugehöriger Auswahl aufstellen
        Dim vSqlResult As String
        Dim ResultWerte As New List(Of Object)
        Filtered = False
        ' Results are joined to their runs, so each result row carries the run's date, part,
        ' batch, operator, unit and overall result. Here each condition has its own parentheses,
        ' so no closing bracket is needed at the end.
        vSqlResult = "SELECT tblVoltechResults.*, tblVoltechRunID.RunID, tblVoltechRunID.Date, tblVoltechRunID.PartID, tblVoltechRunID.BatchID," _
            & "tblVoltechRunID.OperatorID, tblVoltechRunID.ATUnitID, tblVoltechRunID.OverallResult FROM tblVoltechRunID INNER JOIN tblVoltechResults ON tblVoltechRunID.RunID = tblVoltechResults.RunID "
        If R.F.Batch > "" Then
            vSqlResult = vSqlResult & " WHERE ((tblVoltechRunID.BatchID)=" & SqlParam(ResultWerte, R.F.Batch) & ") "
            Filtered = True
        End If
        If R.F.Part > "" Then
            If Filtered Then
                vSqlResult = vSqlResult & " AND ((tblVoltechRunID.PartID)=" & SqlParam(ResultWerte, R.F.Part) & ")"
            Else
                vSqlResult = vSqlResult & " WHERE ((tblVoltechRunID.PartID)=" & SqlParam(ResultWerte, R.F.Part) & ")"
                Filtered = True
            End If
        End If
        If R.F.Oper > "" Then
            If Filtered Then
                vSqlResult = vSqlResult & " AND ((tblVoltechRunID.OperatorID)=" & SqlParam(ResultWerte, R.F.Oper) & ")"
            Else
                vSqlResult = vSqlResult & " WHERE ((tblVoltechRunID.OperatorID)=" & SqlParam(ResultWerte, R.F.Oper) & ")"
                Filtered = True
            End If
        End If
        If R.F.Unit > "" Then
            If Filtered Then
                vSqlResult = vSqlResult & " AND ((tblVoltechRunID.ATUnitID)=" & SqlParam(ResultWerte, R.F.Unit) & ")"
            Else
                vSqlResult = vSqlResult & " WHERE ((tblVoltechRunID.ATUnitID)=" & SqlParam(ResultWerte, R.F.Unit) & ")"
            End If
        End If

        'Starttime
        If CBStart.Checked Then
            vSqlResult = vSqlResult & " AND tblVoltechrunid.time >= " & SqlParam(ResultWerte, DTPStart.Value)
        End If
        'Endtime
        If CBEnde.Checked Then
            vSqlResult = vSqlResult & " AND tblVoltechrunid.time <= " & SqlParam(ResultWerte, DTPEnd.Value)
        End If
        vSqlResult = vSqlResult & ";"
        'Sql Aufstellen beendet
        If IsNothing(DTResult) Then
            DTResult = New DataTable
            BSResult = New BindingSource
        End If
        If DTResult.Rows.Count > 0 Then DTResult.Rows.Clear()
        If mys Then
            DAresult = New MySqlClient.MySqlDataAdapter(vSqlResult, CONNSTRING)
            CBResult = New MySqlClient.MySqlCommandBuilder(DAresult)
        Else
            DAresult = New OleDb.OleDbDataAdapter(vSqlResult, CONNSTRING)
            CBResult = New OleDb.OleDbCommandBuilder(DAresult)
        End If
        ParameterSetzen(DAresult, ResultWerte)

        DAresult.Fill(DS, "DT_tblVoltechResults")

        DTResult = DS.Tables("DT_tblVoltechResults")
        TSLresults.Text = DTResult.Rows.Count
        BSResult.DataSource = DTResult
        ' The filter text boxes are set back to the values this selection used.
        TBPart.Text = R.F.Part
        TBUnit.Text = R.F.Unit
        TBOper.Text = R.F.Oper
        TBBatch.Text = R.F.Batch
        G.Gut = 0
        G.Schlecht = 0
        G.ReRun = 0

        ' Counts cover every grid row before the PASS/FAIL filter below is applied. A RE-RUN
        ' counts both as a pass and as a re-run; other values are not counted.
        For i = 0 To DGRun.RowCount() - 1
            Select Case DGRun.Item("ColResult", i).Value.toupper
                Case "PASS"
                    G.Gut += 1
                Case "FAIL"
                    G.Schlecht += 1
                Case "RE-RUN"
                    G.Gut += 1
                    G.ReRun += 1
            End Select
        Next

        ' The grid filter repeats the OverallResult condition on BSRun2; "" leaves all runs
        ' visible.
        Select Case FPass
            Case ""
            Case "PASS"
                BSRun2.Filter = "OverallResult = 'PASS'"
            Case "FAIL"
                BSRun2.Filter = "OverallResult = 'FAIL' "
        End Select
        TBPass.Text = G.Gut

        ' Each share uses pass plus fail as its base. For example, 40 PASS, 5 RE-RUN and 5 FAIL
        ' give Gut 45 and Schlecht 5. That yields 90.00 % and 10.00 %, plus a re-run share of
        ' 10.00 % that lies within the pass share.
        G.GutP = CSng(G.Gut / (G.Gut + G.Schlecht) * 100)
        TBPassP.Text = G.GutP.ToString("f2") & " %"
        TBFail.Text = G.Schlecht
        G.Schlechtp = CSng(G.Schlecht / (G.Gut + G.Schlecht) * 100)
        TBFailP.Text = G.Schlechtp.ToString("f2") & " %"
        TBReRun.Text = G.ReRun
        G.ReRunP = CSng(G.ReRun / (G.Gut + G.Schlecht) * 100)
        TBReRunP.Text = G.ReRunP.ToString("f2") & " %"
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Tests are ordered by testno, so equal numbers sit next to each other. Comparing each
        ' number with the previous one finds the first repeat, shows one message and stops.
        Dim max As Integer
        Dim hmax As Integer
        For i = 0 To DGTest.Rows.Count - 1
            max = DGTest.Item("CTestNo", i).Value
            If max = hmax Then
                MsgBox(GetLingu("unscharf"))
                Exit For
            Else
                hmax = max
            End If
        Next
    End Sub

    ''' <summary>
    ''' One handler serves all three radio buttons. The button being unchecked also raises the
    ''' event, so only the one becoming checked sets FPass. Members are reached by late binding on
    ''' sender.
    ''' </summary>
    Private Sub RBPF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBPF.CheckedChanged, RBPass.CheckedChanged, RBFail.CheckedChanged
        If sender.checked = True Then
            Select Case sender.name
                Case "RBPF"
                    FPass = ""
                Case "RBPass"
                    FPass = "PASS"
                Case "RBFail"
                    FPass = "FAIL"
            End Select
        End If
    End Sub

    Private Sub TBDrucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBDrucken.Click
    End Sub

    ''' <summary>
    ''' The toolbar button always builds the portrait report.
    ''' </summary>
    Private Sub TSBPdf_Click(sender As Object, e As EventArgs) Handles TSBPdf.Click
        pdfDrucken(0)
    End Sub
    ''' <summary>
    ''' Builds the limits report. Each page takes up to 8 tests in portrait (Format 0) or up to 13 in
    ''' landscape. All runs of one block of tests are printed before the next block starts.
    ''' </summary>
    Private Sub pdfDrucken(Format As Integer)
        'Format 0 = PORTRAIT,1 = LANDSCAPE
        Dim Document As PdfDocument
        Dim page As PdfSharp.Pdf.PdfPage
        Document = New PdfDocument
        page = Document.AddPage
        page.Size = PageSize.A4
        ' The integer Format is assigned as the PdfSharp page orientation, where Portrait is 0 and
        ' Landscape is 1.
        page.Orientation = Format
        Gfx = XGraphics.FromPdfPage(page, XGraphicsUnit.Millimeter)
        Dim xPen = New XPen(XColor.FromArgb(255, 0, 0))
        Dim font = New XFont("Verdana", 20, XFontStyleEx.Bold)
        Document = New PdfDocument
        Dim Weiter As Integer
        Dim LaufStart As Integer = 0
        Dim Tseite As Integer = 0
        ' AEnde is the last test index, and AStart to AEnd is the block of tests on the current
        ' page. With 5 tests in portrait, AEnd is 4 and one block holds them all.
        Dim AEnde As Integer = DGTest.RowCount - 1
        Dim AStart As Integer = 0
        Dim AEnd As Integer
        If Format = 0 Then
            AEnd = Math.Min(7, DGTest.RowCount - 1)
        Else
            AEnd = Math.Min(12, DGTest.RowCount - 1)
        End If
        Cursor = Cursors.WaitCursor

        ' Each pass adds a page and replaces Gfx for it. It writes the header for the current test
        ' block, then the run data from LaufStart, and DatenSchreiben's result decides whether
        ' another page follows.
        Do
            Tseite += 1
            TBDSeite.Text = Tseite
            TBDSeite.Refresh()
            page = Document.AddPage
            page.Size = PageSize.A4
            page.Orientation = Format
            Gfx = XGraphics.FromPdfPage(page, XGraphicsUnit.Millimeter)
            PD.Brush = XBrushes.Black
            DatenKopfSchreiben(AStart, AEnd)
            Weiter = DatenSchreiben(LaufStart, AStart, AEnd)
            ' Once all runs of a block are printed, the next block of tests starts again at the
            ' first run. Setting Weiter to 1 forces that extra pass. On the last pass, Weiter comes
            ' from DatenSchreiben.
            If Weiter = 0 AndAlso AEnd < AEnde Then
                ' For example, in portrait with 20 tests the blocks are 0–7, then 8–15, then
                ' 16–19, since the next end is capped at AEnde.
                AStart = AEnd + 1
                AEnd = Math.Min(AEnd + If(Format = 0, 8, 13), AEnde)
                LaufStart = 0
                Weiter = 1
            End If
            Dim vlg As String = My.Settings.Vorlage
            ' The template setting is split at backslashes (or slashes). For example, "D:\a\b.pdf" gives
            ' MK3pfad "D:\a\" and the file name "b.pdf". A value without a backslash stops the
            ' report before anything is saved.
            Dim Adresse() = vlg.Split("\"c, "/"c)
            g.MK3pfad = ""
            If Adresse.Length > 1 Then
                For i As Integer = 0 To Adresse.Length - 2
                    g.MK3pfad &= Adresse(i) & "\"
                Next
            Else
                MsgBox("Keine gültige Vorlage vorhanden")
                Cursor = Cursors.Default
                Exit Sub
            End If
            ' The run count, the pass and fail counts and the start date go into g. Pass and fail
            ' are read back from the text boxes that BTZuweis_Click filled, so that handler must
            ' have run.
            g.Anzahl = DGRun.RowCount()
            g.Gut = CLng(TBPass.Text)
            g.Schlecht = CLng(TBFail.Text)
            g.Datum = DTPStart.Value()
            ' Only the file-name part of the template path is passed here; the folder part stays
            ' in g.MK3pfad.
            MPDFprint.PDFLesmaske(Adresse(Adresse.Length - 1))
        Loop While Weiter = 1
        Dim ff As String = My.Settings.Ziel

        ' The file is saved to the Ziel setting's path and opened with its associated program. An
        ' error from either step is shown as a message, and the cursor is still reset.
        Try
            Document.Save(ff)
            Process.Start(ff)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Writes the header for tests TestStart to TestEnde and stores each test's converted limits in
    ''' takt at the test's row index. posx gives x positions for the two left columns. Each test
    ''' column starts at 38 + 19 times its place in the block, so the third test (ganz 2) starts at
    ''' 76.
    ''' </summary>
    Private Sub DatenKopfSchreiben(ByVal TestStart As Integer, ByVal TestEnde As Integer)
        Dim posx() As String = {"20", "28", "36", "46", "56", "66", "120", "134", "148", "162", "174"}
        Dim wEh As String
        Dim ganz As Integer = -1
        Dim wWert As Single
        MPDFprint.PDFont("ARIAL")
        MPDFprint.PDSize(6)
        MPDFprint.PDBold(0)
        MPDFprint.Print("Result #", posx(0), 50)
        MPDFprint.Print("Pass/Fail", posx(1), 50)
        For i As Integer = TestStart To TestEnde
            ' takt is indexed by grid row, so it needs an entry for every test row.
            takt(i).MinLimit = DGTest.Item("Cminlimit", i).Value
            takt(i).MaxLimit = DGTest.Item("CMaxlimit", i).Value
            takt(i).Eh = DGTest.Item("Ctestunits", i).Value
            ' The midpoint of the limits is passed to Wandle with the unit. The factor it leaves
            ' in takt(i).WFaktor then scales both limits. For example, limits 0.001 and 0.003 give
            ' a midpoint of 0.002, and a factor of 1000 shows 1.0000 and 3.0000.
            wWert = (takt(i).MaxLimit + takt(i).MinLimit) / 2
            wEh = Wandle(wWert, takt(i).Eh, takt(i).WEh, takt(i).WFaktor, False)
            takt(i).WMaxLimit = takt(i).MaxLimit * takt(i).WFaktor
            takt(i).WMinLimit = takt(i).MinLimit * takt(i).WFaktor
            ganz += 1
            ' "000 " zero-pads the one-based test number, so row 0 prints as "001 " before
            ' mnemonic and unit. The y values 50, 53 and 55 stack the name, min and max lines.
            MPDFprint.Print((i + 1).ToString("000 ") & DGTest.Item("CTestMnemonic", i).Value & "  " & takt(i).WEh, (38 + ganz * 19).ToString, 50)
            MPDFprint.Print("Min    " & (takt(i).WMinLimit.ToString("F4")), (38 + ganz * 19).ToString, 53)
            MPDFprint.Print("Max    " & (takt(i).WMaxLimit.ToString("F4")), (38 + ganz * 19).ToString, 55)
        Next
    End Sub
End Class
