' Helpers for reading and writing INI entries, rounding, and the water and flue-gas property
' formulas behind a flue-gas loss and a boiler heat output. abgasverlust relies on CPmH2O and
' CpMaTr, and Qkessel relies on EntW. warten pauses by busy-polling the clock.
Imports System.Text.StringBuilder
Imports System.Runtime.InteropServices

Module inidatei

    Sub WriteStringIni(ByVal Section As String, ByVal Key As String, ByVal Value As String, ByVal inidatei As String)
        ' Each argument is handed straight to the Windows profile API, so the INI path and section
        ' are used exactly as given.
        WritePrivateProfileString(Section, Key, Value, inidatei)
    End Sub

    Function GetStringIni(ByVal Section As String, ByVal Key As String, ByVal deflt As String, ByVal slen As Integer, ByVal inidatei As String) As String
        Dim sb As New System.Text.StringBuilder(255)
        ' The text read, or deflt when the key is absent, is written into sb; slen is passed as
        ' the buffer size.
        GetPrivateProfileString(Section, Key, deflt, sb, slen, inidatei)
        Return sb.ToString
    End Function

    ''' <summary>
    ''' A negative st keeps decimals: X=3.14159, st=-2 gives Int(314.659)/100 = 3.14. Int floors, so
    ''' halves round upward, also for negative X.
    ''' </summary>
    Public Function PRound(ByVal X As Single, ByVal st As Single) As Single ' Rundet auf die vorgebene Stellenzahl
        Dim y As Single
        y = -st
        Return CType(Int(X * (10 ^ y) + 0.5) / 10 ^ y, Single)
    End Function

    Public Function DRound(ByVal X As Single, ByVal st As Single) As Single ' Rundet auf die vorgebene Stellenzahl
        Dim lX, fktX, XX As Single
        ' lX counts the digits before the decimal point, so X must be positive for Log10. With
        ' X=1234.5 and st=2, lX=4, XX=12.345, and the result is 12*100=1200, giving st significant
        ' digits.
        lX = CType(Int(Math.Log10(X) + 1), Single)
        XX = CType(X * (10 ^ (st - lX)), Single)
        fktX = CType(Int(XX + 0.5) * (10 ^ (lX - st)), Single)
        Return fktX
    End Function

    Public Function abgasverlust(ByVal CO2 As Single, ByVal Tabg As Single, ByVal Tl As Single, _
                                   ByVal Vatr As Single, ByVal CO2m As Single, ByVal VH2O As Single, ByVal Pb As Single, ByVal HU As Single) As Single
        Dim PH2o, cpg, cph2o, qabg, TabgK As Single

        ' The air volume is scaled by CO2m/CO2 only when a CO2 reading exists, so a zero reading
        ' keeps Vatr unchanged.
        If CO2 > 0.0F Then Vatr = Vatr * CO2m / CO2 ' Theoretischer Luftbedarf

        TabgK = CType(273.15 + Tabg, Single) ' Absolutetemperatur des Abgases

        ' Partialdruck des Wasserdampfes
        PH2o = CType(Pb / (1 + Vatr / VH2O), Single) ' Mit thermodynamischen Gasgleichungen
        PH2o = pda2s(TabgK)                          ' Mit Regression

        cph2o = CPmH2O(Tabg, 0)
        cpg = CpMaTr(Tabg, CO2, 0) ' Spezifische Wärmekapazität Abgas kJ/Kg

        qabg = (Vatr * cpg + VH2O * cph2o) * (Tabg - Tl) / HU * 100
        Return Math.Min(100, Math.Max(qabg, 0))
    End Function

    Public Function CPmH2O(ByVal Ta As Single, ByVal ctrl As Integer) As Single
        Dim ft As Single
        ' Ta is in °C. ctrl 0 gives a polynomial in Ta/1000 scaled by 3.6, for example 1.5227 at
        ' 200 °C. ctrl 1 uses a separate formula. Any other ctrl returns 0.
        Select Case ctrl
            Case 0
                ft = Ta / 1000
                CPmH2O = 0.414 + 0.038 * ft + 0.034 * ft ^ 2 'Spezifische Wärmekapazität Wasserdampf kcal/Nm3
                Return 3.6 * CPmH2O
            Case 1
                CPmH2O = 4.1868 * (0.356 + (1750 + 4.5 * Ta) * Ta * 0.00000001) ' Spezifische Wärmekapazität Wasserdampf kJoule
        End Select

    End Function

    Public Function P_Dampf(ByVal T_Gas As Single) As Single
        Dim Tak As Single
        ' The formula matches pda2s, but here the temperature is given in °C.
        Tak = CType(273.15 + T_Gas, Single)

        Return CType(0.01 * Math.Exp(-5800.2 / Tak + 1.3914 - 0.04864 * Tak + 0.000041765 * Tak ^ 2 - 0.000000014452 * Tak ^ 3 + 6.546 * Math.Log(Tak)), Single)
    End Function

    Public Function CpMaTr(ByVal Ta As Single, ByVal CO2 As Single, ByVal ctrl As Integer) As Single
        Dim ft, cpo2, cpn2, cpco2 As Single
        Select Case ctrl
            Case 0
                ft = Ta / 1000
                cpo2 = 0.361 + 0.008 * ft + 0.034 * ft ^ 2 'Spezifische Wärmekapazität O2 kcal/Nm3
                ' The N2 and CO2 terms are weighted by the CO2 percentage, with CO2 entering
                ' squared.
                cpn2 = (0.085 + 0.19 * ft - 0.14 * ft ^ 2) * (CO2 / 100) ' Spezifische Wärmekapazität N2 kcal/Nm3
                cpco2 = (0.3 * ft - 0.2 * ft ^ 2) * (CO2 / 100) ^ 2 'Spezifische Wärmekapazität CO2 kcal/Nm3

                CpMaTr = cpo2 + cpn2 + cpco2 'Spezifische Wärmekapazität trockenes Abgas kcal/Nm3
                Return 3.6 * CpMaTr
            Case 1
                Return 4.1868 * ((0.3095 + (760 * CO2 + (14 + 2.2 * CO2) * Ta) * 0.000001)) ' kJoule/m3
        End Select

    End Function
    Public Function EntW(ByVal Temp As Single) As Double 'Versiuch 2017
        ' bilanzierte Gleichung (Entwässerer) Stoffgrößn 31
        Dim t As Double
        t = Temp 'in Grad Celsius

        ' The polynomial covers only 0..110 °C. Outside that range the result is 0.
        If t < 0 Or t > 110 Then Return 0.0
        Dim H0, H1, H2, H3, H4, H5, H6, h As Double
        H0 = -0.00383751510526 'kJ/kg
        H1 = 4.20803078759
        H2 = -0.000999527561362
        H3 = +0.0000138877515
        H4 = -0.000000057623179
        H5 = -0.000000000150452512
        H6 = 0.000000000001634
        h = H1 * t + H2 * t ^ 2 + H3 * t ^ 3 + H4 * t ^ 4 + H5 * t ^ 5 + H6 * t ^ 6

        ' H0 is added after the kJ-to-J scaling.
        Return H0 + h * 1000 ' in J/kg
    End Function
    Public Function Korrf(ByVal Tg As Single, ByVal pb As Single, ByVal Pgz As Single) As Single
        Return CType(273.15 / (273.15 + Tg) * (pb + Pgz) / 1013.25, Single)
    End Function

    Public Function pda2s(ByVal Taa As Single) As Single
        ' Temperatur in Kelvin
        Dim P As Single
        Dim A, B, C, D, E As Single

        A = -5800.2 / Taa + 1.3914
        B = -0.04864 * Taa
        C = 0.000041765 * Taa ^ 2
        D = -0.000000014452 * Taa ^ 3
        E = 6.546 * Math.Log(Taa)

        ' Any exception in the calculation yields a pressure of 0.
        Try

            P = CType(0.01 * Math.Exp(A + B + C + D + E), Single)

        Catch
            P = 0
        End Try

        Return P
    End Function

    ' Zus. Funktionen
    Public Function Qkessel(ByVal m As Double, ByVal Tw As Double, ByVal Tk As Double, ByVal Qel As Single) As Single
        ' The enthalpy difference between Tw and Tk, times m, is divided by 3 600 000, and Qel is
        ' then subtracted. A temperature outside 0..110 °C contributes 0 through EntW.
        Return CType(m * (EntW(Tw) - EntW(Tk)) / 3600000 - Qel, Single)
    End Function
    Public Function RhoW(ByVal t As Single) As Single
        ' Dichte von Wasser in kg/dm3
        Dim ft As Double 'Temperatur in °C
        ft = t
        Dim H0, H1, H2, H3, H4, rho As Double
        H0 = 0.9998
        H1 = 0.00008
        H2 = -0.000008543
        H3 = +0.00000005423
        H4 = -0.0000000001857
        rho = H0 + H1 * ft + H2 * ft ^ 2 + H3 * ft ^ 3 + H4 * ft ^ 4
        ' Implausible densities fall back to 1.0. At 20 °C the polynomial gives about 0.9984.
        If rho < 0.5 Or rho > 1.5 Then Return 1.0
        Return CType(rho, Single)
    End Function
    Public Sub warten(ByVal msekunden As Long)
        ' Pausen im Laborablauf
        Dim jetzt As DateTime
        Dim gewartet As TimeSpan
        jetzt = Date.Now
        ' The loop blocks the calling thread at full CPU until more than msekunden milliseconds
        ' have passed.
        Do
            gewartet = Date.Now - jetzt
        Loop While gewartet.TotalMilliseconds <= msekunden
    End Sub

End Module
