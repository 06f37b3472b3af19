Imports ResultAnalysis2017

Namespace ResultAnalysisTests
    ''' <summary>The rules the main window's jobs rest on.</summary>
    Public Class RegelTests
        ''' <summary>
        ''' Each row gives a value, the text Wandle must return for the unit F, and the factor it
        ''' reports, so that value times factor is the printed number: 4,7E-6 becomes 4,700 µF with
        ''' factor 1E+6. The prefix follows the magnitude, so -0,0047 still takes m, and 0 stays
        ''' without a prefix at factor 1.
        ''' </summary>
        <Theory>
        <InlineData(0.0F, "0,000 F", 1.0)>
        <InlineData(4.7E-12F, "4,700 pF", 1.0E+12)>
        <InlineData(4.7E-9F, "4,700 nF", 1.0E+9)>
        <InlineData(4.7E-6F, "4,700 µF", 1000000.0)>
        <InlineData(-0.0047F, "-4,700 mF", 1000.0)>
        <InlineData(4.7F, "4,700 F", 1.0)>
        <InlineData(4700.0F, "4,700 kF", 0.001)>
        <InlineData(4700000.0F, "4,700 MF", 0.000001)>
        <InlineData(4.7E+9F, "4,700 GF", 0.000000001)>
        Public Sub WandleWaehltVorsatzUndFaktor(t As Single, text As String, faktor As Double)
            Dim weh As String = "", f As Double
            Assert.Equal(text, Wandle(t, "F", weh, f))
            Assert.Equal(faktor, f, 6)
            ' The Substring is evaluated before the second call, so it uses weh from the first
            ' call; weh is the tail of the text that the flag True leaves off.
            Assert.Equal(text.Substring(0, text.Length - weh.Length), Wandle(t, "F", weh, f, True))
        End Sub

        <Fact> Public Sub FilterTextVerbindetDieWahlMitAnd()
            Dim f = Oeffnen()
            Waehle(f.CBGerät, "AT3600-RA01")
            Waehle(f.CBTeil, "RA-P1")
            ' Device and part each add a numbered parameter, and FWerte holds their values in the
            ' same order. Clearing the device with BTgerät renumbers the part to @p1.
            Assert.Equal("ATUnitID = @p1 and PartID = @p2 ", FString(f))
            Assert.Equal({"RA-AT1", "RA-P1"}, GetType(Form1).GetField("FWerte", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
            f.BTgerät.PerformClick()
            Assert.Equal(" PartID = @p1 ", FString(f))
            f.Close()
        End Sub

        <Fact> Public Sub RatenZaehlenReRunAlsGutUndTeilenDurchGutPlusSchlecht()
            Dim f = Oeffnen()
            Waehle(f.CBAuftrag, "RA-B1")
            f.BTZuweis.PerformClick()
            ' Batch RA-B1 gives pass 2 and fail 1, so 2 / (2 + 1) = 66,67 %; the one rerun is 1 of
            ' 3.
            Assert.Equal("2 66,67 % 1 33,33 % 1 33,33 %", String.Join(" ", f.TBPass.Text, f.TBPassP.Text, f.TBFail.Text, f.TBFailP.Text, f.TBReRun.Text, f.TBReRunP.Text))
            f.RBFail.Checked = True
            f.BTZuweis.PerformClick()
            Assert.Equal("0 0,00 % 1 100,00 %", String.Join(" ", f.TBPass.Text, f.TBPassP.Text, f.TBFail.Text, f.TBFailP.Text))
            f.Close()
        End Sub
    End Class
End Namespace
