Namespace DBConnectTests
    ''' <summary>Rechenregeln von DBConnect: Einheitenvorsatz und Fühlerkennlinien.</summary>
    Public Class RegelTests
        <Theory>
        <InlineData(4.7E-12F, "4,700 pF")>
        <InlineData(4.7E-9F, "4,700 nF")>
        Public Sub WandlexSetztDenVorsatzEinmal(t As Single, text As String)
            Dim weh As String = "", f As Double
            Assert.Equal(text, DBConnect.Mtrafo.Wandlex(t, "F", weh, f, False))
        End Sub

        <Fact> Public Sub NTCRechnetMitKiloohm()
            ' 10 kOhm sind bei diesem Fühler rund 25,8 °C
            Assert.Equal(25.8, DBConnect.MUPlinear.NTC("822.1", 10000.0F), 1)
        End Sub
    End Class
End Namespace
