' Shows the results of one selected test in two charts: TCH12 plots each kept reading against the
' time of day, with lower, upper and nominal limit lines, and TCH11 shows a histogram of the
' readings' deviations, with limit, nominal and mean markers and an optional bell curve.
' mneu_Click is the single redraw path. zeig_m_dia filters and sorts BSResult, applies the
' pass/fail choice and the temperature corrections, stores readings in Mf and writes the
' statistics into Grw(testnr); zeigdia then walks the same filtered rows and reads Mf in step.
' Series visibility masks, tolerance, class count and axis choices are read from and saved to the
' ini section franzeige. Printing exports both charts as JPEG images, redraws, and saves and opens
' a PDF.
Imports System.Data.OleDb
Imports PdfSharp.Drawing
Imports PdfSharp
Imports PdfSharp.Pdf

Public Class FRAnalyse
    ''' <summary>
    ''' Stays False until Load has set up the combo boxes, so the Misoll1 and KAchse1 handlers do
    ''' not redraw during setup.
    ''' </summary>
    Dim Gestartet As Boolean
    ''' <summary>
    ''' The test slot (1 to 4) taken from Rsg.Test at load; every redraw uses it, and printing
    ''' writes it back to Rsg.Test.
    ''' </summary>
    Dim testnr As Integer
    ''' <summary>
    ''' Readings kept by the last zeig_m_dia call, in base units and in BSResult order, filled from
    ''' index 0; it holds up to 200,001 values, and zeigdia reads it by position.
    ''' </summary>
    Dim Mf(200000) As Single

    Private Sub FRAnalyse_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        testnr = Rsg.Test
        Gestartet = False
        sprache()
        If sender.name > "" Then

        End If
        ' Bit masks for series visibility; bit 2^i stands for series i, as istrue and the save
        ' handler use them.
        g.w1 = inidatei.GetStringIni("franzeige", "dia1_wahl", "0", 255, a.IniDatei)
        g.w2 = inidatei.GetStringIni("franzeige", "dia2_wahl", "0", 255, a.IniDatei)
        g.w3 = inidatei.GetStringIni("franzeige", "dia3_wahl", "0", 255, a.IniDatei)
        g.w4 = inidatei.GetStringIni("franzeige", "dia4_wahl", "0", 255, a.IniDatei)

        ' Without saved entries, the tolerance box starts at 5 and the class count at 100.
        TBTol1.Text = inidatei.GetStringIni("franzeige", "toleranz1", "5", 10, a.IniDatei)
        TBSchritt1.Text = inidatei.GetStringIni("franzeige", "schritt1", "100", 10, a.IniDatei)
        Misoll1.Text = inidatei.GetStringIni("franzeige", "misoll", "", 30, a.IniDatei)
        KAchse1.Text = inidatei.GetStringIni("franzeige", "xachse", "", 30, a.IniDatei)
        TSCgutschlecht.Items.Add(MSprache.GetLingu("gutschl"))
        TSCgutschlecht.Items.Add(MSprache.GetLingu("ngut"))
        TSCgutschlecht.Items.Add(MSprache.GetLingu("nschlecht"))
        ' Without a saved value the window starts with pass runs only (1).
        a.NurGut = inidatei.GetStringIni("franzeige", "gutschlecht", "1", 5, a.IniDatei)

        ' -1 selects index 2 (PASS rows dropped) and 0 selects index 0 (all rows); any other value
        ' selects index 1. Setting SelectedIndex raises TSCgutschlecht_SelectedIndexChanged, which
        ' already draws both charts.
        If a.NurGut = -1 Then
            TSCgutschlecht.SelectedIndex = 2
        ElseIf a.NurGut = 0 Then
            TSCgutschlecht.SelectedIndex = 0
        Else
            TSCgutschlecht.SelectedIndex = 1
        End If
        ' Set before the explicit redraw, so from here on any change in Misoll1 or KAchse1
        ' redraws.
        Gestartet = True
        mneu_Click(sender, e)
        ' These lines run after mneu_Click has applied the masks. TCH11 series 0–4 and TCH12
        ' series 0–3 therefore end up shown, while TCH11 series 5 (the bell curve) keeps its mask
        ' bit.
        TCH11.Series(0).Active = True
        TCH11.Series(1).Active = True
        TCH11.Series(2).Active = True
        TCH11.Series(3).Active = True
        TCH11.Series(4).Active = True
        TCH12.Series(0).Active = True
        TCH12.Series(1).Active = True
        TCH12.Series(2).Active = True
        TCH12.Series(3).Active = True

    End Sub
    Public Sub sprache()
        Me.Text = MSprache.GetLingu("messergebnisse")
        ' The item order fixes the indexes zeigdia reads: Misoll1 0/1 centre on the mean with
        ' counts or percent, and 2/3 centre on the nominal with counts or percent. For KAchse1, 0
        ' gives a percent-deviation axis and 1 gives a measured-value axis.
        Misoll1.Items.Add(MSprache.GetLingu("mittw") & " " & MSprache.GetLingu("Anzahl"))
        Misoll1.Items.Add(MSprache.GetLingu("mittw") & " % ")
        Misoll1.Items.Add(MSprache.GetLingu("sollwert") & " " & MSprache.GetLingu("Anzahl"))
        Misoll1.Items.Add(MSprache.GetLingu("sollwert") & " %")
        KAchse1.Items.Add(MSprache.GetLingu("abweichung") & " in %")
        KAchse1.Items.Add(MSprache.GetLingu("messwert"))
    End Sub

    ''' <summary>
    ''' Redraws both charts for testnr: the time chart first, because it fills Mf and the Grw
    ''' statistics that the histogram needs.
    ''' </summary>
    Private Sub mneu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMNeu.Click, TSBNeu.Click
        Static MaskenGesetzt As Boolean
        Misoll1.Enabled = False
        KAchse1.Enabled = False

        ' zeig_m_dia overwrites this with the number of kept readings, unless it finds no results.
        TSsl1.Text = MSprache.GetLingu("anzahl") & ":" & Format(g.Anzahl, "")
        TSTB1.Text = "Auswertung " & "DIA 1"
        ' zeig_m_dia must run before zeigdia: it fills Grw(nr).Stdabw and Grw(nr).Mittw, which
        ' zeigdia uses for the histogram centre and the bell curve, and Mf, which it counts.
        zeig_m_dia(testnr, TCH12)
        Call zeigdia(testnr, TCH11)
        ' The Static flag lives as long as the form instance, so the saved masks are applied only
        ' on the first redraw and later redraws keep the user's legend choices.
        If Not MaskenGesetzt Then

            ' With g.w1 = 5, only bits 1 and 4 are set, so series 0 and 2 are active and series 1,
            ' 3, 4 and 5 are hidden.
            TCH11.Series(0).Active = istrue(g.w1, 1)
            TCH11.Series(1).Active = istrue(g.w1, 2)
            TCH11.Series(2).Active = istrue(g.w1, 4)
            TCH11.Series(3).Active = istrue(g.w1, 8)
            TCH11.Series(4).Active = istrue(g.w1, 16)
            TCH11.Series(5).Active = istrue(g.w1, 32)


            TCH12.Series(0).Active = istrue(g.w2, 1)
            TCH12.Series(1).Active = istrue(g.w2, 2)
            TCH12.Series(2).Active = istrue(g.w2, 4)
            TCH12.Series(3).Active = istrue(g.w2, 8)

            MaskenGesetzt = True

        End If
        Misoll1.Enabled = True
        KAchse1.Enabled = True
        Me.Enabled = True

    End Sub
    ''' <summary>
    ''' True when the two values share any set bit: maske 6 with bit 4 gives 4, nonzero, so True;
    ''' with bit 1 it gives 0, so False.
    ''' </summary>
    Private Function istrue(maske As Integer, bit As Integer) As Boolean

        If (maske And bit) Then
            Return True
        Else
            Return False

        End If

    End Function
    ''' <summary>
    ''' Computes the mean and the sample variance (divided by n−1) of the first laenge values of
    ''' feld. Values 4, 5 and 6 give mw 5, varianz (1+0+1)/2 = 1 and sigma 1.
    ''' </summary>
    Private Sub standardabw(ByVal feld() As Single, ByVal laenge As Single, ByRef sigma As Single, ByRef varianz As Single, ByRef mw As Double)
        Dim x As Double

        Dim i As Single

        ' With laenge 0, mw keeps whatever the caller passed in, and varianz and sigma become 0.
        If laenge <= 1 Then
            ' A single value is its own mean.
            If laenge = 1 Then mw = feld(0)
            varianz = 0
            sigma = 0
            Exit Sub
        End If
        For i = 0 To (laenge - 1)
            x = x + feld(i)
        Next

        mw = x / laenge

        varianz = 0
        For i = 0 To (laenge - 1)
            varianz = varianz + ((feld(i) - mw) ^ 2)
        Next

        varianz = (varianz / (laenge - 1))

        sigma = CSng(System.Math.Sqrt(varianz))

    End Sub

    ''' <summary>
    ''' Adds a bell curve over [Start, ende] to series 5, in about 101 evenly spaced points; the
    ''' height at each point follows the expression below, with mittw as the centre.
    ''' </summary>
    Private Sub gauss(ByRef tc As AxTeeChart.AxTChart, ByVal stdabw As Single, ByVal mittw As Single, ByVal Start As Single, ByVal ende As Single)
        Dim Y2 As Single
        ' Equal bounds (a centre of zero) would give step 0, which never ends the loop.
        If ende = Start Then Exit Sub
        For i As Double = Start To ende Step (ende - Start) / 100
            Y2 = CSng(1 / System.Math.Sqrt(2 * System.Math.PI * stdabw) * System.Math.Exp(-((i - mittw) ^ 2) / (2 * stdabw ^ 2)))
            tc.Series(5).AddXY(i, Y2, "", tc.Series(5).Color)

        Next
    End Sub
    ''' <summary>
    ''' Draws the reading-over-time chart for test slot nr and computes its statistics into Grw(nr):
    ''' mean, variance, deviation, median, extremes and capability indices.
    ''' </summary>
    Private Sub zeig_m_dia(ByVal nr As Integer, ByVal TC1 As AxTeeChart.AxTChart)

        Dim testid As String = ""
        Dim x1 As Double
        Dim Tmin As Double
        Dim Tmax As Double
        Dim lt As Single
        ' Any nr outside 1–4 leaves testid empty, so both filters match no rows and the method
        ' returns early.
        Select Case nr
            Case 1
                testid = Rsg.TestID
            Case 2
                testid = Rsg.TestID2
            Case 3
                testid = Rsg.TestID3
            Case 4
                testid = Rsg.TestID4
        End Select

        Dim test As String
        Dim anzerg = DatenBank.DTRun.Rows.Count
        ' The BSResult filter and sort stay in place after this method. zeigdia walks BSResult
        ' again and relies on seeing the same rows in the same order.
        DatenBank.BSTest.Filter = "testId = '" & testid.Trim & "'"

        DatenBank.BSResult.Filter = "testID = '" & testid.Trim & "'"
        DatenBank.BSResult.Sort = "Date"
        ' When the test has no results, only the test filter is reset. Grw(nr) keeps its earlier
        ' statistics, and the empty BSResult leaves zeigdia with no rows.
        If DatenBank.BSResult.Count = 0 Then DatenBank.BSTest.Filter = "" : Exit Sub

        Dim testZeile As DataRowView
        testZeile = DatenBank.BSTest.Item(0)
        Dim Units As String = testZeile.Item("TestUnits")
        Dim Eh$ = ""

        Dim k1!
        Dim mnemo As String = testZeile.Item("TestMnemonic")
        Dim min As Single = testZeile.Item("MinLimit")
        Dim max As Single = testZeile.Item("MaxLimit")
        ' Limits are taken in the test's base units; the Sollwert here is their midpoint, e.g. 4.5
        ' and 5.5 give 5.0.
        Grw(nr).MaxLimit = max
        Grw(nr).MinLimit = min

        Grw(nr).Sollwert = (max + min) / 2

        Dim teile() As String
        If Units = "" Then
            Eh = ""
            k1 = 1
        Else
            ' The unit is the second blank-separated word of Wandle's result; with no second word,
            ' Eh becomes empty.
            teile = Split(Wandle(Grw(nr).Sollwert, Units, Eh, k1))
            If (teile.Length > 1) Then
                Eh = teile(1)
            Else
                Eh = ""
            End If
        End If
        Dim Checktyp As String = testZeile.Item("Checktype")

        test = holmesart(mnemo, Eh)
        Grw(nr).Eh = Units
        ' The temperature test is plotted in °C on a fixed 0–40 range. Its raw results are
        ' converted by PT100 below.
        If Rsg.TempID = testid Then
            Eh = "°C"
            min = 0 : max = 40
            test = MSprache.GetLingu("Temperatur") & " [°C]"
        End If

        TC1.Series(1).Clear()
        TC1.Series(2).Clear()
        TC1.Series(3).Clear()
        TC1.Series(0).Clear()
        ' Series 0 holds the readings with time on the x axis; series 1, 2 and 3 become the
        ' horizontal lower-limit, nominal and upper-limit lines.
        TC1.Series(0).XValues.DateTime = True

        TC1.Header.Text(0) = MSprache.GetLingu("messwert") & " " & test

        TC1.Axis.Bottom.Title.Caption = MSprache.GetLingu("Zeit")

        TC1.Axis.Left.Title.Caption = test
        TC1.Legend.ResizeChart = True

        ' Start values that the first kept reading replaces, as long as readings stay within
        ' −99999 to 9999.
        Grw(nr).MaxWert = -99999
        Grw(nr).MinWert = 9999

        ' TimeValue keeps only the time of day, so readings from different days share one daily
        ' axis. Tmin comes from the first row of Form1.DGRun, and a failure is only reported by a
        ' message box.
        Try
            Tmin = TimeValue(Form1.DGRun("Coldate", 0).Value).ToOADate
            Tmax = Tmin
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Dim i3 As Integer = Form1.DGRun.RowCount

        DatenBank.BSResult.MoveFirst()
        Dim i4 As Integer = 0


        ' a.NurGut 1 drops FAIL rows, −1 drops PASS rows and 0 keeps all; i4 counts only the kept
        ' rows.
        For i = 0 To DatenBank.BSResult.Count - 1
            Dim ergebnisZeile As DataRowView = DatenBank.BSResult.Item(i)
            If a.NurGut = 1 And ergebnisZeile("OverallResult").toupper = "FAIL" Then
                Continue For
            ElseIf a.NurGut = -1 And ergebnisZeile("OverallResult").toupper = "PASS" Then
                Continue For
            End If
            Dim res As Single = ergebnisZeile("result")


            'PT100 rechnung
            If Rsg.TempID = testid Then
                res = PT100(res, 100)
            End If

            ' With a temperature test in the run, each result is corrected with that run's own
            ' temperature. Without one, only tests in Ohm are corrected, using g.TM.
            If g.Tempkorr Then
                If Rsg.TempNr <> 0 Then
                    ' lt is the temperature this run's temperature test measured, else g.TM.
                    Dim tr() As DataRow = DatenBank.DTResult.Select("RunID = '" & ergebnisZeile("RunID") & "' AND TestID = '" & Rsg.TempID & "'")
                    lt = If(tr.Length > 0, PT100(tr(0)("Result"), 100), g.TM)
                    res = res * TKorr(lt, g.TK - lt, g.Alpha)
                Else
                    If Trim(Grw(nr).Eh) = "Ohm" Then
                        res = res * TKorr(g.TM, g.TK - g.TM, g.Alpha)
                    End If
                End If
            End If

            Dim anzeigeWert As Single = res * k1
            ' Mf takes the result before scaling by k1, so the spread figures are in base units
            ' while the chart shows anzeigeWert.
            Mf(i4) = res   'für Spread lern

            i4 += 1

            x1 = TimeValue(ergebnisZeile("date")).ToOADate
            TC1.Series(0).AddXY(x1, anzeigeWert, "", TC1.Series(0).Color)
            ' Extremes are tracked on the unscaled res, matching Mf and the limits, not the
            ' plotted anzeigeWert.
            If Grw(nr).MaxWert < res Then Grw(nr).MaxWert = res
            If Grw(nr).MinWert > res Then Grw(nr).MinWert = res
            If (Rsg.Korrart > 0) Then
            End If

            ' Only Tmax grows with the data; Tmin stays at the time taken from DGRun.
            Tmax = Math.Max(Tmax, x1)

            DatenBank.BSResult.MoveNext()
        Next
        TSsl1.Text = MSprache.GetLingu("Anzahl") & ": " & Format(i4, "")
        ' Only the i4 kept readings enter the statistics; entries beyond them in Mf are left from
        ' earlier calls and are ignored.
        standardabw(Mf, i4, Grw(nr).Stdabw, Grw(nr).varianz, Grw(nr).Mittw)
        ' Median of the same readings: the middle one, or the mean of the two middle ones.
        Dim sortiert() As Single = Mf.Take(i4).OrderBy(Function(v) v).ToArray
        ' For 1, 2, 3, 4 (i4 = 4), indexes 1 and 2 give (2+3)/2 = 2.5. For 1, 2, 3 (i4 = 3), both
        ' indexes are 1, giving 2.
        Grw(nr).Median = If(i4 = 0, 0, (sortiert((i4 - 1) \ 2) + sortiert(i4 \ 2)) / 2)

        ' The y range spans both limits and readings, plus 3% on each side: limits 4.5/5.5,
        ' readings up to 5.6 and k1 = 1 give 4.467 to 5.633.
        Dim L1! = System.Math.Min(min, Grw(nr).MinWert) * k1
        Dim L2! = System.Math.Max(max, Grw(nr).MaxWert) * k1
        TC1.Axis.Left.SetMinMax(L1 - (L2 - L1) * 0.03, L2 + (L2 - L1) * 0.03)
        TC1.Axis.Bottom.SetMinMax(Tmin - (Tmax - Tmin) * 0.03, Tmax + (Tmax - Tmin) * 0.03)
        TC1.Series(1).AddXY(Tmin, min * k1, "", TC1.Series(1).Color)
        TC1.Series(1).AddXY(Tmax, min * k1, "", TC1.Series(1).Color)
        ' From here Grw(nr).Sollwert is in display units (times k1), which is why CPm below
        ' divides it by k1 again.
        Grw(nr).Sollwert = ((min + max) / 2) * k1
        TC1.Series(2).AddXY(Tmin, Grw(nr).Sollwert, "", TC1.Series(2).Color)
        TC1.Series(2).AddXY(Tmax, Grw(nr).Sollwert, "", TC1.Series(2).Color)
        TC1.Series(3).AddXY(Tmin, max * k1, "", TC1.Series(3).Color)
        TC1.Series(3).AddXY(Tmax, max * k1, "", TC1.Series(3).Color)


        TC1.Axis.Left.Title.Caption = test

        TC1.Series(0).Title = MSprache.GetLingu("messwert")
        TC1.Series(1).Title = MSprache.GetLingu("ug")
        TC1.Series(3).Title = MSprache.GetLingu("og")
        TC1.Series(2).Title = MSprache.GetLingu("sollwert")


        ' With limits 4.5/5.5, mean 5.1 and deviation 0.1: Cp = 1/0.6 = 1.667, Cpk = 0.4/0.3 =
        ' 1.333, CPo = 0.667, CPu = 1.0, and CPm = 1/(6·√0.02) ≈ 1.179. With a deviation of 0, the
        ' indices keep their earlier values.
        If Grw(nr).Stdabw <> 0 Then
            Grw(nr).CP = (max - min) / (6 * Grw(nr).Stdabw)
            Dim abstandMin As Single = Grw(nr).Mittw - min
            Dim abstandMax As Single = max - Grw(nr).Mittw

            If abstandMin > abstandMax Then
                Grw(nr).CPk = abstandMax / (3 * Grw(nr).Stdabw)
            Else
                Grw(nr).CPk = abstandMin / (3 * Grw(nr).Stdabw)
            End If
            Grw(nr).CPo = (max - Grw(nr).Mittw) / (6 * Grw(nr).Stdabw)
            Grw(nr).CPu = (Grw(nr).Mittw - min) / (6 * Grw(nr).Stdabw)
            Grw(nr).CPi = Nothing
            Grw(nr).CPm = (max - min) / (6 * Math.Sqrt((Grw(nr).Stdabw ^ 2) + (Grw(nr).Mittw - Grw(nr).Sollwert / k1) ^ 2))
        End If
        Dim einheit As String = ""
        Dim faktor As Double

        ' The statistics are kept in base units. Wandle turns each one into display text and puts
        ' the matching unit in einheit for the box next to it.
        TB1Std.Text = Wandle(Grw(nr).Stdabw, Units, einheit, faktor, True)


        TB1stdEh.Text = einheit
        TB1Var.Text = Grw(nr).varianz.ToString("f3")
        TB1Mitt.Text = Wandle(Grw(nr).Mittw, Units, einheit, faktor, True)
        TB1MitEh.Text = einheit
        TB1min.Text = Wandle(Grw(nr).MinWert.ToString, Units, einheit, faktor, True)
        TB1MinEh.Text = einheit
        TB1max.Text = Wandle(Grw(nr).MaxWert, Units, einheit, faktor, True)
        TB1MaxEh.Text = einheit
        TB1Cp.Text = Format(Grw(nr).CP, "####0.000")
        TB1Cpk.Text = Format(Grw(nr).CPk, "####0.000")
        TB1Cpo.Text = Format(Grw(nr).CPo, "0.0000")
        TB1Cpu.Text = Format(Grw(nr).CPu, "0.0000")
        TB1Cpm.Text = Format(Grw(nr).CPm, "0.0000")
        TB1Med.Text = Format(Grw(nr).Median, "###0.000")
        ' Only the test filter is reset here; the result filter is kept for zeigdia.
        DatenBank.BSTest.Filter = ""
    End Sub

    ''' <summary>
    ''' Draws the histogram of the readings zeig_m_dia kept. Each reading's percent deviation from
    ''' the chosen centre (mean or nominal) is counted into klassen classes across ±tolerance, then
    ''' plotted as bars with limit, nominal and mean markers.
    ''' </summary>
    Private Sub zeigdia(ByVal nr As Integer, ByVal TC1 As AxTeeChart.AxTChart)

        Dim mrar(64000) As Single
        Dim gefunden As Boolean
        Dim units$, mnemonic$, min$, max$
        Dim test1$ = ""
        Dim testid$ = ""
        Dim anzdia%
        Dim test As String
        Dim eh$ = ""
        Dim k1!
        Dim d2%
        Dim prozdefault As Single
        Dim Checktyp As String
        Dim i1 As Integer
        ' Non-numeric entries count as 0 and are then replaced by derived or default values below.
        Dim toleranz As String = TBTol1.Text
        If Not IsNumeric(toleranz) Then toleranz = "0"
        Dim schritt$ = TBSchritt1.Text
        If Not IsNumeric(schritt) Then schritt = "0"
        Select Case nr
            Case 1
                testid = Rsg.TestID
                test1 = Rsg.TestID.Trim

            Case 2
                testid = Rsg.TestID2
                test1 = Rsg.TestID2.Trim
            Case 3
                testid = Rsg.TestID3
                test1 = Rsg.TestID3.Trim
            Case 4
                testid = Rsg.TestID4
                test1 = Rsg.TestID4.Trim
        End Select

        ' Checks the unfiltered result table for at least one row of this test; without one,
        ' nothing is drawn and the charts keep their previous content.
        If DatenBank.DTResult.Rows.Count = 0 Then
            MsgBox(MSprache.GetLingu("keinedaten"))
            Exit Sub
        End If
        Dim itemp As Integer
        For itemp = 0 To DatenBank.DTResult.Rows.Count - 1
            gefunden = False
            If DatenBank.DTResult.Rows(itemp)("TESTID").trim = test1 Then
                gefunden = True
                Exit For
            End If
        Next
        If (gefunden = False) Then
            MsgBox(MSprache.GetLingu("mineins"))
            Exit Sub
        End If


        ' Looks up the test row by untrimmed testid in the now unfiltered test list; DRV holds it
        ' for the reads below.
        For i = 0 To DatenBank.BSTest.Count - 1
            If DatenBank.BSTest(i)("TestID") = testid Then
                DatenBank.DRV = DatenBank.BSTest.Item(i)
                Exit For
            End If
        Next
        units = DatenBank.DRV.Item("TestUnits")


        mnemonic = DatenBank.DRV.Item("TestMnemonic")
        min = DatenBank.DRV.Item("MinLimit")
        max = DatenBank.DRV.Item("MaxLimit")
        ' Grw(nr).Sollwert is reset to base units here, replacing the scaled value zeig_m_dia
        ' left.
        Grw(nr).Sollwert = (CSng(max) + CSng(min)) / 2
        If Not Grw(nr).Sollwert = 0 Then
            ' A tolerance of 0 or less is derived from the limits: 4.5/5.5 give (5.0 −
            ' 4.5)/5.0·100 = 10.
            If CSng(toleranz) <= 0 Then
                toleranz = (Grw(nr).Sollwert - min) / Grw(nr).Sollwert * 100
            End If
        Else
            ' With a nominal of zero the limits give no percentage: the box's tolerance stays, or
            ' the window's default 5 when it gives none.
            If CSng(toleranz) <= 0 Then toleranz = "5"
        End If
        prozdefault = CSng(toleranz)
        If CSng(schritt) <= 0 Then
            schritt = "100"
        End If
        ' The class count is rounded to an integer and capped at 1000, keeping it well within
        ' mrar's 64001 entries.
        Dim klassen As Integer = CInt(CSng(schritt))
        If klassen > 1000 Then
            klassen = 1000
        End If
        ' Writing the effective tolerance back shows a derived value and makes it the input for
        ' the next redraw.
        TBTol1.Text = toleranz

        If units = "" Then
            k1 = 1
            eh$ = ""
        Else
            Dim teile$() = Split(Wandle(CSng(Format(Grw(nr).Sollwert, "")), units, eh$, k1))
            If (teile.Length > 1) Then
                eh$ = teile(1)
            Else
                eh$ = ""
            End If

        End If

        ' Percent mode divides by this count of all rows in DTResult, not by the number of kept
        ' readings.
        d2 = DatenBank.DTResult.Rows.Count

        Checktyp = DatenBank.DRV.Item("CheckType")

        test = Trim(mnemonic) + " - " & holmesart(mnemonic, eh$)
        Dim kopfText As String = test & "  -  " & MSprache.GetLingu("minw") & " " & (min * k1) & eh$ & " " & MSprache.GetLingu("maxw") & " " & (max * k1) & eh$ & " - " & Checktyp

        a.Test = test
        TSTB1.Text = kopfText
        TSTB1.Visible = True
        TC1.Header.Text(0) = MSprache.GetLingu("vertmeasswert") & " :" & test

        Dim xachse As Single
        Dim mit As Single
        Dim prozsoll As Single

        ' An unselected Misoll1 (index −1) is treated like index 0: centred on the mean, counts on
        ' the y axis.
        Select Case Misoll1.SelectedIndex
            Case -1, 0
                'Soll/Mittelwert/anzahl
                xachse = Grw(nr).Mittw

                prozsoll = 0
            Case 1
                'Soll/Mittelwert/%
                xachse = Grw(nr).Mittw
                prozsoll = 1

            Case 2
                'Soll/soll/anzahl
                xachse = Grw(nr).Sollwert
                prozsoll = 0

            Case 3
                'Soll/soll/%
                xachse = Grw(nr).Sollwert
                prozsoll = 1

        End Select
        ' Only index 1 gives the measured-value axis; anything else gives the percent-deviation
        ' axis.
        If KAchse1.SelectedIndex = 1 Then
            anzdia% = 1
        ElseIf KAchse1.SelectedIndex = 0 Then
            anzdia% = 0
        Else : anzdia% = 0
        End If

        'Beginn linien und balsen löschen
        For a0 = 0 To 5
            TC1.Series(a0).Clear()
        Next
        ' Bars narrow as classes grow: 100 classes give width 2.5, 1000 give 0.25.
        TC1.Series(0).asBar.BarWidth = (1 / klassen * 250)
        TC1.Series(1).asBar.BarWidth = 5
        TC1.Series(2).asBar.BarWidth = 5
        TC1.Series(3).asBar.BarWidth = 5
        TC1.Series(4).asBar.BarWidth = 5


        If (anzdia% <> 0) Then
            TC1.Axis.Bottom.Title.Caption = MSprache.GetLingu("Resultate") & " --> [" & eh$ & "]"
        Else
            TC1.Axis.Bottom.Title.Caption = MSprache.GetLingu("Abweichnung") & " --> [%]"
        End If
        If prozsoll = 0 Then
            TC1.Axis.Left.Title.Caption = MSprache.GetLingu("Anzahl") & " --> [" + MSprache.GetLingu("stueck") + "]"
        Else
            TC1.Axis.Left.Title.Caption = MSprache.GetLingu("Anzahl") & "--> [%]"
        End If

        TC1.Legend.ResizeChart = True

        Dim y2$ = "Date >= '" & Form1.DGRun("Coldate", 0).Value

        Dim i3 As Integer = Form1.DGRun.RowCount
        DatenBank.DRV = DatenBank.BSResult.Current

        Dim i2 As Integer = 0
        ' Uses the same skip rules as zeig_m_dia, so i2 advances exactly as i4 did there and
        ' Mf(i2) is this row's corrected reading.
        For i = 0 To DatenBank.BSResult.Count - 1
            DatenBank.DRV = DatenBank.BSResult.Item(i)

            ' The same rows as in zeig_m_dia: 1 drops FAIL rows, -1 drops PASS rows.
            If a.NurGut = 1 And DatenBank.DRV("OverallResult").toupper = "FAIL" Then
                Continue For
            ElseIf a.NurGut = -1 And DatenBank.DRV("OverallResult").toupper = "PASS" Then
                Continue For
            End If

            ' Mf holds these rows' results as zeig_m_dia kept them, converted and corrected.
            Dim res As Single = Mf(i2)

            i2 = i2 + 1

            i1 = 0
            ' Each kept result goes into the first bin whose upper edge exceeds its deviation mit.
            ' With toleranz 10 and klassen = 100 the step is 0.2, so mit = 1.3 lands in bin 58 (edge
            ' 1.4). Deviations at or above the last edge are counted in no bin. When xachse is 0,
            ' mit keeps its previous value.
            For liminc = (-1 * prozdefault) To prozdefault Step (2 * prozdefault / klassen)
                i1 += 1

                If Not (xachse = 0) Then
                    mit = ((res - xachse) / xachse * 100)
                End If

                If mit < liminc Then
                    mrar(i1) = mrar(i1) + 1

                    Exit For
                End If
            Next

        Next
        ' Counts become shares of d2: 25 readings in a bin out of 500 rows give 5.
        If prozsoll <> 0 Then
            For lim2 = 1 To klassen
                mrar(lim2) = mrar(lim2) / d2 * 100
            Next
        End If

        ' einProzent converts percent to units: with xachse 5.0 one percent is 0.05, so the bin
        ' edge -10 sits at 4.5.
        Dim einProzent = xachse / 100
        ' The bell curve is drawn only on the measured-value axis and only when there is spread.
        ' The chart is hidden while its 101 points are added.
        If Grw(nr).Stdabw <> 0 And anzdia% = 1 Then
            TC1.Visible = False
            gauss(TC1, Grw(nr).Stdabw * k1, CSng(Grw(nr).Mittw * k1), (xachse - xachse * prozdefault / 100) * k1, (xachse + xachse * prozdefault / 100) * k1)
            TC1.Visible = True
        End If


        i1 = 0
        Dim mrmax As Single = 0
        ' Runs over the same edges as the binning loop, so bar i1 is placed at its bin's upper
        ' edge, either in percent or converted back to measured values.
        For lim2 = (-1 * prozdefault) To prozdefault Step (2 * prozdefault / klassen)
            i1 += 1

            If anzdia% Then
                TC1.Series(0).AddXY((xachse + lim2 * einProzent) * k1, mrar(i1), "", TC1.Series(0).Color)
            Else
                TC1.Series(0).AddXY(lim2, mrar(i1), "", TC1.Series(0).Color)
            End If



            If mrar(i1) > mrmax Then mrmax = mrar(i1)
        Next

        ' The markers are drawn as bars at 70% of the tallest bar. Any exception from these axis
        ' or marker calls is discarded, leaving the bars as drawn.
        Try
            TC1.Axis.Left.Automatic = True
            TC1.Axis.Bottom.Automatic = True


            If (anzdia% <> 0) Then
                TC1.Axis.Bottom.Minimum = xachse + (prozdefault * einProzent) * -1
                TC1.Axis.Bottom.Maximum = xachse + prozdefault * einProzent
                TC1.Axis.Bottom.Minimum = xachse + (prozdefault * einProzent) * -1
                TC1.Series(1).AddXY(CDbl(min) * k1, mrmax * 0.7, "", TC1.Series(1).Color)
                TC1.Series(3).AddXY(CDbl(max) * k1, mrmax * 0.7, "", TC1.Series(3).Color)
                TC1.Series(2).AddXY(Grw(nr).Sollwert * k1, mrmax * 0.7, "", TC1.Series(2).Color)
                TC1.Series(4).AddXY(Grw(nr).Mittw * k1, mrmax * 0.7, "", TC1.Series(4).Color)
            Else
                TC1.Axis.Bottom.Minimum = prozdefault * -1
                TC1.Axis.Bottom.Maximum = prozdefault
                TC1.Axis.Bottom.Minimum = prozdefault * -1
                If Not (xachse = 0) Then

                    ' In percent mode, the markers sit at their deviation from the centre: min 4.5
                    ' with xachse 5.0 lands at −10. With a centre of 0, no markers are drawn.
                    TC1.Series(1).AddXY(((CDbl(min) - xachse) / xachse * 100), mrmax * 0.7, "", TC1.Series(1).Color)
                    TC1.Series(3).AddXY(((CDbl(max) - xachse) / xachse * 100), mrmax * 0.7, "", TC1.Series(3).Color)
                    TC1.Series(2).AddXY(((Grw(nr).Sollwert - xachse) / xachse * 100), mrmax * 0.7, "", TC1.Series(2).Color)
                    TC1.Series(4).AddXY(((Grw(nr).Mittw - xachse) / xachse * 100), mrmax * 0.7, "", TC1.Series(4).Color)
                End If
            End If
        Catch ex As Exception
        End Try

        TC1.Series(0).Title = MSprache.GetLingu("anzahl")
        TC1.Series(1).Title = MSprache.GetLingu("ug")
        TC1.Series(2).Title = MSprache.GetLingu("sollwert")
        TC1.Series(3).Title = MSprache.GetLingu("og")
        TC1.Series(4).Title = MSprache.GetLingu("mittw")
        TC1.Series(0).Marks.Visible = False
        ' Also drops any test filter, so later code sees the full test list.
        DatenBank.BSTest.Filter = Nothing
    End Sub


    ''' <summary>
    ''' Clears the test filter before handing back to Form1, which is shown again.
    ''' </summary>
    Private Sub TSMZurück_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMZurück.Click, TSBZurück.Click
        DatenBank.BSTest.Filter = Nothing
        Me.Close()
        Form1.Show()
    End Sub


    ''' <summary>
    ''' With VB precedence, −2 ^ i is −(2^i) and CInt(True) is −1, so each active series adds 2^i.
    ''' Series 0 and 2 active add 1 + 4 = 5, on top of the mask already held.
    ''' </summary>
    Private Sub TCH_OnClickLegend(ByVal sender As Object, ByVal e As AxTeeChart.ITChartEvents_OnClickLegendEvent) Handles TCH11.OnClickLegend, TCH12.OnClickLegend
        Dim i As Integer

        Select Case sender.name
            Case "TCH11"
                For i = 0 To TCH11.SeriesCount - 1
                    g.w1 = g.w1 + CInt(TCH11.Series(i).Active) * (-2 ^ i)
                Next
            Case "TCH12"
                For i = 0 To TCH12.SeriesCount - 1
                    g.w2 = g.w2 + CInt(TCH12.Series(i).Active) * (-2 ^ i)
                Next
        End Select
    End Sub

    ''' <summary>
    ''' sender is late bound; both charts open their own editor.
    ''' </summary>
    Private Sub TCH_OnDblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TCH12.OnDblClick, TCH11.OnDblClick
        sender.showeditor()
    End Sub

    ''' <summary>
    ''' Builds the masks the same way as the legend handler but from zero: TCH11 series 0 and 1
    ''' active give 3. TCH12 contributes only its series 0–3.
    ''' </summary>
    Private Sub AuswahlSpeichernToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AuswahlSpeichernToolStripMenuItem.Click
        Dim maske(4) As Integer

        For i = 0 To TCH11.SeriesCount - 1
            maske(1) = maske(1) + CInt(TCH11.Series(i).Active) * (-2 ^ i)
            maske(3) = maske(3) + CInt(TCH11.Series(i).Active) * (-2 ^ i)
            If i < 4 Then
                maske(2) = maske(2) + CInt(TCH12.Series(i).Active) * (-2 ^ i)
                maske(4) = maske(4) + CInt(TCH12.Series(i).Active) * (-2 ^ i)
            End If
        Next

        inidatei.WriteStringIni("franzeige", "dia1_wahl", CStr(maske(1)), a.IniDatei)
        inidatei.WriteStringIni("franzeige", "dia2_wahl", CStr(maske(2)), a.IniDatei)
        inidatei.WriteStringIni("franzeige", "toleranz1", TBTol1.Text, a.IniDatei)
        inidatei.WriteStringIni("franzeige", "schritt1", TBSchritt1.Text, a.IniDatei)
        inidatei.WriteStringIni("franzeige", "xachse", KAchse1.Text, a.IniDatei)
        inidatei.WriteStringIni("franzeige", "misoll", Misoll1.Text, a.IniDatei)
        ' Masks 3 and 4 copy 1 and 2 and are written only when anzahl_dia is 2.
        If anzahl_dia = 2 Then
            inidatei.WriteStringIni("franzeige", "dia3_wahl", CStr(maske(3)), a.IniDatei)
            inidatei.WriteStringIni("franzeige", "dia4_wahl", CStr(maske(4)), a.IniDatei)
        End If
    End Sub

    Private Sub Misoll1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Misoll1.SelectedIndexChanged
        If Gestartet Then
            mneu_Click(sender, e)
        End If
    End Sub

    Private Sub KAchse1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KAchse1.SelectedIndexChanged
        If Gestartet Then
            mneu_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' KAchse1 also raises KAchse1_SelectedIndexChanged, so each change of KAchse1 redraws twice;
    ''' the same holds for Misoll1 with Misoll2_SelectedIndexChanged.
    ''' </summary>
    Private Sub KAchse2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KAchse1.SelectedIndexChanged
        If Gestartet Then
            mneu_Click(sender, e)
        End If
    End Sub

    Private Sub Misoll2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Misoll1.SelectedIndexChanged
        If Gestartet Then
            mneu_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Index 0 keeps all rows, 1 drops FAIL rows and 2 drops PASS rows in zeig_m_dia and zeigdia.
    ''' This handler redraws even before Gestartet is set.
    ''' </summary>
    Private Sub TSCgutschlecht_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSCgutschlecht.SelectedIndexChanged
        Select Case sender.selectedindex
            Case 0
                a.NurGut = 0
            Case 1
                a.NurGut = 1
            Case 2
                a.NurGut = -1
        End Select
        mneu_Click(sender, e)
    End Sub

    Private Sub TBTol1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBTol1.Click


    End Sub

    ''' <summary>
    ''' Builds a one-page A4 report in millimetre units. Both charts are exported as images first,
    ''' then redrawn for testnr before PDFLesmaske runs with Gfx set to this page. The PDF is saved
    ''' as RSPrint.pdf in a.Datapath.
    ''' </summary>
    Private Sub TSBDrucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBDrucken.Click, TSMDrucken.Click
        Dim doc As PdfDocument = New PdfDocument
        Dim page As PdfPage
        page = doc.AddPage()

        page.Size = PageSize.A4

        Gfx = XGraphics.FromPdfPage(page, XGraphicsUnit.Millimeter)


        Dim ffff As New XFont("Verdana", 20, XFontStyleEx.Bold)
        Dim pfad$
        pfad$ = a.Datapath + "\Chart1.jpeg"

        ' Each chart is saved as a 1000×800 JPEG in a.Datapath. A failed save is ignored and
        ' leaves any older image file in place.
        With TCH11.Export
            .asJPEG.CompressionQuality = 100
            .asJPEG.GrayScale = False
            .asJPEG.Height = 800
            .asJPEG.Width = 1000
            Try
                .asJPEG.SaveToFile(pfad)
            Catch ex As Exception
            End Try
        End With
        pfad = a.Datapath + "\Chart2.jpeg"
        With TCH12.Export
            .asJPEG.CompressionQuality = 100
            .asJPEG.GrayScale = False
            .asJPEG.Height = 800
            .asJPEG.Width = 1000
            Try
                .asJPEG.SaveToFile(pfad)
            Catch ex As Exception
            End Try
        End With
        PD.fontname = "Verdana"
        Call PDSize(10)
        Call Pinsel(XColors.Black)
        g.MK3pfad = a.Datapath + "\"
        ' Restores Rsg.Test to this form's slot and redraws, so Grw holds this test's statistics
        ' when the report mask is read.
        Rsg.Test = testnr : mneu_Click(sender, e)
        Call PDFLesmaske("Bericht.mk3")

        pfad = a.Datapath + "\RSPrint.pdf"
        doc.Save(pfad)

        Try
            ' Opens the saved PDF with the program the system associates with it; a failure is
            ' only shown in a message box.
            System.Diagnostics.Process.Start(pfad)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TBSchritt1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBSchritt1.Click

    End Sub

    ''' <summary>
    ''' Enter in the tolerance box redraws with the typed value; a value of 0 or less is replaced by
    ''' one derived from the limits.
    ''' </summary>
    Private Sub TBTol1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TBTol1.KeyDown
        If e.KeyCode = Keys.Enter Then
            mneu_Click(sender, e)
        End If
    End Sub

    Private Sub TSBToleranz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBToleranz.Click

    End Sub


    Private Sub TSMToleranz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMToleranz.Click
        ' Sets the tolerance from the limits of slot 1: limits 4.5/5.5 give "10.00". A nominal of
        ' zero gives no percentage, so the box then keeps its tolerance.
        If Grw(1).Sollwert <> 0 Then TBTol1.Text = Format((Grw(1).Sollwert - Grw(1).MinLimit) / Grw(1).Sollwert * 100, "0.00")

        mneu_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Enter in the class-count box redraws; 0 or less becomes 100, and values above 1000 are
    ''' capped.
    ''' </summary>
    Private Sub TBSchritt1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TBSchritt1.KeyDown
        If e.KeyCode = Keys.Enter Then
            mneu_Click(sender, e)
        End If
    End Sub

End Class
