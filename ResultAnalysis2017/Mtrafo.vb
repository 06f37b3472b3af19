' Holds the program's shared state as public module fields and structure types, and supplies small
' helpers for measured values. Wandle scales a value to an SI prefix and passes the factor and the
' prefixed unit back by reference. GetEinheit maps a test mnemonic to its base unit, and holmesart
' joins the mnemonic, translated through MSprache.GetLingu, with a unit into a header. TKorr and
' PT100 compute a linear correction factor and a conversion from a resistance ratio. CreateId
' turns digit strings into letters and letters back into digits.
Imports System
Imports System.Math
Imports System.Array
Imports System.threading.thread
Imports MySql.Data.MySqlClient


Module Mtrafo
    Public ADOcon As New ADODB.Connection
    Private sql As String
    Public Olock As sevSoft.sevLock, IniDatei As String, SerPrgDatei As String, SpDatei As String, Pfad As String
    Public DBDatei As String, spr_nr As Integer, testfunktion As Boolean
    Public anzahl_dia As Object, skey As String
    Public Const MySqlType As Integer = 2, MsSqlType As Integer = 1
    Public xql As String, vbzkAuto As Boolean
    Public ConStr(3) As String
    ''' <summary>
    ''' Assigning g to gd copies every field of the structure, but the SQL array
    ''' inside is shared by reference.
    ''' </summary>
    Public g, gd As grunddaten, a As allgemein, Rsg As gtabelle, op As rsoptions, RD As readings
    Public R As run, rs As rsstatus, pn As Object, maxlive As Integer, oSR As Object
    ''' <summary>
    ''' The upper bounds 200, 100 and 10 give these arrays 201, 101 and 11 elements.
    ''' </summary>
    Public BrimenixBlocks(200) As BrimenixBlock, takt(100) As test, Grw(10) As grafwert

    Public Structure BrimenixBlock
        Public Start As Integer, Anzahl As Integer, StartKopf As Integer, Batch As String, Benutzer As String
        Public Fixture As String, Part As String
    End Structure

    Public Structure Filter
        Public Part As String, Unit As String, Oper As String, Batch As String
    End Structure

    Public Structure allgemein
        Public EditorPfad As String, ServPfad As String, FileName As String, ComDireckt As Boolean
        Public ComPort As String, IniDatei As String, ApplikationsPath As String, Datapath As String
        Public OverallPassFail As Integer, NurGut As Integer, AFlag As Integer, Gescannt As Boolean
        Public CloudOK As Boolean, Compensation As Boolean, NeuScannen As Boolean, Test As String
    End Structure

    Public Structure grafwert
        Public Mittw As Double, MinWert As Single, MaxWert As Single, MinLimit As Single, MaxLimit As Single, Stdabw As Single
        Public CheckTyp As String, CP As Single, CPm As Single, CPi As Single, CPo As Single, CPu As Single
        Public CPk As Single, varianz As Single, Median As Single, Sollwert As Single, Eh As String
    End Structure

    Public Structure grunddaten
        Public RunID As String, TestId As String, TestID2 As String, TestID3 As String, TestID4 As String
        Public TestNr As Integer, TestNr2 As Integer, TestNr3 As Integer, TestNr4 As Integer, BatchID As String, Batch As String
        Public UnitName As String, UnitID As String, UnitTyp As String, AtUnitID As String, ATFirmware As String
        Public Filename As String, ServerVersion As String, ServerCom As Integer, PartID As String, Part As String
        Public FixtureID As String, Fixture As String, Compensation As String, options As String, Firma As String
        Public StartZeit As Date, EendZeit As Date, Benutzer As String, Datum As Date, Zeit As Date
        Public Anzahl As Long, Gut As Long, Schlecht As Long, ReRun As Long, PassFail As String, GutP As Single
        Public Schlechtp As Single, ReRunP As Single, Serie1 As String, Serie2 As String, w1 As Integer
        Public w2 As Integer, w3 As Integer, w4 As Integer, SQL() As Integer, StartPos As Integer, StartStr As String
        Public EndPos As Integer, EndStr As String, EndZeit As String, MaxSpannung As Single, dbname As String
        Public ProgTbl As Boolean, maxtest As Integer, neu_result As Boolean, neu_grund As Boolean, partseriennummer As String
        Public MesswertOK As Boolean, DDate As String, DNote As String
        'MK3
        Public MK3pfad As String, Tempkorr As Boolean, TM As Single, TK As Single, Alpha As Single
        Public abbruch As Boolean, AktKonf As Integer
    End Structure

    Public Structure gtabelle
        Public Firma As String, ATUnitID As String, UnitID As String, UnitName As String
        Public RunID As String, BatchID As String, TestID As String, TestID2 As String, TestID3 As String, TestID4 As String
        Public Test As Integer, TestNr As Long, TestNr2 As Long, TestNr3 As Long, TestNr4 As Long
        Public PartID As String, ProgID As Long, UnitTyp As String
        'MK3
        Public TempNr As Single, TempID As String, Korrart As String
    End Structure

    Public Structure readings
        Public Reading As Double, Pass As String, Pol As String, PPass As String, ResultID As String
        Public RunID As String, TestID As String, TestNr As String, OC_Comp As String, SC_Comp As String
        Public Load_Comp As String, testStatus As String
    End Structure

    Public Structure rsoptions
        Public atrlesen As Boolean, excelanzeige As Boolean
    End Structure

    Public Structure rsstatus
        Public [Break] As Integer, CD As Integer, Cts As Integer, Dsr As Integer, ServEndeZ As Integer
        Public ATEndeZ As Integer, AW As Integer, AW2 As Integer
    End Structure

    Public Structure run
        Public RunID As String, ResultNr As Long, SerialNr As String, Time As Date, Cycle As String
        Public MCycle As Double, Pass As String, Part As String, Fixtur As String, F As Filter
    End Structure

    Public Structure test
        Public Mnemonic As String, TestID As String, Test As String, Eh As String, AzWert As Integer, MaxLimit As Double
        Public MinLimit As Double, Wert As Double, WMaxLimit As Double, WMinLimit As Double, WWwert As Double, WFaktor As Single
        Public WEh As String, Checktyp As String, Start As Integer, Nummer As Integer, Result As Double, resultPos As Integer
        Public Pol As String, PassFail As Integer, SPass As String, PolPassfail As Integer, SPolPass As String
        Public OC_Comp As String, SC_Comp As String, Load_Comp As String, TestStatus As String
    End Structure


    ''' <summary>
    ''' The prefix is chosen from Abs(T), so a negative value keeps its sign in the returned text,
    ''' and Faktor receives the multiplier that was applied to T.
    ''' </summary>
    Public Function Wandle(ByVal T As Single, ByVal Eh As String, ByRef WEh As String, ByRef Faktor As Double, Optional ByVal NurMW As Boolean = False) As String
        ' Cases are tested top-down against exclusive upper bounds. With T = 0.0047 and Eh "F",
        ' the test < 0.001 fails and < 1 matches, so Faktor = 1000, WEh = "mF" and the result is
        ' "4.700 mF". Exactly 1 falls into the < 1000 case with factor 1.
        Select Case Abs(T)
            Case 0
                ' The format keeps three decimals and uses the current culture's decimal
                ' separator, so German gives "4,700". It ends in a space that separates the number
                ' from the unit.
                Faktor = 1 : WEh = Eh : Wandle = Format(T * Faktor, "###0.000 ")
            Case Is < 0.000000001
                Faktor = 1000000000000.0 : WEh = "p" & Eh : Wandle = Format(T * Faktor, "###0.000 ")
            Case Is < 0.000001
                Faktor = 1000000000 : WEh = "n" & Eh : Wandle = Format(T * Faktor, "###0.000 ")
            Case Is < 0.001
                Faktor = 1000000 : WEh = "µ" & Eh : Wandle = Format(T * Faktor, "###0.000 ")
            Case Is < 1
                Faktor = 1000 : WEh = "m" & Eh : Wandle = Format(T * Faktor, "###0.000 ")
            Case Is < 1000
                Faktor = 1 : WEh = Eh : Wandle = Format(T, "###0.000 ")
            Case Is < 1000000
                Faktor = 0.001 : WEh = "k" & Eh : Wandle = Format(T * Faktor, "###0.000 ")
            Case Is < 1000000000
                Faktor = 0.000001 : WEh = "M" & Eh : Wandle = Format(T * Faktor, "###0.000 ")
            Case Else
                Faktor = 0.000000001 : WEh = "G" & Eh : Wandle = Format(T * Faktor, "###0.000 ")
        End Select
        ' With NurMW the number comes back without the unit but still has its trailing space.
        If NurMW = False Then Wandle = Wandle & WEh
    End Function

    Public Function GetEinheit(ByVal Kurz As String) As String
        ' The mnemonic is trimmed but compared case-sensitively. An unknown mnemonic gives an
        ' empty string, as do the mnemonics listed with an empty unit.
        Select Case Trim(Kurz)
            Case "ries" : Return ""
            Case "R", "IR", "RLS", "RLP" : Return "Ohm"
            Case "C", "C2" : Return "F"
            Case "HPAC", "HPDC" : Return "A"
            Case "MAGI", "ILK" : Return "A"
            Case "LL", "LS", "LP", "LSB", "LPB", "LLO", "L2" : Return "H"
            Case "PHAS" : Return "°"
            Case "QL", "CTY" : Return ""
            Case "TRL", "TR" : Return ""
            Case "VOC", "LVOC" : Return "V"
            Case "WATT", "STRW" : Return "W"
            Case "SURG" : Return "V/S"
            Case "Z" : Return "OHM"
            Case Else : Return ""
        End Select
    End Function

    Public Function holmesart(ByVal ms As String, ByVal einheit As String) As String
        ' For example, holmesart("R", GetEinheit("R")) gives the translated text for R followed by
        ' " [Ohm]", or "R [Ohm]" when R has no translation.
        Dim holmehead As String = GetLingu(ms) & " [" & einheit & "]"
        Return holmehead
    End Function

    Public Function TKorr(ByVal T0 As Single, ByVal dt As Single, ByVal a As Single) As Single
        ' Returns the linear factor 1 + a·dt; for example, a = 0.004 and dt = 25 give 1.1.
        TKorr = 1 + a * dt
    End Function

    Public Function PT100(ByVal r As Single, ByVal R0 As Single) As Single
        Dim c(6) As Double
        Dim x As Double
        ' x is the ratio of r to R0. With a positive r, an R0 of zero makes x infinite and the
        ' result NaN.
        x = r / R0
        If x < 1 Then
            c(0) = -2.41996759172E+02
            c(1) = 2.22560617915E+02
            c(2) = 0.252488238815E+02
            c(3) = -0.581268262546E+01
            ' The cubic in x is evaluated in Horner form. At x = 1 it gives about -0.0001, so it
            ' meets the other branch near zero.
            PT100 = CSng(c(0) + x * (c(1) + x * (c(2) + x * c(3))))
        Else
            c(0) = 3.36782144088E+03
            c(1) = 1.30657648633E+07
            c(2) = -1.72354360565E+06
            ' At x = 1 the square root is about 3367.82, giving a result near 0. For x above about
            ' 7.58 the argument turns negative and Sqrt returns NaN.
            PT100 = CSng(c(0) - Sqrt(c(1) + c(2) * x))
        End If
    End Function

    Public Function CreateId(ByVal t As String) As String
        Dim st As String
        Dim su As Boolean
        Dim z As Integer
        ' 90 is the character code of "Z", the top of the alternate digit mapping.
        Dim h As Integer = 90
        CreateId = "" : t = Trim(t)
        If IsNumeric(t) Then
            ' The first character is dropped because the loop starts at index 1, and a "-" goes
            ' before index 7. Digits alternate between Chr(90 - d) and Chr(65 + d), starting with
            ' the first, so "0123456789" becomes "YCWEUG-SIQ".
            For i As Integer = 1 To t.Length - 1
                If i = 7 Then CreateId = CreateId & "-"
                If su Then
                    su = False : CreateId = CreateId & Chr(CInt(65 + Val(t.Substring(i, 1))))
                Else
                    su = True : CreateId = CreateId & Chr(CInt(h - Val(t.Substring(i, 1))))
                End If
            Next

        Else
            ' Reverses the alternation: the first letter gives 90 minus its code and the next
            ' gives its code minus 65. Position 7 is skipped without toggling su, so the pattern
            ' carries on across it.
            For i As Integer = 1 To Len(t)
                st = Mid(t, i, 1) : z = Asc(st)
                If i = 7 Then Continue For
                If su Then
                    su = False : CreateId = CreateId & Format(z - 65, "")
                Else
                    su = True : CreateId = CreateId & Format(h - z, "")
                End If
            Next
            ' The first and last digits are then cut off, so "YCWEUG-SIQ" decodes to "123456789"
            ' and ends as "2345678". Five characters or fewer give an empty string.
            If Len(CreateId) > 5 Then CreateId = Mid(CreateId, 2, Len(CreateId) - 2) Else CreateId = ""
        End If
    End Function
End Module
