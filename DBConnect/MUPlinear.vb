Friend Module MUPlinear

#Region " TC Functions "

    '--------------------------------------------------------------------------------------
    ' TC-Konstanten ------------------------------------------------------------

	Public PARMS(5, 8, 5) As Double

	Public Sub Loef(ByVal Typ As String)
		' ----------------------------------------------------------------------
		' Leseroutine fuer die Temparaturkonstanten des NIS90
		' Datenherkunft: DIN IEC 584

		' NIST IPTS-68 Constants for S-type thermocouples:
		' Range -50 to 1064 C

		' wird Loef nach Typ K, J, R, T oder E aufgerufen?
		Dim ic As Integer
		Select Case Typ
			Case "S"
				ic = 0
			Case "K"
				ic = 1
			Case "J"
				ic = 2
			Case "R"
				ic = 3
			Case "T"
				ic = 4
			Case "E"
				ic = 5
			Case Else
				Exit Sub
		End Select

		' lese die Parameter
		Dim i As Integer
		Dim j As Integer
		For i = 0 To 8
			For j = 1 To 5
			Next j
		Next

	End Sub

	Public Function NTC2(ByVal R As Single) As Single
		Dim RK As Double = R / 1000.0F
		Return CSng(95.89522 + -34.55826 * Math.Log(RK) + 1.978912 * Math.Log(RK) ^ 2)
	End Function

	Public Function NTC(ByVal T As String, ByVal R As Single) As Single
		' ----------------------------------------------------------------------
		' Laut Fluke Kalibratopr 238, S. R3.3.4-3
		' Begrenzung 2449,1 bis 205729 Ohm

		' wird verwendet nur fuer Vereisungspunkt DKD
		' wenn Widerstand 0 oder negativ
		If R <= 0.0F Then NTC = 0.0F : Exit Function

		' wird NTC Funktion 822.1 aufgerufen?
		Select Case Trim(UCase(T))
			Case "822.1"
			Case Else
				NTC = 0.0F : Exit Function
		End Select

		' R is in ohms, the coefficients take kilohms, as in NTC2.
		NTC = CSng(93.14734 + -34.840495 * Math.Log(R / 1000.0F) + 2.423125 * Math.Log(R / 1000.0F) ^ 2)

		Return NTC

	End Function

	Public Function NTC5000(ByVal R As Single) As Single

		' Datenherkunft: 2-Draht aus Fluke 1590A-Manual, S. 2.9
		If R < 2500.0F Or R > 17000.0F Then NTC5000 = -9999.0F : Exit Function

		Dim LR As Single = CSng(Math.Log(R))

		NTC5000 = CSng(200.823 + 16.318 * LR - 10.7118 * LR ^ 2 + 1.0168 * LR ^ 3 - 0.0315375 * LR ^ 4)

		Return NTC5000

	End Function

	Public Function PT100(ByVal R As Single, ByVal r0 As Single) As Single
		' ----------------------------------------------------------------------
		' Widerstand eines Pt100-Temperaturfuehlers in Grad Celsius

		' Datenherkunft: DIN IEC 751

		' Datenherkunft: 1.jpg
		Dim data(6) As Double
		Dim v As Double
		v = R / r0
		If v < 1 Then

			data(0) = -241.996759172
			data(1) = 222.560617915
			data(2) = 25.2488238815

			data(3) = -5.81268262546

			' At v = 1 both branches give about 0 degrees, so the curve is continuous at R = r0.
			PT100 = CSng(data(0) + v * (data(1) + v * (data(2) + v * data(3))))
		Else

			data(0) = 3367.82144088
			data(1) = 13065764.8633
			data(2) = -1723543.60565

			PT100 = CSng(data(0) - Math.Sqrt(data(1) + data(2) * v))

		End If

	End Function

	Public Function NI100(ByVal R As Single, ByVal R0 As Single) As Single
		' ----------------------------------------------------------------------
		' Temperatur eines Ni100-Temperaturfuehlers (Nickel) in Grad Celsius

		' Datenherkunft: IEC 1070A:1991
		Dim A(6) As Double

		A(0) = -240.561
		A(1) = 3.18941
		A(2) = 0.0102637 * -1
		A(3) = 0.0000278671
		A(4) = 0.000000036237 * -1

		Dim x As Single
		' Ni1000 and Ni500 readings are scaled to Ni100. Any other R0 is used unscaled. Example:
		' 1000 ohm with R0 = 1000 gives x = 100, which yields about 0 degrees.
		If R0 = 1000.0F Then
			x = R / 10.0F
		ElseIf R0 = 500.0F Then
			x = R / 5.0F
		Else
			x = R
		End If

		NI100 = CSng(A(0) + A(1) * x + A(2) * x ^ 2 + A(3) * x ^ 3 + A(4) * x ^ 4)

		Return NI100

	End Function

    '--------------------------------------------------------------------------------------
    ' Konstanten fuer die Thermoelemente ---------------------------------------

    Public Function ScTemp(ByVal Typ As String, ByVal Volt As Single, ByVal Ref As Single) As Single
		' ----------------------------------------------------------------------
		' Temperatur des eingesetzten Typ S Thermoelementes.
		' Es ist zu beachten, dass die Kalibrierkonstanten
		' einen EMK-Wert von 0 Volt fuer eine Temperatur von 0 Grad angeben,
		' wenn sich beide Thermoelementen-Kontakte auf 0 Grad befinden. 

		Dim ic As Integer
		Select Case Typ
			Case "S"
				ic = 0
			Case "K"
				ic = 1
			Case "J"
				ic = 2
			Case "R"
				ic = 3
			Case "T"
				ic = 4
			Case "E"
				ic = 5
			Case Else
				' An unknown type returns 0.
				ScTemp = 0.0F : Exit Function
		End Select

		' The reference-junction temperature becomes a cubic in Ref from row 8, which is added to
		' Volt before the table lookup.
		Dim TRef As Single = CSng(PARMS(ic, 8, 1) + Ref * (PARMS(ic, 8, 2) + Ref * (PARMS(ic, 8, 3) + Ref * PARMS(ic, 8, 4))))
		Dim X As Single = Volt + TRef
		' Three-step search over the ascending breakpoints in column 4 of rows 0 to 7; it ends
		' with J from 0 to 7. Below row 0's breakpoint J stays 0 and the cubic extrapolates.
		Dim J As Integer = 7
		If X < PARMS(ic, 4, 4) Then J = 3
		If X < PARMS(ic, J - 1, 4) Then J = J - 2
		If X < PARMS(ic, J, 4) Then J = J - 1
		Dim DX As Double = X - PARMS(ic, J, 4)
		' Cubic in the offset from the segment's breakpoint, with column 5 as the value at DX = 0.
		ScTemp = CSng(PARMS(ic, J, 5) + DX * (PARMS(ic, J, 1) + DX * (PARMS(ic, J, 2) + DX * PARMS(ic, J, 3))))

    End Function

	Public Function Tkorr(ByVal wert As Single, ByVal dt As Single, ByVal alpha As Single) As Single
		' Example: wert 100, alpha 0.004, dt 25 gives 110.
		Return wert * (1.0F + alpha * dt)
	End Function

#End Region

End Module
