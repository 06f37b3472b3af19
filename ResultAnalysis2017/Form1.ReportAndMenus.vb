' Form code that prints run results into a PDF page, fills the result grid for the selected run,
' exports every run to a semicolon-separated file, and handles the menu, toolbar and date-filter
' controls. BSResult is narrowed to one run by a RunID filter and sorted by TestNo, and BSTest2 is
' narrowed to one test definition by TestID to read its check type, units and limits. Result
' values are scaled by takt(TestNo - 1).WFaktor, which the export fills from the DGTest rows.
' DGTest_CellClick gathers up to four ticked tests into Rsg, which TSBAnalyse_Click then reads to
' open one analysis window per filled slot.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.IO

Imports System.ComponentModel


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints one line per run from Start onward and moves PD.AY down 3 for each. When the next
    ''' line would pass 90% of the page height, it stores the run index in the ByRef Start and
    ''' returns 1, so the caller can begin a new page and call again from that run. It returns 0
    ''' once all runs are printed or when BSResult is Nothing.
    ''' </summary>
    Private Function DatenSchreiben(ByRef Start As Integer, TestStart As Integer, TestEnde As Integer) As Integer
        ' posx(0) and posx(1) are the x positions of the run number and the DGRun column 9 value.
        Dim posx() As String = {"20", "28", "36", "46", "56", "66", "120", "134", "148", "162", "174"}

        If IsNothing(BSResult) Then Return 0
        BSResult.MoveFirst()
        For i = Start To DGRun.RowCount - 1
            PD.AY += 3
            ' Example: a page height of 297 gives a limit of 267.3, so a line at AY 268 goes to
            ' the next page.
            If PD.AY > Gfx.PageSize.Height * 0.9 Then
                DatenSchreiben = 1    '' gibt an, dass auf der neuen Seite Testdaten gedruckt
                'werden müssen
                Start = i
                Exit Function
            End If
            MPDFprint.Print(CStr(i + 1), posx(0), PD.AY)
            MPDFprint.Print(DGRun.Item(9, i).Value, posx(1), PD.AY)
            ' The RunID column name is table-qualified only when g.SQL(g.AktKonf) is 0. The run's
            ' ID from ColRunID is quoted as a string literal.
            BSResult.Filter = If(g.SQL(g.AktKonf) = 0, "TblVoltechRunID.RunID", "RunID") & " = '" & DGRun("ColRunID", i).Value & "'"

            BSResult.Sort = "TestNo"
            ' b counts the values printed on this line, so each value sits 19 units to the right
            ' of the last. b=0 prints the value at x 38 and the status at 49; b=2 prints them at
            ' 76 and 87.
            Dim b As Integer = -1
            Dim Ende As Integer = TestEnde
            Dim j As Integer = TestStart
            ' j indexes the TestNo-sorted results from TestStart to TestEnde. Each POL row is
            ' skipped but moves Ende up by one, so the line still shows TestEnde - TestStart + 1
            ' values. Example: TestStart 0, TestEnde 4 and one POL row give j up to 5 and five
            ' printed values.
            Do While j <= Ende
                Dim Werte As DataRowView
                Werte = BSResult.Item(j)
                BSTest2.Filter = "testID= '" & Werte("TestID") & "'"

                If BSTest2.Current("Checktype") <> "POL" Then
                    Dim tsta As Integer
                    Dim bstatus As String
                    Dim val As Double
                    tsta = Werte("TEStNo")
                    bstatus = Werte("PassFail")
                    val = Werte("Result")
                    b = b + 1
                    ' TestNo is 1-based, so TestNo - 1 selects the factor computed for that DGTest
                    ' row. The scaled value is printed with four decimals.
                    MPDFprint.Print((val * takt(tsta - 1).WFaktor).ToString("F4"), 38 + (b * 19), PD.AY)
                    MPDFprint.Print(bstatus, 49 + (b * 19), PD.AY)
                Else
                    Ende = Ende + 1
                End If
                j = j + 1
            Loop
        Next
        DatenSchreiben = 0
    End Function
    ''' <summary>
    ''' One handler serves the toolbar button and both path labels. After the modal dialog closes,
    ''' both text boxes are refreshed from the saved settings.
    ''' </summary>
    Private Sub LBZiel_Click(sender As Object, e As EventArgs) Handles TSBändern.Click, LBVorlage.Click, LBZiel.Click
        FRPfade.ShowDialog()
        TBVorlage.Text = My.Settings.Vorlage
        TBZiel.Text = My.Settings.Ziel
    End Sub
    Private Sub TSBAnalyse_Click(sender As Object, e As EventArgs) Handles TSBAnalyse.Click
        ' merker takes a snapshot of each DGTest row's column 0 check state (indices 0 to 50). The
        ' states are written back after the analysis windows are opened.
        Dim merker(50) As Boolean, i As Integer

        'komponenten zwischenspeichern
        For i = 0 To DGTest.Rows.Count - 1
            If DGTest.Item(0, i).Value Then
                merker(i) = True
            Else
                merker(i) = False
            End If
        Next

        ' A comparison with "" is true for any non-empty ID. Rsg.Test is set to the slot number
        ' before each window's Show call, and one FRAnalyse window opens per filled slot.
        If Rsg.TestID > "" Then
            Dim FRANA As FRAnalyse
            FRANA = New FRAnalyse
            Rsg.Test = 1
            FRANA.Text = "Analyse1 "
            FRANA.Show()
        End If

        If Rsg.TestID2 > "" Then
            Dim FRANA As FRAnalyse
            FRANA = New FRAnalyse
            Rsg.Test = 2
            FRANA.Text = "Analyse2 "
            FRANA.Show()
        End If

        If Rsg.TestID3 > "" Then
            Rsg.Test = 3
            Dim FRANA As FRAnalyse
            FRANA = New FRAnalyse
            FRANA.Text = "Analyse3 "
            FRANA.Show()

        End If

        If Rsg.TestID4 > "" Then
            Rsg.Test = 4
            Dim FRANA As FRAnalyse
            FRANA = New FRAnalyse
            FRANA.Text = "Analyse4 "
            FRANA.Show()
        End If
        ' Puts the column 0 check states back exactly as they were snapshotted before the windows
        ' opened.
        For i = 0 To DGTest.Rows.Count - 1
            If merker(i) Then
                DGTest.Item(0, i).Value = True
            Else
                DGTest.Item(0, i).Value = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Toggles the column 0 tick when that column is clicked, then rescans every row. The first
    ''' four ticked rows, in grid order, are written into the Rsg TestID/TestNr slots 1 to 4 and the
    ''' g.TestNr row indices.
    ''' </summary>
    Private Sub DGTest_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGTest.CellClick
        Dim Count As Integer

        ' Default temperature values; the scan below overwrites them when a temperature row whose
        ' mnemonic starts with "R" exists.
        Rsg.TempID = "2"
        Rsg.TempNr = "0"
        Count = 0

        If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then
            If DGTest.Item(0, e.RowIndex).Value = True Then
                DGTest.Item(0, e.RowIndex).Value = False
                Rsg.TempID = ""
            Else
                DGTest.Item(0, e.RowIndex).Value = True
            End If
        End If

        anzahl_dia = 0

        ' All four slots are cleared before the scan, so a test that was unticked cannot keep its
        ' old slot.
        Rsg.TestID = ""
        Rsg.TestID2 = ""
        Rsg.TestID3 = ""
        Rsg.TestID4 = ""


        For i = 0 To DGTest.RowCount - 1
            If DGTest.Item(0, i).Value = True Then
                Count = Count + 1
                If Count = 1 Then
                    Rsg.TestID = DGTest("CTestid", i).Value
                    Rsg.TestNr = DGTest("CTestNo", i).Value
                    Rsg.TestID2 = ""
                    g.TestNr = i
                ElseIf Count = 2 Then
                    Rsg.TestID2 = DGTest("CTestid", i).Value
                    Rsg.TestNr2 = DGTest("CTestNo", i).Value
                    g.TestNr2 = i
                ElseIf Count = 3 Then
                    Rsg.TestID3 = DGTest("CTestid", i).Value
                    Rsg.TestNr3 = DGTest("CTestNo", i).Value
                    g.TestNr3 = i
                ElseIf Count = 4 Then
                    Rsg.TestID4 = DGTest("CTestid", i).Value
                    Rsg.TestNr4 = DGTest("CTestNo", i).Value
                    g.TestNr4 = i

                ElseIf Count > 4 Then
                    ' The message appears once for every ticked row past the fourth, and those
                    ' rows take no slot.
                    MsgBox(GetLingu("nurzwei"))
                End If
            End If

            ' A truthy Ctemperatur cell makes an "R" row supply TempID from column 2 and TempNr
            ' from column 9; any other temperature row gets Colum20 reset to "0". If several "R"
            ' rows exist, the last one wins.
            If DGTest("Ctemperatur", i).Value Then              'variable Daten pr nummer
                If DGTest("CTestMnemonic", i).Value.substring(0, 1) = "R" Then
                    Rsg.TempID = DGTest.Item(2, i).Value
                    Rsg.TempNr = DGTest.Item(9, i).Value
                Else
                    DGTest("Colum20", i).Value = "0"
                End If
            End If
        Next
        ' anzahl_dia is capped at 2 even though up to four slots can be filled; for example, three
        ' ticked rows give 2.
        anzahl_dia = Math.Min(2, Count)
    End Sub
    ''' <summary>
    ''' Fills DGRes with the results of the run in DGRun's current cell row, not necessarily the row
    ''' in e, skipping POL tests.
    ''' </summary>
    Private Sub DGRun_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGRun.CellClick
        Dim Test, Zeile As Integer
        Dim result, SWandlung As String
        Dim Wert, Res As Single


        PD.AY += 3
        Zeile = DGRun.CurrentCell.RowIndex

        If g.SQL(g.AktKonf) = 0 Then
            BSResult.Filter = "tblvoltechrunid.RunID = '" & DGRun("ColRunID", Zeile).Value & "'"
        Else
            BSResult.Filter = "RunID = '" & DGRun("ColRunID", Zeile).Value & "'"
        End If

        BSResult.Sort = "TestNo"
        DGRes.Rows.Clear()
        ' Zeile is reused as the DGRes row counter. It starts at -1 and rises only when a row is
        ' added, so DGRes rows do not line up with BSResult indices once a POL row is skipped.
        Zeile = -1
        For j = 0 To BSResult.Count - 1
            Dim Werte As DataRowView
            Werte = BSResult.Item(j)
            Test = Werte("TEStNo")
            BSTest2.Filter = "testID= '" & Werte("TestID") & "'"
            If BSTest2.Current("Checktype") <> "POL" Then
                DGRes.Rows.Add()
                Zeile = Zeile + 1
                Wert = Werte("Result")
                ' Column 3 shows Wandle's return value and column 2 shows result. The limits are
                ' scaled by Res, with both taken as they stand after this call.
                SWandlung = Mtrafo.Wandle(Wert.ToString, BSTest2.Current("testUnits"), result, Res, True)
                DGRes.Item(0, Zeile).Value = Test
                DGRes.Item(1, Zeile).Value = BSTest2.Current("testMnemonic")
                If DGTest.Columns(7).HeaderText.ToUpper = "maxlimit" Then
                    ' The scaled limits are rounded to 5 places by inidatei.DRound.
                    DGRes.Item(4, Zeile).Value = inidatei.DRound(BSTest2.Current("MinLimit") * Res, 5) ' "0.0000 "
                    DGRes.Item(5, Zeile).Value = inidatei.DRound(BSTest2.Current("MaxLimit") * Res, 5) ' "0.0000 "
                Else
                    DGRes.Item(4, Zeile).Value = inidatei.DRound(BSTest2.Current("MinLimit") * Res, 5) ' "0.0000 "
                    DGRes.Item(5, Zeile).Value = inidatei.DRound(BSTest2.Current("MaxLimit") * Res, 5) ' "0.0000 "
                End If
                DGRes.Item(2, Zeile).Value = result
                DGRes.Item(3, Zeile).Value = SWandlung
            End If
        Next
    End Sub
    Private Sub InfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InfoToolStripMenuItem.Click
        FrInfo.ShowDialog()

    End Sub
    Private Sub CreatePdfToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreatePdfToolStripMenuItem.Click

    End Sub
    Private Sub BeendenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BeendenToolStripMenuItem.Click
        ' After Close, End ends the whole process at once.
        Me.Close()
        End
    End Sub
    ''' <summary>
    ''' Writes the embedded PDF resource to the data path only if no file exists there yet, then
    ''' opens it with its associated program. Any start failure is shown in a message box.
    ''' </summary>
    Private Sub MK3HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MK3HelpToolStripMenuItem.Click
        Dim Name As String = Mtrafo.a.Datapath & "\MK3_Seitenbeschreibungssprache.pdf"
        If My.Computer.FileSystem.FileExists(Name) = False Then
            Dim byteArray As Byte() = My.Resources.MK3_Seitenbeschreibungssprache
            My.Computer.FileSystem.WriteAllBytes(Name, byteArray, False)
        End If
        Try
            System.Diagnostics.Process.Start(Name)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub BrimenixDateiLesenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BrimenixDateiLesenToolStripMenuItem.Click

        System.Diagnostics.Process.Start("C:\Program Files (x86)\TALSAVEX\ResultAnalysis\Brimenix-lesen.exe")
    End Sub
    ''' <summary>
    ''' Builds the whole CSV text in memory and then writes it once. It contains a header block, one
    ''' three-column group per test (number, mnemonic, converted unit), Min and Max rows, and one
    ''' line per run. It also refreshes takt for every DGTest row.
    ''' </summary>
    Private Sub TSBExport_Click(sender As Object, e As EventArgs) Handles TSBExport.Click
        Dim bericht As String = ""
        Dim val As Double
        Dim tsta As Integer
        Dim bstatus As String
        Dim i As Integer


        SaveFileDialog1.Filter = "*.csv|*.csv"
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        bericht = SaveFileDialog1.FileName
        Dim inhalt2 As String
        inhalt2 = "VOLTECH AT3600 RESULT FILE;;;"
        inhalt2 = inhalt2 & "AT3600 ID:" & g.UnitID & ";;"
        inhalt2 = inhalt2 & "Part#:" & g.PartID & ";;"
        inhalt2 = inhalt2 & "Operator:" & g.Benutzer & ";;" & vbNewLine & vbNewLine
        inhalt2 = inhalt2 & ";;;Fixture ID:" & g.FixtureID & ";;"
        inhalt2 = inhalt2 & "Batch:" & g.BatchID & vbNewLine & vbNewLine
        inhalt2 = inhalt2 & "Result #" & ";" & "Pass/Fail" & ";"
        Dim Schritt As Single
        'Minlimit
        For i = 0 To DGTest.RowCount - 1
            takt(i).Eh = DGTest("Ctestunits", i).Value
            takt(i).MinLimit = DGTest("Cminlimit", i).Value
            takt(i).MaxLimit = DGTest("CMaxlimit", i).Value
            ' The sum of the limits, Schritt, is passed to Wandle, which is expected to set WEh
            ' and WFaktor. Both limits are then multiplied by WFaktor; for example, a factor of
            ' 1000 turns a MinLimit of 0.001 into 1.
            Schritt = takt(i).MaxLimit + takt(i).MinLimit
            Mtrafo.Wandle(Schritt, takt(i).Eh, takt(i).WEh, takt(i).WFaktor, False)
            takt(i).WMinLimit = takt(i).MinLimit * takt(i).WFaktor
            takt(i).WMaxLimit = takt(i).MaxLimit * takt(i).WFaktor
            ' The format "000 " pads the test number, so 7 becomes "007 ".
            inhalt2 = inhalt2 & (i + 1).ToString("000 ") & ";"
            inhalt2 = inhalt2 + DGTest("CTestMnemonic", i).Value & ";"
            inhalt2 = inhalt2 & takt(i).WEh & ";"

        Next
        inhalt2 = inhalt2 & vbNewLine
        inhalt2 = inhalt2 & ";;Min;;"
        For i = 0 To DGTest.RowCount - 1
            ' Three separators per test keep each limit under its test's three-column header
            ' group.
            inhalt2 = inhalt2 & takt(i).WMinLimit.ToString("F4") & ";;;"
        Next
        inhalt2 = inhalt2 & vbNewLine
        inhalt2 = inhalt2 & ";;Max;; "
        For i = 0 To DGTest.RowCount - 1
            inhalt2 = inhalt2 & takt(i).WMaxLimit.ToString("F4") & ";;;"
        Next
        inhalt2 = inhalt2 & vbNewLine
        ' The run number written here is zero-based, while DatenSchreiben prints i + 1.
        For i = 0 To DGRun.RowCount - 1
            inhalt2 = inhalt2 & i & ";"
            inhalt2 = inhalt2 + (DGRun.Item(9, i).Value & ";;")
            BSResult.Filter = If(g.SQL(g.AktKonf) = 0, "TblVoltechRunID.RunID", "RunID") & " = '" & DGRun("ColRunID", i).Value & "'"
            BSResult.Sort = "TestNo"
            ' Unlike the PDF and grid code, this loop writes every result including POL rows, each
            ' as status, scaled value and an empty column.
            For j = 0 To BSResult.Count - 1
                Dim Werte As DataRowView
                Werte = BSResult.Item(j)
                BSTest2.Filter = "testID= '" & Werte("TestID") & "'"
                tsta = Werte("TEStNo")
                bstatus = Werte("PassFail")
                val = Werte("Result")
                inhalt2 = inhalt2 & bstatus & ";"
                inhalt2 = inhalt2 & (val * takt(tsta - 1).WFaktor).ToString("F4") & ";;"


            Next
            inhalt2 = inhalt2 & vbNewLine
        Next

        ' Any existing file is overwritten, because append is False.
        My.Computer.FileSystem.WriteAllText(bericht, inhalt2, False)

        ' Stores the run count, the pass/fail counts and the start date in Mtrafo.g. CLng throws
        ' if TBPass or TBFail hold non-numeric text.
        Mtrafo.g.Anzahl = DGRun.RowCount
        Mtrafo.g.Gut = CLng(TBPass.Text)
        Mtrafo.g.Schlecht = CLng(TBFail.Text)
        Mtrafo.g.Datum = DTPStart.Value

    End Sub
    Private Sub TSMDelall_Click(sender As Object, e As EventArgs) Handles TSMDelall.Click

    End Sub
    Private Sub TSMDelSel_Click(sender As Object, e As EventArgs) Handles TSMDelSel.Click

    End Sub
    Private Sub DGRun_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGRun.CellContentClick

    End Sub
    Private Sub DGRun_CurrentCellChanged(sender As Object, e As EventArgs) Handles DGRun.CurrentCellChanged

    End Sub

    Private Sub DGRun_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DGRun.RowEnter
        Try


            ' Any exception from the refresh is swallowed, so DGRes may be left empty or partly
            ' filled.
            DGRun_CellClick(sender, e)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click

    End Sub
    Private Sub DGRun_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DGRun.MouseDoubleClick
        ' zeitwahl, set by the two labels, decides whether cell 1 of the current row goes to the
        ' start or the end picker; any other value does nothing.
        If zeitwahl = 1 Then
            Me.DTPStart.Value = DGRun.CurrentRow.Cells(1).Value
        ElseIf zeitwahl = 2 Then
            DTPEnd.Value = DGRun.CurrentRow.Cells(1).Value
        End If
    End Sub
    Private Sub LBStart_Click(sender As Object, e As EventArgs) Handles LBStart.Click
        LBStart.BackColor = Color.LightGreen
        LBEnde.BackColor = Color.LightGray
        zeitwahl = 1
    End Sub
    Private Sub LBEnde_Click(sender As Object, e As EventArgs) Handles LBEnde.Click
        LBEnde.BackColor = Color.LightGreen
        LBStart.BackColor = Color.LightGray
        zeitwahl = 2

    End Sub
    ''' <summary>
    ''' Builds the BSRun2 date filter from both checkboxes: both checked gives a range, one checked
    ''' gives a single bound, and none clears it. CStr turns the dates into text in the current
    ''' culture's format, and that text is quoted into the filter expression. CBEnde_CheckedChanged
    ''' builds the same four cases, so the result does not depend on which box changed.
    ''' </summary>
    Private Sub CBStart_CheckedChanged(sender As Object, e As EventArgs) Handles CBStart.CheckedChanged
        Dim ZeitVon As String
        Dim ZeitBis As String

        ZeitVon = CStr(DTPStart.Value)
        ZeitBis = CStr(DTPEnd.Value)

        If sender.checked Then

            If CBEnde.Checked Then
                BSRun2.Filter = "DATE >= '" & ZeitVon & "' And DATE <= '" & ZeitBis & "'"
            Else
                BSRun2.Filter = "DATE >= '" & ZeitVon & "'"
            End If

        Else
            If CBEnde.Checked Then
                BSRun2.Filter = "DATE <= '" & ZeitBis & "'"
            Else
                BSRun2.Filter = ""
            End If


        End If

    End Sub
    Private Sub CBEnde_CheckedChanged(sender As Object, e As EventArgs) Handles CBEnde.CheckedChanged
        Dim ZeitVon As String
        Dim ZeitBis As String

        ZeitVon = CStr(DTPStart.Value)
        ZeitBis = CStr(DTPEnd.Value)

        If sender.checked Then

            If CBStart.Checked Then
                BSRun2.Filter = "DATE >= '" & ZeitVon & "' And DATE <= '" & ZeitBis & "'"
            Else
                BSRun2.Filter = "DATE <= '" & ZeitBis & "'"
            End If

        Else
            If CBStart.Checked Then
                BSRun2.Filter = "DATE >= '" & ZeitVon & "'"
            Else
                BSRun2.Filter = ""
            End If


        End If
    End Sub
    Private Sub tsbpdfquer_Click(sender As Object, e As EventArgs) Handles TSBPdfquer.Click
        Me.pdfDrucken(1)
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on an explicit dispose, and the base Dispose in Finally
        ' runs even if that step throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
