' Imports result files into a database. Lesen loads a chosen file into arrText and splits it into
' blocks that each start at a "Part #" line, recording each block's header values and result-line
' range in Brimenix and listing it in Gitter3. BlockLesen turns one block's header rows into
' per-test entries in Takt and copies its result lines into FD. TestSchreiben then gives each test
' a TestID, and RunSchreiben writes one run per result line, with DatenErsetzen overwriting stored
' runs when updating is chosen. These steps share arrText, FD, Brimenix and Takt, so for each
' block they must run in this order after Lesen.
Imports System.IO
Imports MySql.Data.MySqlClient
Public Class FrBrimenix
    ''' <summary>
    ''' Holds every line of the last file read, one string per entry. Brimenix(n).StartKopf and
    ''' .Start are indexes into it, so BlockLesen must run against the same file that Lesen last
    ''' loaded.
    ''' </summary>
    Private arrText As New ArrayList
    ''' <summary>
    ''' One row per result line of the selected block, one column per header field. BlockLesen
    ''' resizes it, and RunSchreiben and DatenErsetzen read it by row offset from Brimenix(zeile).Start.
    ''' </summary>
    Private FD(10, 10) As String

    ''' <summary>
    ''' Labels rows 0 to 9 in column 0 of Gitter1. Lesen later fills column 1 of rows 1 to 6 from
    ''' the file header, and BlockLesen fills rows 7 to 9 from the selected block. The labels of
    ''' rows 3 and 4 are replaced by text taken from the file.
    ''' </summary>
    Private Sub FrBrimenix_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Gitter1.RowCount = 11
        Gitter1.Item(0, 0).Value = "Typ"
        Gitter1.Item(0, 1).Value = "Server Programm Version"
        Gitter1.Item(0, 2).Value = "Communikations Channel"
        Gitter1.Item(0, 3).Value = "AT-ATI"
        Gitter1.Item(0, 4).Value = "Software version"
        Gitter1.Item(0, 5).Value = "File name"
        Gitter1.Item(0, 6).Value = "Test Date"
        Gitter1.Item(0, 7).Value = "Fixture ID"
        Gitter1.Item(0, 8).Value = "Batch ID"
        Gitter1.Item(0, 9).Value = "Operator ID"
        ' Index 0 leaves stored runs untouched. LesenSchreiben switches to replacing them only
        ' when index 1 is selected.
        TSCErsetzen.SelectedIndex = 0
    End Sub

    Private Sub DatenLesenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DatenLesenToolStripMenuItem.Click, ToolStripButton2.Click
        Lesen("")
    End Sub
    ''' <summary>
    ''' Reads the whole file into arrText, then scans it line by line. Each "Part #" line opens a
    ''' new block in Brimenix, which is 1-based, so block n is shown in Gitter3 row n-1. An empty
    ''' Sfilename opens the file dialog first.
    ''' </summary>
    Private Sub Lesen(ByVal Sfilename As String)
        ' anzres counts the result lines of the current block. It is -1 right after the block's
        ' "Result #" line and then 1, 2, … as numbered lines follow.
        Dim anzres As Integer
        ' Number of the current block. It stays 0 until the first "Part #" line is read.
        Dim brimenixNr As Integer
        Dim arr() As String
        ' Verarbeiten der files mit *brimenix aus Verzeichnis
        Dim akt As Integer = 1

        Dim instream As StreamReader
        Dim leseln As String
        Dim lese As String

        Gitter3.Rows.Clear()
        Gitter3.RowCount = 1
        Gitter3.Refresh()

        arrText.Clear()
        If Sfilename = "" Then
            With OpenFileDialog1
                .Filter = "BRIMENIX Datei|*.brimenix"
                .FileName = ""
                .ShowDialog()
                Sfilename = .FileName
                ' A cancelled dialog leaves FileName empty, so the method returns with Gitter3 and
                ' arrText already emptied.
                If (Sfilename = "" Or Sfilename = "*.brimenix") Then
                    Exit Sub
                End If
            End With
        End If
        ' A file that cannot be opened is reported, and the method returns with the grid and
        ' arrText already cleared.
        Try
            instream = New StreamReader(Sfilename)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
        ' lese alle Zeilen der Ergebnisdatei ein
        Do
            leseln = instream.ReadLine
            If Not (leseln Is Nothing) Then
                arrText.Add(leseln)
            End If
        Loop Until leseln Is Nothing
        instream.Close()

        Gitter3.CurrentCell = Gitter3.Item(3, 0)
        For akt = 0 To arrText.Count - 1
            lese = arrText.Item(akt)
            lese = lese.Replace("""", "")
            arr = Split(lese, ",")
            ' Double quotes are removed and the line is split on commas, and the field count picks
            ' the branch. Two fields are a block's key/value header lines, one field is a file
            ' header line, and three or more are lines of a block's result table.
            Select Case arr.Length
                Case 2
                    Select Case arr(0)
                        Case "Part #"
                            brimenixNr += 1
                            ' Keeps spare rows after the newest block. With block n read, Gitter3
                            ' has n+2 rows and the blocks fill rows 0 to n-1.
                            Gitter3.RowCount = brimenixNr + 2

                            Gitter3.Item(1, brimenixNr - 1).Value = arr(1)
                            ' Column 0 starts checked, so LesenSchreiben writes every block unless
                            ' that cell is cleared.
                            Gitter3.Item(0, brimenixNr - 1).Value = True
                            Brimenix(brimenixNr).Part = arr(1)

                        Case "Fixture ID"
                            Gitter3.Item(4, brimenixNr - 1).Value = arr(1).Trim
                            Brimenix(brimenixNr).Fixture = arr(1)

                        Case "Operator"
                            Gitter3.Item(3, brimenixNr - 1).Value = arr(1).Trim
                            Brimenix(brimenixNr).Benutzer = arr(1)

                        Case "Batch #"
                            Gitter3.Item(2, brimenixNr - 1).Value = arr(1).Trim
                            Brimenix(brimenixNr).Batch = arr(1)
                            ' File-level values are copied into the block when its "Batch #" line
                            ' is read. The "ID:" and "Test Date" lines must therefore come before
                            ' that line in the file, or this block gets the previous values.
                            Gitter3.Item(5, brimenixNr - 1).Value = g.Datum
                            Gitter3.Item("CATID", brimenixNr - 1).Value = g.AtUnitID
                            Brimenix(brimenixNr).ATUnitID = g.AtUnitID
                            Brimenix(brimenixNr).Unitid = g.UnitID
                            Brimenix(brimenixNr).Unittyp = g.UnitTyp

                    End Select

                ' One-field lines are matched by substring in this order. A line containing
                ' several of the keys is handled by the first one that matches.
                Case 1
                    If InStr(lese, "Programmversion") <> 0 Then
                        ' Everything after the first 23 characters is taken as the version text,
                        ' so the line needs at least 23 characters.
                        g.ServerVersion = lese.Substring(23, lese.Length - 23)
                        Gitter1.Item(1, 1).Value = g.ServerVersion
                    ElseIf InStr(lese, "Communication") <> 0 Then
                        ' With a colon, the text after it is used: a number is taken as it is, and
                        ' otherwise the single character at index 3 is used, so "COM3" gives 3.
                        ' Without a colon, everything after the first 22 characters is used.
                        Dim arrComm() As String = lese.Split(":")
                        If arrComm.Length > 1 Then
                            arrComm(1) = arrComm(1).Trim
                            If IsNumeric(arrComm(1)) Then
                                g.ServerCom = CInt(arrComm(1))
                            Else
                                g.ServerCom = CInt(arrComm(1).Substring(3, 1))
                            End If
                        Else
                            g.ServerCom = lese.Substring(22, lese.Length - 22)
                        End If

                        Gitter1.Item(1, 2).Value = g.ServerCom
                    ElseIf InStr(lese, "ID:") <> 0 Then
                        Dim arrATUnitID() As String
                        arrATUnitID = lese.Split(":")
                        g.UnitID = arrATUnitID(1)
                        ' The type is the text before the colon minus its last two characters. For
                        ' "XY ID: 42", arrATUnitID(0) is "XY ID", UnitTyp becomes "XY ", and
                        ' AtUnitID becomes "XY42" after both parts are trimmed.
                        g.UnitTyp = arrATUnitID(0).Substring(0, arrATUnitID(0).Length - 2)
                        g.AtUnitID = g.UnitTyp.Trim & g.UnitID.Trim
                        Gitter1.Item(0, 3).Value = g.UnitTyp & " ID:"
                        Debug.Print(g.UnitTyp)
                        Gitter1.Item(1, 3).Value = g.UnitID
                    ElseIf InStr(lese, "Software Version") <> 0 Then
                        Dim ARFirm() As String
                        ' Text before the first colon becomes the row label in Gitter1 and text
                        ' after it becomes the firmware value. A further colon cuts the value
                        ' short.
                        ARFirm = lese.Split(":")
                        g.ATFirmware = ARFirm(1)
                        Gitter1.Item(1, 4).Value = g.ATFirmware
                        Gitter1.Item(0, 4).Value = ARFirm(0)

                    ElseIf InStr(lese, "File name") <> 0 Then
                        g.Filename = lese.Substring(11, (lese.Length - 11))
                        Gitter1.Item(1, 5).Value = g.Filename
                    ElseIf InStr(lese, "Test Date") <> 0 Then
                        Gitter1.Item(1, 6).Value = lese.Substring(11, lese.Length - 11)
                        ' g.Datum is parsed from the cell just filled, so the rest of the line
                        ' after its first 11 characters must be a date that DateValue accepts. It
                        ' feeds Gitter3 column 5, the RunID and every TestID built later.
                        g.Datum = DateValue(Gitter1.Item(1, 6).Value)
                    Else

                    End If
                ' Lines with three or more fields belong to a block's result table and are matched
                ' on their first field.
                Case Else
                    Select Case arr(0)
                        ' StartKopf records the index of the column-name line, which BlockLesen
                        ' reads together with the lines after it. anzres = -1 marks that the first
                        ' result line is still to come.
                        Case "Result #"
                            Brimenix(brimenixNr).StartKopf = akt
                            anzres = -1
                        Case ""
                            If anzres > 0 Then
                                Gitter3.Item(7, brimenixNr - 1).Value = Brimenix(brimenixNr).Anzahl
                            End If
                        ' Format with an empty format string gives the plain number, so this case
                        ' matches when the first field is the next expected line number. With
                        ' anzres 4 it matches "5" and the count becomes 5. Because Select Case
                        ' takes the first match, with anzres -1 this case tests for "0".
                        Case Format((anzres + 1), "")
                            anzres += 1
                            Brimenix(brimenixNr).Anzahl = anzres
                            Gitter3.Item(7, brimenixNr - 1).Value = Brimenix(brimenixNr).Anzahl

                        ' A line numbered "1" starts the block's results. Start becomes this
                        ' line's index, and column 6 gets the line's third field, which
                        ' LesenSchreiben later passes to TimeValue.
                        Case "1"
                            Brimenix(brimenixNr).Start = akt
                            Gitter3.Item(6, brimenixNr - 1).Value = arr(2)
                            anzres = 1
                            Brimenix(brimenixNr).Anzahl = anzres
                            Gitter3.Item(7, brimenixNr - 1).Value = Brimenix(brimenixNr).Anzahl
                        ' Right after the "Result #" line, any other first field also starts the
                        ' results, so Start can be set by an unnumbered line. Once counting has
                        ' begun, such lines are ignored.
                        Case Else
                            If anzres = -1 Then
                                Brimenix(brimenixNr).Start = akt
                                Gitter3.Item(6, brimenixNr - 1).Value = arr(2)
                                anzres = 1
                                Brimenix(brimenixNr).Anzahl = anzres
                                Gitter3.Item(7, brimenixNr - 1).Value = Brimenix(brimenixNr).Anzahl
                            Else

                            End If
                    End Select
            End Select
        Next

     End Sub

    Private Sub Gitter3_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles Gitter3.CellClick
        ' Brimenix is 1-based, grid rows are 0-based. Column headers and spare rows hold no block.
        If e.RowIndex >= 0 AndAlso Gitter3.Item(1, e.RowIndex).Value IsNot Nothing Then BlockLesen(e.RowIndex + 1)
    End Sub
    ''' <summary>
    ''' Rebuilds the test table for block zeile and loads its result lines into FD. It uses three
    ''' rows: StartKopf with one column name per field, StartKopf+1 with each column's kind
    ''' (Minimum, Maximum, Reading, Polarity), and the first line from StartKopf+3 on that does not
    ''' contain "RE-RUN", which carries the limit values. TestSchreiben, RunSchreiben and
    ''' DatenErsetzen read the Takt entries, g.maxtest and FD it leaves behind.
    ''' </summary>
    Private Sub BlockLesen(ByVal zeile As Integer)
        Dim kopfdef As String
        Dim kopfres1 As String
        Dim kopfres As String
        Dim arrtest() As String
        Dim arrres1() As String
        Dim arrres() As String
        Dim anztest As Integer
        Dim anzres As Integer
        Dim akt As Integer
        Dim testNr As Integer

        ' Gitter3 is disabled while loading, so a click cannot start another BlockLesen. Each Exit
        ' Sub below and the normal end re-enable it and reset the cursor.
        Gitter3.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        Gitter1.Item(1, 7).Value = Brimenix(zeile).Fixture
        Gitter1.Item(1, 8).Value = Brimenix(zeile).Batch
        Gitter1.Item(1, 9).Value = Brimenix(zeile).Benutzer

        Gitter2.RowCount = 1
        DGTest.Rows.Clear()

        kopfdef = arrText.Item(Brimenix(zeile).StartKopf)
        kopfdef = kopfdef.Replace("""", "")
        kopfres1 = arrText.Item(Brimenix(zeile).StartKopf + 1)
        kopfres1 = kopfres1.Replace("""", "")
        Dim aktk As Integer = 3
        ' The loop starts at StartKopf+3 and skips RE-RUN lines, so StartKopf+2 is never read. For
        ' a block without a limit row, it stops at the next file title line or at an empty line,
        ' both handled below.
        Do
            kopfres = arrText.Item(Brimenix(zeile).StartKopf + aktk)
            kopfres = kopfres.Replace("""", "")
            aktk += 1
        Loop Until Not kopfres.Contains("RE-RUN")
        ' Either value means the block has no limit row, so the test table stays empty and nothing
        ' is loaded into FD.
        If kopfres = "VOLTECH AT3600 RESULTS FILE" Then
            DGTest.Rows.Clear()
            Gitter3.Enabled = True
            Me.Cursor = Cursors.Default
            Exit Sub
        ElseIf kopfres = "" Then
            DGTest.Rows.Clear()
            Gitter3.Enabled = True
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        arrtest = kopfdef.Split(",")
        arrres1 = kopfres1.Split(",")
        arrres = kopfres.Split(",")
        ' Whenever the kind row is not longer than the name row, one empty field is appended so
        ' that arrres1(akt) exists for the last column. With 12 names and 11 kinds, both rows then
        ' have 12 fields.
        If (arrtest.Length) > (arrres1.Length - 1) Then
            kopfres1 = kopfres1 + ", "
            arrres1 = kopfres1.Split(",")
        End If
        anztest = 0
        ' Gitter2 shows the name row and the kind row as rows 0 and 1, with up to ten result lines
        ' below them.
        Gitter2.ColumnCount = arrtest.Length + 1
        Gitter2.RowCount = 3
        ' Columns are processed from left to right. A column whose name starts with three numeric
        ' characters opens a new test, and the kind columns that follow, up to the next such name,
        ' fill that test's limits and positions.
        For akt = 0 To arrtest.Length - 1
            ' Set by the stop button. Leaving here keeps a partly built test table and skips
            ' filling FD.
            If g.abbruch = True Then
                Gitter3.Enabled = True
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            If arrtest(akt) > "" Then
                If IsNumeric(arrtest(akt).Substring(0, 3)) Then
                    testNr = testNr + 1
                    ' Keeps one spare row after the last test, and TestSchreiben stops before it.
                    DGTest.RowCount = testNr + 2
                    Takt(testNr).OC_Comp = ""
                    Takt(testNr).SC_Comp = ""
                    Takt(testNr).Load_Comp = ""
                    ' Every field is reset so that no value from a previous block's test of the
                    ' same number survives. Only tests up to g.maxtest are read later.
                    Takt(testNr).Nummer = testNr
                    Takt(testNr).TestID = Nothing
                    ' A test without limit columns (CTY) keeps an empty check type, not the last block's.
                    Takt(testNr).Checktyp = ""
                    Takt(testNr).MaxLimit = 0
                    Takt(testNr).MinLimit = 0
                    ' The mnemonic is the name without its number and separator, so "003 XYZ"
                    ' gives "XYZ".
                    Takt(testNr).Mnemonic = arrtest(akt).Substring(4, arrtest(akt).Length - 4).Trim
                    ' A CTY test reads its pass text from its own name column, unless a later
                    ' Reading column of the same test overrides resultPos.
                    If Takt(testNr).Mnemonic = "CTY" Then Takt(testNr).resultPos = akt
                    Takt(testNr).Eh = GetEinheit(Takt(testNr).Mnemonic)
                    DGTest.Item("DGTNr", testNr - 1).Value = testNr
                    DGTest.Item(1, testNr - 1).Value = Takt(testNr).Mnemonic
                    DGTest.Item("DGTeh", testNr - 1).Value = Takt(testNr).Eh
                    Takt(testNr).Start = akt

                End If
            End If
            Select Case arrres1(akt)
                ' A zero limit counts as no limit. Minimum alone gives MIN, Maximum alone gives
                ' MAX, both non-zero give DIFF, and neither gives "-". With Minimum 1.5 before
                ' Maximum 2.0, the type is MIN after the first column and DIFF after the second.
                Case "Minimum"
                    If IsNumeric(arrres(akt)) Then
                        ' The decimal point is turned into a comma before CDbl, which parses by
                        ' the current culture, so that "1.5" is read as 1.5 under a culture that
                        ' uses a decimal comma.
                        Takt(testNr).MinLimit = CDbl(arrres(akt).Replace(".", ","))
                    End If
                    DGTest.Item("DGTMin", testNr - 1).Value = arrres(akt)
                    If Takt(testNr).MaxLimit <> 0 Then
                        Takt(testNr).Checktyp = "DIFF"
                    Else
                        Takt(testNr).Checktyp = "MIN"
                    End If
                    DGTest.Item("DGTCheck", testNr - 1).Value = Takt(testNr).Checktyp
                Case "Maximum"
                    If IsNumeric(arrres(akt)) Then
                        Takt(testNr).MaxLimit = arrres(akt).Replace(".", ",")
                    End If
                    If Takt(testNr).MinLimit <> 0 Then
                        ' If a minimum is set but this maximum is zero, the MIN type set by the
                        ' Minimum column stays.
                        If Takt(testNr).MaxLimit <> 0 Then Takt(testNr).Checktyp = "DIFF"
                    Else
                        If Takt(testNr).MaxLimit = 0 Then
                            Takt(testNr).Checktyp = "-"

                        Else
                            Takt(testNr).Checktyp = "MAX"

                        End If
                    End If
                    DGTest.Item("DGTCheck", testNr - 1).Value = Takt(testNr).Checktyp
                    DGTest.Item("DGTMax", testNr - 1).Value = arrres(akt)
                ' resultPos is the column of the measured value. RunSchreiben and DatenErsetzen
                ' take the pass text from the column right after it.
                Case "Reading"
                    Takt(testNr).resultPos = akt
                Case "Polarity"

                    Takt(testNr).Pol = arrres(akt)
                Case Else

            End Select
            ' Row anztest, which stays 0, holds the column names, and the row below it holds the
            ' kinds.
            Gitter2.Item(akt, anztest).Value = arrtest(akt)
            Gitter2.Item(akt, anztest + 1).Value = arrres1(akt)
        Next
        ' The number of tests in this block, used as the bound of the write loops in RunSchreiben
        ' and DatenErsetzen.
        g.maxtest = testNr

        Gitter2.RowCount = 13

        TSSL1.Text = "Daten lesen"
        TSSL3.Text = Brimenix(zeile).Anzahl
        TSPB1.Maximum = 1001
        ' FD gets one row per result line and one column per name-row field. The bounds given are
        ' counts, so one spare row and one spare column remain.
        ReDim FD(Brimenix(zeile).Anzahl, arrtest.Length)
        Dim anzspalte As Integer = arrtest.Length
        ' testNr is reused here as the arrText line index, running from Start to Start+Anzahl-1,
        ' while anzres is the 0-based row in FD.
        For testNr = Brimenix(zeile).Start To Brimenix(zeile).Start + Brimenix(zeile).Anzahl - 1
            anzres = testNr - Brimenix(zeile).Start
            ' The progress bar is updated on every 50th file line and scaled to 1000. With Anzahl
            ' 400 and anzres 200 it shows 500.
            If (testNr Mod 50) = 0 Then
                TSPB1.Value = anzres / Brimenix(zeile).Anzahl * 1000
                StatusStrip1.Refresh()
            End If

            TSSL2.Text = anzres
            kopfdef = arrText.Item(testNr)
            kopfdef = kopfdef.Replace("""", "")
            arrtest = kopfdef.Split(",")
            ' Only the first anzspalte fields are kept, matching the name row, so each result line
            ' needs at least that many fields.
            For spalte As Integer = 0 To anzspalte - 1
                FD(anzres, spalte) = arrtest(spalte)
                ' Only the first ten result lines are shown, in Gitter2 rows 2 to 11.
                If anzres < 10 Then
                    Gitter2.Item(spalte, anzres + 2).Value = arrtest(spalte)
                End If
            Next
        Next
        Gitter2.Refresh()

        TSSL2.Text = Brimenix(zeile).Anzahl
        TSPB1.Value = 1000
        Gitter2.Visible = True
        Gitter3.Enabled = True
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub TSLesenschreiben_Click(sender As Object, e As EventArgs) Handles TSLesenschreiben.Click
        ' The flag is cleared first so that a stop from an earlier run does not end this one at
        ' once. It is reset again after an abort.
        g.abbruch = False
        LesenSchreiben(False)
        If g.abbruch Then
            MsgBox("Einlesen der Daten angebrochen")
            Me.Cursor = Cursors.Default
            g.abbruch = False
            Exit Sub
        End If
        MsgBox("Einlesen der Daten beendet")
    End Sub

    ''' <summary>
    ''' Writes blocks to the database: with nureins only the block of the current Gitter3 row,
    ''' otherwise every checked row that has a time. For each block the order is fixed: BlockLesen
    ''' builds Takt and FD, the block's header values are copied from the grid, TestSchreiben
    ''' assigns TestIDs and RunSchreiben writes the result lines.
    ''' </summary>
    Private Sub LesenSchreiben(ByVal nureins As Boolean)

        If TSCErsetzen.SelectedIndex = 1 Then
            g.Aktualisieren = True
        Else
            g.Aktualisieren = False
        End If
        ' The configured database type picks the MySQL helpers or the OleDb helpers. The unit
        ' record from the last Lesen is written once before any block.
        If g.SQL(g.AktKonf) = MySqlType Then
            DatenBankMy.UnitSchreibenMy()
        Else
            DatenBank.UnitSchreiben()
        End If
        If nureins Then
            Dim reihe As Integer = Gitter3.CurrentRow.Index
            BlockLesen(reihe + 1)
            DGTest.Refresh()
            ' Column 6 holds the time of the block's first result line. TestSchreiben uses g.Zeit
            ' when it has to build a new TestID.
            g.Zeit = TimeValue(Gitter3.Item(6, reihe).Value)
            R.Part = Gitter3.Item(1, reihe).Value
            g.PartID = R.Part
            g.FixtureID = Gitter3.Item(4, reihe).Value
            g.BatchID = Gitter3.Item(2, reihe).Value
            g.Benutzer = Gitter3.Item(3, reihe).Value
            ' TestSchreiben must run before RunSchreiben, because tests left without a TestID are
            ' skipped when writing.
            TestSchreiben()
            RunSchreiben(reihe + 1)
            Gitter3.Refresh()
        Else
            For reihe As Integer = 0 To Gitter3.RowCount - 1
                ' The unit record is written again only when CATID differs from the previous checked row.
                ' Consecutive blocks of the same unit write it once.
                If Gitter3.Item(0, reihe).Value = True AndAlso Gitter3.Item("CATID", reihe).Value <> g.AtUnitID Then
                    g.AtUnitID = Gitter3.Item("CATID", reihe).Value
                    g.UnitID = Brimenix(reihe + 1).Unitid
                    g.UnitTyp = Brimenix(reihe + 1).Unittyp
                    If g.SQL(g.AktKonf) = MySqlType Then
                        DatenBankMy.UnitSchreibenMy()
                    Else
                        DatenBank.UnitSchreiben()
                    End If
                End If

                ' A block without result rows has no time in column 6 and nothing to write.
                If Gitter3.Item(0, reihe).Value = True AndAlso Gitter3.Item(6, reihe).Value IsNot Nothing Then
                    ' Light blue marks the block being written and light green a finished one, and
                    ' the grid scrolls to keep that row in view.
                    Gitter3.Rows(reihe).DefaultCellStyle.BackColor = Color.LightBlue
                    BlockLesen(reihe + 1)
                    DGTest.Refresh()
                    g.Zeit = TimeValue(Gitter3.Item(6, reihe).Value)
                    R.Part = Gitter3.Item(1, reihe).Value
                    g.PartID = R.Part
                    g.FixtureID = Gitter3.Item(4, reihe).Value
                    g.BatchID = Gitter3.Item(2, reihe).Value
                    g.Benutzer = Gitter3.Item(3, reihe).Value
                    TestSchreiben()
                    RunSchreiben(reihe + 1)
                    Gitter3.Rows(reihe).DefaultCellStyle.BackColor = Color.LightGreen
                    Gitter3.Refresh()
                    Gitter3.FirstDisplayedScrollingRowIndex = reihe
                End If
                ' DoEvents lets a click on the stop button run between rows. The method then
                ' returns early and skips the status bar reset below.
                Application.DoEvents()
                If g.abbruch = True Then
                    Exit Sub
                End If
            Next
        End If
        TSSL1.Text = "--"
        TSSL2.Text = ""
        TSSL3.Text = ""
        TSPB1.Value = 0
    End Sub

    ''' <summary>
    ''' Writes one run per result line of block zeile from FD, where column 1 is the serial number,
    ''' column 2 the time and column 3 the line's pass text. When the helper reports the RunID as
    ''' already present, no results are written, and with updating chosen DatenErsetzen replaces
    ''' them on the OleDb path only.
    ''' </summary>
    Private Sub RunSchreiben(ByVal zeile As Integer)
        Dim testNr As Integer
        Dim akt As Integer
        Dim sqlst As String
        Dim ausgabe As String
        Dim ux As DateTime
        Dim ieres As Integer

        TSSL1.Text = "Daten schreiben"
        If g.abbruch Then
            Exit Sub
        End If

        For anzres As Integer = Brimenix(zeile).Start To Brimenix(zeile).Start + Brimenix(zeile).Anzahl - 1
            ieres = anzres - Brimenix(zeile).Start

            TSSL2.Text = ieres
            ' Progress is scaled to 1000, so result 50 of 200 shows 250.
            TSPB1.Value = ieres / Brimenix(zeile).Anzahl * 1000
            StatusStrip1.Refresh()
            ' akt equals ieres, the 0-based FD row of this result line.
            akt = anzres - Brimenix(zeile).Start
            R.Time = TimeValue(FD(akt, 2))
            g.Zeit = R.Time
            R.SerialNr = FD(akt, 1)
            ' Any text other than PASS, in any letter case, counts as FAIL.
            If FD(akt, 3).ToUpper = "PASS" Then
                R.Pass = "PASS"
            Else
                R.Pass = "FAIL"
            End If
            ux = DateValue(g.Datum) & " " & TimeValue(g.Zeit)
            ' ux joins the file's test date with this line's time and is handed to the run helper.
            ux = Date.Parse(g.Datum & " " & TimeValue(g.Zeit))
            ' The RunID is the trimmed unit ID, then the test date as yyyyMMdd, then the line time
            ' as HHmmss. Unit "42" at 14:05:09 gives "42", eight date digits and "140509", so two
            ' lines of one unit within the same second share a RunID.
            g.RunID = Trim(g.UnitID) & Format(g.Datum, "yyyyMMdd") & Format(R.Time, "HHmmss")

            Dim runVorhanden As Boolean = False
            If g.SQL(g.AktKonf) = MySqlType Then
                ' The RunID goes into the query text after escaping: MySqlHelper.EscapeString for
                ' MySQL, doubled single quotes for OleDb.
                sqlst = "select * from tblVoltechRunID WHERE RunID = '" & MySqlHelper.EscapeString(g.RunID) & "'"
                ' The helper's Boolean result tells whether the run was already present. False
                ' leads to writing every test's result below.
                runVorhanden = DatenBankMy.RunToDBMy(sqlst, ux)
            Else
                sqlst = "select * from tblVoltechRunID WHERE RunID = '" & g.RunID.Replace("'", "''") & "'"
                runVorhanden = DatenBank.RunToDB(sqlst, ux)
            End If
            If runVorhanden = False Then

                For testNr = 1 To g.maxtest
                    ' Tests that TestSchreiben skipped keep the Nothing set in BlockLesen and are
                    ' not written.
                    If IsNothing(Takt(testNr).TestID) Then
                        Continue For
                    End If
                    ' The ResultID is the RunID plus the two-digit test number, so test 7 ends in
                    ' "07".
                    ausgabe = g.RunID & testNr.ToString("00")

                    ' CTY stores 1 for PASS and 0 otherwise. Other tests store the parsed number
                    ' and take their pass text from the column after the value, while a
                    ' non-numeric value stores 0 and counts as FAIL. R.Pass is overwritten with
                    ' each test's verdict before that test's result is written.
                    If Takt(testNr).Mnemonic = "CTY" Then
                        If FD(akt, Takt(testNr).resultPos).ToUpper = "PASS" Then
                            Takt(testNr).Result = 1
                            R.Pass = "PASS"
                        Else
                            Takt(testNr).Result = 0
                            R.Pass = "FAIL"
                        End If
                    Else
                        If IsNumeric(FD(akt, Takt(testNr).resultPos)) Then
                            Takt(testNr).Result = CDbl(FD(akt, Takt(testNr).resultPos).Replace(".", ","))
                            If FD(akt, Takt(testNr).resultPos + 1).ToUpper = "PASS" Then
                                R.Pass = "PASS"
                            Else
                                R.Pass = "FAIL"
                            End If
                        Else
                            Takt(testNr).Result = 0
                            R.Pass = "FAIL"
                        End If
                    End If
                    Takt(testNr).TestStatus = "0000"
                    If g.SQL(g.AktKonf) = MySqlType Then
                        DatenBankMy.ResultToDbMy(ausgabe, testNr)
                    Else
                        DatenBank.ResultToDb(ausgabe, testNr)
                    End If
                Next
                'Daten in neuer Ergebnismenge hinzufügen
            Else
                If g.Aktualisieren = True Then
                    ' Replacement uses a new OleDb command on DatenBank.Con. On MySQL, a run
                    ' already present is skipped even when updating is chosen.
                    If g.SQL(g.AktKonf) <> MySqlType Then DatenErsetzen(New OleDb.OleDbCommand("", DatenBank.Con), g.RunID, akt)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds an INSERT or, with Ersetzen, an UPDATE of one row in tblVoltechResults for test j. It
    ''' returns "OK" or the error message instead of throwing. The ResultID is R.RunID plus the
    ''' two-digit j.
    ''' </summary>
    Public Function ResultSchreiben(ByVal Con As OleDb.OleDbConnection, ByVal j As Integer, ByVal Ersetzen As Boolean) As String
        ' Schreiben eines Results in Tabellen tblVoltechResults

        Dim cmd As New OleDb.OleDbCommand
        Dim sqlstring As String
        Dim Resultid As String

        cmd.Connection = Con
        'Erstellen der ResultId
        Resultid = R.RunID & j.ToString("00")

        If Ersetzen Then
            sqlstring = ("UPDATE tblVoltechResults SET  " _
                       & "ResultID = ?," _
                       & "RunID = ?," _
                       & "TestID = ?," _
                       & "TestNo = ?," _
                       & "OC_Comp = ?," _
                       & "SC_Comp = ?," _
                       & "Load_Comp = ?," _
                       & "Result = ?," _
                       & "TestStatus = ?," _
                       & "PassFail = ?" _
                       & " ")
            sqlstring = sqlstring & " WHERE ResultID = ?"
        Else
            sqlstring = ("INSERT INTO tblVoltechResults ( " _
                       & "ResultID," _
                       & "RunID," _
                       & "TestID," _
                       & "TestNo," _
                       & "OC_Comp," _
                       & "SC_Comp," _
                       & "Load_Comp," _
                       & "Result," _
                       & "TestStatus," _
                       & "PassFail" _
                       & ") VALUES  ")
            sqlstring = sqlstring & "(?,?,?,?,?,?,?,?,?,?)"
        End If
        cmd.CommandText = sqlstring
        cmd.Parameters.Clear()
        'Übergabe der Parameter
        cmd.Parameters.Add("ResultID", OleDb.OleDbType.VarChar).Value = Resultid
        cmd.Parameters.Add("RunID", OleDb.OleDbType.VarChar).Value = R.RunID
        cmd.Parameters.Add("TestID", OleDb.OleDbType.VarChar).Value = Takt(j).TestID.Trim
        cmd.Parameters.Add("TestNo", OleDb.OleDbType.Integer).Value = j
        cmd.Parameters.Add("OC_Comp", OleDb.OleDbType.VarChar).Value = Takt(j).OC_Comp.ToString
        cmd.Parameters.Add("SC_Comp", OleDb.OleDbType.VarChar).Value = Takt(j).SC_Comp.ToString
        cmd.Parameters.Add("Load_Comp", OleDb.OleDbType.VarChar).Value = Takt(j).Load_Comp.ToString
        cmd.Parameters.Add("Result", OleDb.OleDbType.Double).Value = Takt(j).Result
        cmd.Parameters.Add("TestStatus", OleDb.OleDbType.VarChar).Value = Takt(j).TestStatus
        cmd.Parameters.Add("Passfail", OleDb.OleDbType.VarChar).Value = Takt(j).SPass
        If Ersetzen Then
            cmd.Parameters.Add("WhereResultID", OleDb.OleDbType.VarChar).Value = Resultid
        End If
        Try
            cmd.ExecuteNonQuery()
            ResultSchreiben = "OK"
        Catch ex As Exception
            ResultSchreiben = ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Overwrites a stored run with result line akt of FD. The run row is updated by RunID first,
    ''' then each test's result row is updated if a row with its ResultID exists, or inserted if
    ''' not. OverallResult takes R.Pass as RunSchreiben set it from the line's pass column, because
    ''' this happens before the per-test loop changes it.
    ''' </summary>
    Private Sub DatenErsetzen(ByVal CMD As OleDb.OleDbCommand, ByVal Runid As String, akt As Integer)

        ' Ersetzen der Daten in tblVoltechResults

        Dim sqlstring As String
        Dim Ausgabe As String
        Dim ux As DateTime
        Dim testNr As Integer
        Dim Result_Daten As OleDb.OleDbDataReader

        ' g.Zeit was set by RunSchreiben to this line's time, so ux fills both the Date and the
        ' Time column with the same date and time.
        ux = DateValue(g.Datum) & " " & TimeValue(g.Zeit)
        ux = Date.Parse(g.Datum & " " & TimeValue(g.Zeit))
        R.RunID = Runid
        ' The OleDb provider fills placeholders by position, so the @names only need to appear in
        ' the same order as the Add calls, with the WHERE value last.
        CMD.Parameters.Clear()

        sqlstring = ("UPDATE tblVoltechRunID SET " _
                   & " RunID= @Runid ," _
                   & "[Date] = @date," _
                   & "[Time]= @time," _
                   & "ATUnitID = @ATUnitID ," _
                   & "PartID =@Partid ," _
                   & "FixtureID =@Fixtureid ," _
                   & "BatchID = @BatchID ," _
                   & "TransformerSerialNo = @tsn ," _
                   & "OverallResult= @OvR " _
                   & "")

        sqlstring = sqlstring & "WHERE RunID= @WhereRunID"
        CMD.CommandText = sqlstring
        CMD.Parameters.Add("@RunID", OleDb.OleDbType.VarChar).Value = g.RunID
        CMD.Parameters.Add("@Date", OleDb.OleDbType.DBTimeStamp).Value = ux
        CMD.Parameters.Add("@Time", OleDb.OleDbType.DBTimeStamp).Value = ux
        CMD.Parameters.Add("@ATUnitID", OleDb.OleDbType.VarChar).Value = g.AtUnitID.ToString
        CMD.Parameters.Add("@PartID", OleDb.OleDbType.VarChar).Value = g.PartID.ToString
        CMD.Parameters.Add("@FixtureID", OleDb.OleDbType.VarChar).Value = g.FixtureID.ToString
        CMD.Parameters.Add("@BatchID", OleDb.OleDbType.VarChar).Value = g.BatchID.ToString
        CMD.Parameters.Add("@TsN", OleDb.OleDbType.VarChar).Value = R.SerialNr
        CMD.Parameters.Add("@OvR", OleDb.OleDbType.VarChar).Value = R.Pass
        CMD.Parameters.Add("@WhereRunID", OleDb.OleDbType.VarChar).Value = Runid
        Try
            CMD.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        For testNr = 1 To g.maxtest
            If IsNothing(Takt(testNr).TestID) Then
                Continue For
            End If
            Ausgabe = R.RunID & testNr.ToString("00")
            ' Result values and R.Pass follow the same rules as in RunSchreiben.
            If Takt(testNr).Mnemonic = "CTY" Then
                If FD(akt, Takt(testNr).resultPos).ToUpper = "PASS" Then
                    Takt(testNr).Result = 1
                    R.Pass = "PASS"
                Else
                    Takt(testNr).Result = 0
                    R.Pass = "FAIL"
                End If
            Else
                If IsNumeric(FD(akt, Takt(testNr).resultPos)) Then
                    Takt(testNr).Result = CDbl(FD(akt, Takt(testNr).resultPos).Replace(".", ","))
                    If FD(akt, Takt(testNr).resultPos + 1).ToUpper = "PASS" Then
                        R.Pass = "PASS"
                    Else
                        R.Pass = "FAIL"
                    End If
                Else
                    Takt(testNr).Result = 0
                    R.Pass = "FAIL"
                End If
            End If

            ' A lookup by ResultID decides between UPDATE and INSERT, so a re-imported line also
            ' gains rows for tests that had none before.
            sqlstring = "Select  ResultID from tblVoltechResults WHERE ResultID = @ResultID"
            CMD.CommandText = sqlstring
            CMD.Parameters.Clear()
            CMD.Parameters.Add("@ResultID", OleDb.OleDbType.VarChar).Value = Ausgabe
            Try
                Result_Daten = CMD.ExecuteReader
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            Takt(testNr).TestStatus = "0000"

            Dim vorhanden As Boolean = Result_Daten.HasRows
            If vorhanden Then
                '    ' Daten in vorhandener Ergebnismenge vorhanden

                sqlstring = "UPDATE tblVoltechResults Set " _
                        & "ResultID= @ResultId ," _
                        & "RunID= @RunID ," _
                        & "TestID= @TestID ," _
                        & "TestNo= @TestNo ," _
                        & "OC_Comp= @OC_Comp," _
                        & "SC_Comp= @SC_Comp ," _
                        & "Load_Comp=@Load_Comp," _
                        & "Result=@Result," _
                        & "TestStatus=@TestStatus," _
                        & "PassFail=@Passfail " _
                        & " "
                sqlstring = sqlstring & " WHERE ResultID = @WhereResultID;"

            Else
                '    ' Daten in neuer Ergebnismenge hinzufügen
                sqlstring = ("INSERT INTO tblVoltechResults ( " _
                       & "ResultID," _
                       & "RunID," _
                       & "TestID," _
                       & "TestNo," _
                       & "OC_Comp," _
                       & "SC_Comp," _
                       & "Load_Comp," _
                       & "Result," _
                       & "TestStatus," _
                       & "PassFail" _
                       & ") VALUES  ")
                sqlstring = sqlstring & "(?,?,?,?,?,?,?,?,?,?)"
            End If
            ' The reader is closed before the command is reused, because a command cannot run
            ' again while its reader is open.
            Result_Daten.Close()
            CMD.CommandText = sqlstring
            CMD.Parameters.Clear()

            CMD.Parameters.Add("@ResultID", OleDb.OleDbType.VarChar).Value = Ausgabe
            CMD.Parameters.Add("@RunID", OleDb.OleDbType.VarChar).Value = R.RunID
            CMD.Parameters.Add("@TestID", OleDb.OleDbType.VarChar).Value = Takt(testNr).TestID.Trim
            CMD.Parameters.Add("@TestNo", OleDb.OleDbType.Integer).Value = testNr
            CMD.Parameters.Add("@OC_Comp", OleDb.OleDbType.VarChar).Value = Takt(testNr).OC_Comp.ToString
            CMD.Parameters.Add("@SC_Comp", OleDb.OleDbType.VarChar).Value = Takt(testNr).SC_Comp.ToString
            CMD.Parameters.Add("@Load_Comp", OleDb.OleDbType.VarChar).Value = Takt(testNr).Load_Comp.ToString
            CMD.Parameters.Add("@Result", OleDb.OleDbType.Double).Value = Takt(testNr).Result
            CMD.Parameters.Add("@TestStatus", OleDb.OleDbType.VarChar).Value = Takt(testNr).TestStatus
            CMD.Parameters.Add("@Passfail", OleDb.OleDbType.VarChar).Value = R.Pass
            If vorhanden Then
                CMD.Parameters.Add("@WhereResultID", OleDb.OleDbType.VarChar).Value = Ausgabe
            End If
            Try
                CMD.ExecuteNonQuery()
            Catch ex As Exception
                Dim antw As MsgBoxResult
                ' Answering Yes closes the form and then ends the whole application with End. No
                ' continues with the next test.
                antw = MsgBox(ex.Message & " Abbruch?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If antw = MsgBoxResult.Yes Then
                    Me.Close()
                    End
                End If
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Gives each listed test a TestID, except rows whose DGTest column 5 is "-". A test matches a
    ''' stored definition when its mnemonic, MinLimit and MaxLimit are equal. Otherwise a new TestID
    ''' is built and passed to DSTestid or DSTestidMy.
    ''' </summary>
    Private Sub TestSchreiben()
        Dim testok As Boolean
        ' DGTest row reihe holds test reihe+1. The last row is the spare one that BlockLesen
        ' keeps, and an empty column 0 ends the loop early.
        For reihe As Integer = 0 To DGTest.RowCount - 2
            Dim i As Integer
            If IsNothing(DGTest.Item(0, reihe).Value) Then
                Exit Sub
            End If
            If DGTest.Item(5, reihe).Value <> "-" Then
                i = reihe + 1
                testok = False
                ' The filter narrows the list by mnemonic and MaxLimit, with the comma turned back
                ' into a point because filter expressions take numbers with a point. MinLimit is
                ' compared in the loop, and if several rows match, the last one's TestID is kept.
                ' The same DatenBank list is used for both database types.
                DatenBank.BStest.Filter = "TestMnemonic = '" & Takt(i).Mnemonic & "' and Maxlimit = " & Takt(i).MaxLimit.ToString.Replace(",", ".")
                If DatenBank.BStest.Count > 0 Then
                    For t2 As Integer = 0 To DatenBank.BStest.Count - 1
                        If DatenBank.BStest(t2)("MinLimit") = Takt(i).MinLimit Then
                            If DatenBank.BStest(t2)("Maxlimit") = Takt(i).MaxLimit Then
                                testok = True

                                Takt(i).TestID = DatenBank.BStest(t2)("TestID")
                            End If
                        End If

                    Next

                End If
                ' Any stored CTY definition counts as a match. Without a match on the limits, the first one
                ' gives the TestID.
                If Takt(i).Mnemonic = "CTY" Then
                    DatenBank.BStest.Filter = "TestMnemonic = 'CTY'"

                    If DatenBank.BStest.Count > 0 Then
                        If testok = False Then Takt(i).TestID = DatenBank.BStest(0)("TestID")
                        testok = True
                    End If
                End If

                If testok = False Then
                    ' A new TestID is the trimmed unit ID, the test date, g.Zeit as HHmmss and the
                    ' two-digit test number, so test 3 at 14:05:09 ends in "14050903".
                    Takt(i).TestID = Trim(g.UnitID) & Format(g.Datum, "yyyyMMdd") & Format(g.Zeit, "HHmmss") & i.ToString("00")
                    If g.SQL(g.AktKonf) = MySqlType Then
                        DatenBankMy.DSTestidMy(Takt(i))
                    Else
                        DatenBank.DSTestid(Takt(i))
                    End If
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Imports several files in one go. Each selected file is read with Lesen and all its checked
    ''' blocks are written before the next file is opened. A stop ends the file loop, and the final
    ''' message is shown in either case.
    ''' </summary>
    Private Sub VerzeichnisTSM1_Click(sender As Object, e As EventArgs) Handles VerzeichnisTSM1.Click, TSBVerzeichnis.Click
        OpenFileDialog1.Filter = "BRIMENIX Datei|*.brimenix"
        OpenFileDialog1.Multiselect = True
        g.abbruch = False
        Dim datei As String
        Dim rueckgabe As DialogResult = OpenFileDialog1.ShowDialog()
        If rueckgabe = System.Windows.Forms.DialogResult.OK Then
            'Wert für Verzeichnis wurde eingegeben.
            For Each datei In OpenFileDialog1.FileNames
                ' The wildcard pattern keeps only names ending in .brimenix.
                If datei Like "*.brimenix" Then
                    Lesen(datei)
                    LesenSchreiben(False)

                    If g.abbruch = True Then
                        Me.Cursor = Cursors.Default
                        MsgBox("Einlesen der Daten abgebrochen")
                        g.abbruch = False
                        Exit For
                    End If
                End If
            Next
        End If
        MsgBox("Einlesen der Daten beendet")

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click, ZurückToolStripMenuItem.Click
        ' Re-enables the two buttons on ATATIConnect before this form closes.
        ATATIConnect.TSATR.Enabled = True
        ATATIConnect.TSATRneu.Enabled = True
        Me.Close()
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        ' Only sets the flag. Loops stop at their next check, which in LesenSchreiben follows the
        ' DoEvents after each Gitter3 row.
        g.abbruch = True
    End Sub

    Private Sub Gitter3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Gitter3.CellContentClick

    End Sub

    Private Sub Gitter3_MouseClick(sender As Object, e As MouseEventArgs) Handles Gitter3.MouseClick
        ' The check uses the current row, the one selected before; a right click alone does not
        ' move it to the row under the pointer.
        If e.Button = MouseButtons.Right AndAlso Gitter3.Item(6, Gitter3.CurrentRow.Index).Value IsNot Nothing Then
            ' A right click writes only the block of the current row, if it has result rows.
            LesenSchreiben(True)
        End If
    End Sub

End Class
