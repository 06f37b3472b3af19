' Stands in for the Voltech AT server program: its COM class "Server.Results" (under Mono,
' CreateObject("Server.Results") creates this class) and its process Server.exe. As COM starts the
' server for its first client, the first object starts a process named "Server" (a copy of tail
' that ends with the client process), which FRServer's "Start" looks for.
' The results come from a plain text file <server folder>/<port>.txt (e.g. Com1.txt), the server
' folder being [allgemein] serverpfad in <CommonApplicationData>/TALSAVEX/trafotester.ini, where
' DBConnect keeps it. A user or a test writes one part's result into it; each write is one new result:
'   Part=TR-100        header: Part, Batch, Operator, Compensation, UnitType, UnitID, Firmware,
'   Batch=B7                   Fixture, SerialNo
'   Test=R;Ohm;1.4;1.6;1.52;PASS;;          one line per test, in test order:
'   Test=TR;;0.9;1.1;1.01;PASS;POS;PASS     Mnemonic;Unit;Min;Max;Result;Pass;Polarity;PolarityPass
' Numbers are written with a decimal point and answered in the machine's number format.
' Test programs are <server folder>/<name>.atp.

Namespace Server

    <System.Runtime.InteropServices.ProgId("Server.Results")>
    Public Class Results

        Private Class Teil
            Public Kopf As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Public Tests As New List(Of String())
            Public Datei As String
        End Class

        ' The server's state lives as long as the server: one per process here.
        Private Shared ReadOnly Gelesen As New Dictionary(Of String, Date)
        Private Shared ReadOnly Letztes As New Dictionary(Of String, Teil)
        Private Shared ReadOnly Laden As New Dictionary(Of String, String)
        Private Shared ReadOnly Geladen As New Dictionary(Of String, String)
        Private Shared Prozess As Process

        Public Sub New()
            If Prozess IsNot Nothing AndAlso Not Prozess.HasExited Then Return
            Dim exe As String = Path.Combine(Path.GetTempPath, "ServerStandIn", "Server")
            Directory.CreateDirectory(Path.GetDirectoryName(exe))
            If Not File.Exists(exe) Then File.Copy("/usr/bin/tail", exe)
            Prozess = Process.Start(New ProcessStartInfo(exe, "--pid=" & Process.GetCurrentProcess.Id & " -f /dev/null") With {.UseShellExecute = False})
        End Sub

        Private Shared Function Ordner() As String
            Dim sb As New System.Text.StringBuilder(255)
            GetPrivateProfileString("allgemein", "serverpfad", "", sb, 255, Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "/TALSAVEX/trafotester.ini")
            Return sb.ToString.Replace("\"c, Path.DirectorySeparatorChar)
        End Function

        Private Shared Function Datei(port As String) As String
            Return Path.Combine(Ordner(), Path.GetFileName(port.Replace("\"c, "/"c)) & ".txt")
        End Function

        Public Function NewDataAvailable(port As String) As String
            Dim f As String = Datei(port)
            If Not File.Exists(f) Then Return "0"
            Dim t As Date = File.GetLastWriteTimeUtc(f)
            If Gelesen.ContainsKey(port) AndAlso Gelesen(port) = t Then Return "0"
            Gelesen(port) = t
            Dim r As New Teil With {.Datei = f}
            For Each z As String In File.ReadAllLines(f)
                Dim p As Integer = z.IndexOf("="c)
                If p < 1 Then Continue For
                Dim k As String = z.Substring(0, p).Trim, v As String = z.Substring(p + 1).Trim
                If k.Equals("Test", StringComparison.OrdinalIgnoreCase) Then r.Tests.Add((v & ";;;;;;;").Split(";"c)) Else r.Kopf(k) = v
            Next
            Letztes(port) = r
            Return "1"
        End Function

        Private Function Kopf(port As String, key As String, Optional keiner As String = "") As String
            Dim r As Teil = Nothing, v As String = Nothing
            If Letztes.TryGetValue(port, r) AndAlso r.Kopf.TryGetValue(key, v) AndAlso v <> "" Then Return v
            Return keiner
        End Function

        Private Function Feld(port As String, i As Integer, n As Integer) As String
            Dim r As Teil = Nothing
            If Not Letztes.TryGetValue(port, r) OrElse i < 1 OrElse i > r.Tests.Count Then Return ""
            Return r.Tests(i - 1)(n).Trim
        End Function

        Private Function Zahl(s As String) As String
            Dim d As Double
            If Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return CStr(d)
            Return s
        End Function

        Public Function GetPartID(port As String) As String
            Return Kopf(port, "Part")
        End Function
        Public Function GetBatchID(port As String) As String
            Return Kopf(port, "Batch", "NO BATCH ID")
        End Function
        Public Function GetOperatorID(port As String) As String
            Return Kopf(port, "Operator", "NO OPERATOR ID")
        End Function
        Public Function getCompensationStatus(port As String) As String
            Return Kopf(port, "Compensation")
        End Function
        Public Function getUnittype(port As String) As String
            Return Kopf(port, "UnitType")
        End Function
        Public Function getunitid(port As String) As String
            Return Kopf(port, "UnitID")
        End Function
        Public Function getFirmwareID(port As String) As String
            Return Kopf(port, "Firmware")
        End Function
        Public Function GetFixtureID(port As String) As String
            Return Kopf(port, "Fixture")
        End Function
        Public Function GetTransformerSerialNo(port As String) As String
            Return Kopf(port, "SerialNo", "NO SERIAL NUMBER")
        End Function
        Public Function getnumberoftests(port As String) As String
            Dim r As Teil = Nothing
            Return CStr(If(Letztes.TryGetValue(port, r), r.Tests.Count, 0))
        End Function
        Public Function getResultsfilename(port As String) As String
            Dim r As Teil = Nothing
            Return If(Letztes.TryGetValue(port, r), r.Datei, "")
        End Function

        ' The part passes when every test and every polarity check passes.
        Public Function GetOverallpass(port As String) As String
            Dim r As Teil = Nothing
            If Letztes.TryGetValue(port, r) AndAlso r.Tests.All(Function(t) t(5).Trim.ToUpper = "PASS" And t(7).Trim.ToUpper <> "FAIL") Then Return "PASS"
            Return "FAIL"
        End Function

        Public Function GetTestMnemonic(port As String, i As Integer) As String
            Return Feld(port, i, 0)
        End Function
        Public Function GetTestUnits(port As String, i As Integer) As String
            Return Feld(port, i, 1)
        End Function
        Public Function GetMinlimit(port As String, i As Integer) As String
            Return Zahl(Feld(port, i, 2))
        End Function
        Public Function GetMaxlimit(port As String, i As Integer) As String
            Return Zahl(Feld(port, i, 3))
        End Function
        Public Function GetResult(port As String, i As Integer) As String
            Return Zahl(Feld(port, i, 4))
        End Function
        Public Function Getteststatus(port As String, i As Integer) As String
            Return If(Feld(port, i, 4) = "", "NOT TESTED", "TESTED")
        End Function
        Public Function Gettestpass(port As String, i As Integer) As String
            Return Feld(port, i, 5).ToUpper
        End Function
        Public Function GetPolarityPass(port As String, i As Integer) As String
            Return If(Feld(port, i, 6) = "", "NO POLARITY", Feld(port, i, 7).ToUpper)
        End Function
        Public Function GetResultPolarity(port As String, i As Integer) As String
            Return If(Feld(port, i, 6) = "", "NO POLARITY", Feld(port, i, 6).ToUpper)
        End Function

        ' The first call for an existing program answers LOADING, the next one LOADED.
        Public Function LoadProgramToAT(port As String, name As String) As String
            If Not File.Exists(Path.Combine(Ordner(), name & ".atp")) Then Return "PROGRAM DOES NOT EXIST"
            Dim n As String = Nothing
            If Laden.TryGetValue(port, n) AndAlso n = name Then
                Laden.Remove(port)
                Geladen(port) = name
                Return "LOADED"
            End If
            Laden(port) = name
            Geladen.Remove(port)
            Return "LOADING"
        End Function

        Public Function RunProgramInAT(port As String) As String
            If Not Geladen.ContainsKey(port) Then Return "NO PROGRAM"
            Return "SENT"
        End Function
    End Class
End Namespace
