Imports MySql.Data
Imports MySql.Data.MySqlClient

Public Class FRServer

    ''' <summary>
    ''' Taken from the window caption from its seventh character on and used only as the suffix of
    ''' the INI section "Liveanzeige" that holds operator, batch and part number.
    ''' </summary>
    Private ComPort As String
    ''' <summary>
    ''' Late-bound handle to the Server.Results OLE object. Most server-mode methods replace it with
    ''' a fresh CreateObject result before use, but MTestStarten_Click uses whichever object was
    ''' created last.
    ''' </summary>
    Private oSR As New Object
    ''' <summary>
    ''' Running counts of all, good and bad parts, typed Object. Both modes of Timer1_Tick increment
    ''' them, nothing in this class resets them, and the good and bad shares are recomputed from
    ''' them after each result.
    ''' </summary>
    Dim Anzahl, AnzGut, AnzSchlecht As Object
    ''' <summary>
    ''' TNr is the next takt slot for a test definition from A_LIST_TEST_S, and ZNr is the next takt
    ''' slot for a measured result from A_RES_S; both restart at 1.
    ''' </summary>
    Dim TNr, ZNr As Integer
    ''' <summary>
    ''' Keeps received serial characters across calls of SpS_Datenlesen until a whole NUL-terminated
    ''' frame can be cut off, so a frame that arrives over two reads is still decoded in one piece.
    ''' </summary>
    Dim Puffer As String
    ''' <summary>
    ''' PassFail is the verdict of one test in the serial-mode evaluation, and PassFailAll is false
    ''' as soon as any test of the part fails.
    ''' </summary>
    Dim PassFail, PassFailAll As Boolean
    ''' <summary>
    ''' Last converted temperature. It is a field, so a later "Temperarurkorrektur Widerstand" test
    ''' in Ergebnisse uses the temperature from an earlier test in the list, or from an earlier call
    ''' if no temperature test came before it.
    ''' </summary>
    Dim Temp As Single
    ''' <summary>
    ''' Ablauf is the scan state shown by Label1: 0 or 1 ask for a serial number scan, and 2 means a
    ''' number was scanned and the measurement can run. Funktion records Messung or ProgLaden for
    ''' the editor-port actions.
    ''' </summary>
    Dim Ablauf, Funktion As Integer

    ''' <summary>
    ''' Values stored in Funktion by TSstart_Click and LoadProgEditor.
    ''' </summary>
    Public Const Messung = 1
    Public Const ProgLaden = 2

    ''' <summary>
    ''' Restores the settings before any polling starts. The source decides whether the OLE object
    ''' is needed, and the server folder has to be known before server.exe can be started. If the
    ''' OLE object cannot be created and the user declines to start the server, the sub returns
    ''' before DG1 gets its 28 labelled rows.
    ''' </summary>
    Private Sub FRServer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim CommNamen() As String
        Dim i As Integer

        TSEinstell.Text = "Messwerte von: " + GetStringIni("allgemein", "Quelle", "RS232", Len("Messwerte von: " + "RS232"), a.IniDatei)
        ' Any source text without "RS232", such as "Server", selects server mode.
        If InStr(TSEinstell.Text, "RS232") <> 0 Then a.ComDireckt = True Else a.ComDireckt = False
        'Nun die Comportnamen holen
        CommNamen = System.IO.Ports.SerialPort.GetPortNames
        ' The scanner dropdown offers the COM ports present on the machine.
        For i = 0 To CommNamen.Count - 1

            TScanner.DropDownItems.Add(CommNamen(i))

        Next i
        a.scanneranschluss = GetStringIni("allg", "scanner", "keiner", 10, a.IniDatei)
        ' The saved scanner shows in TSLabelScanner only when it matches a listed port name;
        ' values such as "keiner", "usb" or "ps2" leave the label as it is, although
        ' a.scanneranschluss still holds them.
        For i = 0 To TScanner.DropDownItems.Count - 1
            If TScanner.DropDownItems(i).Text = a.scanneranschluss Then
                TSLabelScanner.Text = a.scanneranschluss
            End If
        Next i

        a.ComPortServer = GetStringIni("allgemein", "Com", "Com1", 10, a.IniDatei)
        a.ComportEditor = GetStringIni("allgemein", "ComEdit", "Com2", 10, a.IniDatei)
        CommNamen = System.IO.Ports.SerialPort.GetPortNames
        ' Both combos get the same port list, one for the tester (server) port and one for the
        ' editor port.
        For i = 0 To CommNamen.Count - 1

            TSCombo1.Items.Add(CommNamen(i))
            TSComboE.Items.Add(CommNamen(i))

        Next i
        TSCombo1.Text = a.ComPortServer
        ' Setting TSComboE.Text raises TSComboE_TextChanged, which writes the editor port straight
        ' back to the INI file.
        TSComboE.Text = a.ComportEditor

        a.ServPfad = GetStringIni("allgemein", "serverpfad", "C:\", 100, a.IniDatei)
        ' "C:\" is also the default when no path is saved, so a missing entry makes the user pick
        ' server.exe.
        If a.ServPfad = "C:\" Then serverpfad()

        If a.ComDireckt = True Then

        Else
            Try
                ' Only in server mode. A failure here is taken to mean the server program is not
                ' running.
                oSR = CreateObject("Server.Results")       ' OLE-Objekt öffnen                
            Catch ex As Exception
                Dim res As Integer = MsgBox("Das Programm Server wurde noch nicht gestatrte. Soll es jetzt gestartet werden?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If res = vbYes Then
                    ' Shell starts server.exe minimized. The OLE object is not created again here,
                    ' because the later server-mode methods create their own.
                    Shell(a.ServPfad + "\server.exe", AppWinStyle.MinimizedFocus)
                Else
                    Exit Sub
                End If
            End Try
        End If

        ' Column 0 holds the labels and column 1 the values. The row indexes set here are the ones
        ' the other methods write to, for example row 11 holds the test count and rows 14 to 20
        ' hold the statistics.
        DG1.RowCount = 28

        DG1(0, 0).Value = "TEST"
        DG1(0, 1).Value = "Batch"
        DG1(0, 2).Value = "Operator"
        DG1(0, 3).Value = "Compensation"
        DG1(0, 4).Value = "Type"

        DG1(0, 5).Value = "AT-Seriennr."
        DG1(0, 6).Value = "Version"
        DG1(0, 7).Value = "Part"
        DG1(0, 8).Value = "Fixture"
        DG1(0, 9).Value = "Optionen"

        DG1(0, 10).Value = "Part Seriennr."
        DG1(0, 11).Value = "Anzahl Tests"
        DG1(0, 12).Value = "Filename"
        DG1(0, 13).Value = "==============="
        DG1(0, 14).Value = "Anzahl"
        DG1(0, 15).Value = "Gut"
        DG1(0, 16).Value = "Schlecht"
        DG1(0, 17).Value = "Gut%"
        DG1(0, 18).Value = "Schlecht%"
        DG1(0, 19).Value = "Cycluszeit [s]"
        DG1(0, 20).Value = "Mittelwert [s]"
        DG1(0, 21).Value = "Custom Text1"
        DG1(0, 22).Value = "Custom Text2"
        DG1(0, 23).Value = "Custom Text3"
        DG1(0, 24).Value = "Custom Text4"
        DG1(0, 25).Value = "Custom Text5"
        DG1(0, 26).Value = "Custom Text6"
        DG1(0, 27).Value = "Custom Text7"

    End Sub

    ''' <summary>
    ''' Lets the user pick server.exe and keeps only its folder as the server path in a.ServPfad and
    ''' the INI file. A cancelled dialog or a name shorter than ten characters stores nothing.
    ''' </summary>
    Private Sub serverpfad()

        Dim Ordner As String
        'server.exe wählen
        OpenFileDialog1.Filter = ""
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = "C:\Program Files (x86)\Voltech Instruments"
        OpenFileDialog1.ShowDialog()
        Ordner = OpenFileDialog1.FileName
        ' Drops the last ten characters, the length of "server.exe", so the folder keeps its
        ' trailing separator: "C:\Tools\server.exe" becomes "C:\Tools\".
        If Ordner.Length >= 10 Then Ordner = Ordner.Substring(0, Ordner.Length - 10) Else Ordner = ""
        If Ordner > "" Then
            a.ServPfad = Ordner
            WriteStringIni("allgemein", "serverpfad", a.ServPfad, a.IniDatei)
        End If

    End Sub

    ''' <summary>
    ''' Hides the window before closing it, for both the menu entry and the toolbar button.
    ''' </summary>
    Private Sub MEnde_Click(sender As Object, e As EventArgs) Handles MEnde.Click, TSEnde.Click

        Me.Hide()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Starts acquisition. Serial mode opens both ports and starts Timer2; server mode makes sure a
    ''' process named like "Server" runs. Both then start Timer1, set up the scanner controls and
    ''' enable the test and program buttons.
    ''' </summary>
    Private Sub MÜberstart_Click(sender As Object, e As EventArgs) Handles MÜberstart.Click, TSStart.Click

        If a.ComDireckt = True Then

            'Port 1 definiern
            '--------------------------------
            If SerialPortS.IsOpen = True Then SerialPortS.Close()

            ' Both ports use 9600 baud, 8 data bits, no parity, one stop bit and RTS/CTS
            ' handshake. A port that is already open is closed first so the settings can be
            ' applied.
            SerialPortS.BaudRate = 9600
            SerialPortS.DataBits = 8
            SerialPortS.Parity = IO.Ports.Parity.None
            SerialPortS.StopBits = IO.Ports.StopBits.One
            SerialPortS.Handshake = IO.Ports.Handshake.RequestToSend

            SerialPortS.PortName = a.ComPortServer
            ' The threshold only affects the DataReceived event, whose handler is empty; the bytes
            ' are read by polling in SpS_Datenlesen.
            SerialPortS.ReceivedBytesThreshold = 1

            'Port 2 definieren
            '--------------------------------
            If SerialPortE.IsOpen = True Then SerialPortE.Close()

            SerialPortE.BaudRate = 9600
            SerialPortE.DataBits = 8
            SerialPortE.Parity = IO.Ports.Parity.None
            SerialPortE.StopBits = IO.Ports.StopBits.One
            SerialPortE.Handshake = IO.Ports.Handshake.RequestToSend

            SerialPortE.PortName = a.ComportEditor
            SerialPortE.ReceivedBytesThreshold = 1


            Try
                ' A failure on the server port ends the start before any timer runs, while a
                ' failure on the editor port is only reported and the start goes on.
                SerialPortS.Open()
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try
            Try
                SerialPortE.Open()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' In serial mode Timer2 drains the server port as well as Timer1.
            Timer2.Enabled = True

        Else

            Dim iAnzahl As Integer = 0
            Dim Antwort As Integer

            ' Counts running processes whose name contains "Server"; any match counts as the
            ' server already running.
            For Each prozess As Process In Process.GetProcesses
                ' Under Mono a process that ends during this loop has no name any more and is skipped.
                Try : If InStr(prozess.ProcessName, "Server") <> 0 Then iAnzahl += 1
                Catch ex As InvalidOperationException : End Try
            Next

            If iAnzahl = 0 Then
                Antwort = MsgBox("Das Programm Server.exe wurde noch nicht gestartet. Soll es nun gestartet werden?", MsgBoxStyle.YesNo)
                If Antwort = vbYes Then
                    ' Process.Start gets 1 as its argument text.
                    Process.Start(a.ServPfad + "\Server.exe", 1)
                Else
                    Exit Sub
                End If
            End If

            Timer2.Enabled = False   'Wird von der Serverimteraktion ausgeführt

        End If

        Timer1.Enabled = True

        ' A scanner name containing "Com" reads from SerialPortE, which is opened here if it is
        ' closed. "keiner" hides the scan boxes, and any other value, such as USB or PS/2, takes
        ' keyboard input in TextBox1.
        If InStr(a.scanneranschluss, "Com") <> 0 Then
            If SerialPortE.IsOpen = False Then SerialPortE.Open()
            GroupBox1.Visible = True
            GroupBox2.Visible = True
        ElseIf a.scanneranschluss = "keiner" Then
            GroupBox1.Visible = False
            GroupBox2.Visible = False
        Else
            GroupBox1.Visible = True
            GroupBox2.Visible = True
            TextBox1.Focus()
        End If

        ' The green image and the enabled buttons show that acquisition is running.
        TSStatus.Image = ImageList1.Images.Item("Grün")
        TSTest.Enabled = True
        TSProgramm.Enabled = True

    End Sub

    ''' <summary>
    ''' Stops acquisition by turning off Timer1 only; the serial ports stay open.
    ''' </summary>
    Private Sub MÜberstop_Click(sender As Object, e As EventArgs) Handles MÜberstop.Click, TSStop.Click

        Timer1.Enabled = False
        TSStatus.Image = ImageList1.Images.Item("Rot")
        dbzu()
        TSTest.Enabled = False
        TSProgramm.Enabled = False

    End Sub

    Private Sub dbzu()

    End Sub

    ''' <summary>
    ''' Runs one polling step. It reads new data from the serial line or the OLE server, updates the
    ''' grids and counters, then handles the scanner input and shows the scan state in Label1.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        If a.ComDireckt = True Then
            SpS_Datenlesen()
            ' gd.neu_grund is set by AuswertenS when header or test-list data arrived, and is
            ' cleared here once anzeigen has shown it.
            If gd.neu_grund = True Then
                anzeigen()
                gd.neu_grund = False
            End If

            ' A finished result is evaluated only when a test list is known, that is when maxtest
            ' is above 0.
            If gd.neu_result = True And gd.maxtest > 0 Then
                If DG2.RowCount < gd.maxtest + 1 Then DG2.RowCount = gd.maxtest + 1
                DG1(1, 10).Value = gd.partseriennummer
                PassFailAll = True
                ' gd.maxtest is one past the last test number, so three tests give maxtest 4 and
                ' this loop writes DG2 rows 0 to 2.
                For i As Integer = 1 To gd.maxtest - 1
                    PassFail = True
                    ' A result exactly at MinLimit or MaxLimit still passes.
                    If takt(i).Result < takt(i).MinLimit Then PassFail = False
                    If takt(i).Result > takt(i).MaxLimit Then PassFail = False

                    If PassFail = True Then
                        DG2(5, i - 1).Value = "Pass"
                    Else
                        DG2(5, i - 1).Value = "Fail"
                        PassFailAll = False
                    End If


                    DG2(4, i - 1).Value = takt(i).Result
                    DG2(6, i - 1).Value = takt(i).Pol
                Next i
                If PassFailAll = False Then
                    TSText1.Text = "Schlecht"
                    TSText1.BackColor = Color.Red
                Else
                    TSText1.Text = "Gut"
                    TSText1.BackColor = Color.LawnGreen
                End If
                TSText1.ForeColor = Color.Black

                ' The cycle time text arrives with a decimal point, and it is turned into a
                ' decimal comma before the conversion to Single, so the conversion expects a
                ' culture with decimal comma.
                Dim cycle As Single = Replace(R.Cycle, ".", ",")

                ' Running mean over all counted parts before Anzahl is incremented: a mean of 2.0
                ' over 3 parts and a new cycle of 4.0 give (6.0 + 4.0) / 4 = 2.5.
                R.MCycle = ((R.MCycle * Anzahl) + cycle) / (Anzahl + 1)

                Anzahl += 1
                If PassFailAll = True Then
                    AnzGut += 1
                Else
                    AnzSchlecht += 1
                End If

                DG1(1, 14).Value = Anzahl
                DG1(1, 15).Value = AnzGut
                DG1(1, 16).Value = AnzSchlecht

                ' The "%" in the format multiplies by 100: 3 good of 4 parts gives 0.75, shown as
                ' "75.00 %".
                DG1(1, 17).Value = Format(AnzGut / Anzahl, "#0.00 %")
                DG1(1, 18).Value = Format(AnzSchlecht / Anzahl, "#0.00 %")

                DG1(1, 19).Value = R.Cycle
                DG1(1, 20).Value = Format(R.MCycle, "#.0")
                gd.neu_result = False
                a.MesswertOK = True

                ' After each result the display asks for the next scan. Row 10 gets the scanned
                ' serial number from TextBox1 in place of the one from the tester, and TextBox1 is
                ' then cleared for the next part.
                Ablauf = 1
                DG1(1, 10).Value = TextBox1.Text
                TextBox1.Text = ""

            End If
        Else
            a.ComPortServer = TSCombo1.ComboBox.SelectedText
            oSR = CreateObject("Server.Results")       ' OLE-Objekt öffnen
            a.ComPortServer = TSCombo1.Text
            ' Only the answer "1" counts as new data. Any other answer leaves the grids and
            ' counters unchanged for this tick.
            Dim Antwort As String = oSR.NewDataAvailable(a.ComPortServer)
            If Antwort = "1" Then
                ' Header data and the correction file are read only while no part ID is shown in
                ' DG1.
                If DG1(1, 0).Value = "" Then
                    TestDaten()
                    If My.Computer.FileSystem.FileExists(a.ServPfad + Rsg.PartID + ".rtk") = True Then
                        FrRKorr.RTKLaden(Rsg.PartID + ".rtk")
                        MsgBox("Die Korrekturfunktionen wurden geladen")
                    End If
                End If
                ' Ergebnisse sets TSText1 to "Gut" or "Schlecht", and the counting below reads
                ' that text.
                Ergebnisse()

                Anzahl += 1
                If TSText1.Text = "Gut" Then
                    AnzGut += 1
                Else
                    AnzSchlecht += 1
                End If

                DG1(1, 14).Value = Anzahl
                DG1(1, 15).Value = AnzGut
                DG1(1, 16).Value = AnzSchlecht

                DG1(1, 17).Value = Format(AnzGut / Anzahl, "#0.00 %")
                DG1(1, 18).Value = Format(AnzSchlecht / Anzahl, "#0.00 %")
                a.MesswertOK = True
            Else


            End If

        End If

        ' rs.Cts is kept up to date by SerialPortS_PinChanged.
        TSL2.Text = rs.Cts
        Dim text As String = ""
        Dim ip As Integer = 0
        ' Scanner input decides Ablauf. Any non-empty text in TextBox1 or from the scanner port
        ' moves the state to 2.
        Select Case LCase(a.scanneranschluss)
            Case "keiner"
                GroupBox1.Visible = False
            Case "usb", "ps2"
                GroupBox2.Visible = True
                GroupBox1.Visible = True
                TextBox1.Focus()
                If TextBox1.Text > "" Then Ablauf = 2

            Case Else
                GroupBox1.Visible = True
                If SerialPortE.BytesToRead > 0 Then
                    ' ReadLine waits for the port's newline. A carriage return left in the text is
                    ' cut off together with everything after it.
                    text = SerialPortE.ReadLine
                    ip = InStr(text, Chr(13))
                    If ip > 0 Then text = text.Substring(0, ip - 1)
                End If

                If text > "" Then
                    TextBox1.Text = text
                    Ablauf = 2

                End If
        End Select

        ' Only 0 and 1 ask for a scan, so the red prompt returns after each result, when the tick
        ' sets Ablauf to 1.
        Select Case Ablauf
            Case 0, 1
                Label1.Text = "Seriennummer Scannen"
                Label1.BackColor = System.Drawing.Color.Red
            Case Else
                Label1.Text = "Messung durchführen"
                Label1.BackColor = System.Drawing.Color.Green
        End Select

    End Sub

    ''' <summary>
    ''' Copies the header fields from gd into DG1 column 1 and the test definitions from takt into
    ''' DG2. gd.PartID fills both row 0 and row 7.
    ''' </summary>
    Public Sub anzeigen()

        DG1(1, 0).Value = gd.PartID
        DG1(1, 1).Value = gd.BatchID
        DG1(1, 2).Value = gd.Benutzer
        DG1(1, 3).Value = gd.Compensation
        DG1(1, 4).Value = gd.UnitID
        DG1(1, 5).Value = gd.AtUnitID
        DG1(1, 6).Value = gd.ATFirmware
        DG1(1, 7).Value = gd.PartID
        DG1(1, 8).Value = gd.FixtureID
        DG1(1, 9).Value = gd.options
        DG1(1, 10).Value = gd.partseriennummer

        ' Two spare rows beyond the tests. Test i is written to row i - 1.
        DG2.RowCount = gd.maxtest + 1

        ' Same bound as in Timer1_Tick: gd.maxtest is one past the last test, because AuswertenS
        ' sets it after incrementing TNr.
        For ia = 1 To gd.maxtest - 1
            DG2(0, ia - 1).Value = takt(ia).Nummer
            DG2(1, ia - 1).Value = takt(ia).Mnemonic
            DG2(2, ia - 1).Value = takt(ia).MinLimit
            DG2(3, ia - 1).Value = takt(ia).MaxLimit
            ' For a PT100 test the result cell shows the temperature from MUPlinear.PT100 with
            ' nominal value 100 instead of the raw result.
            If Grw(ia).TKFunk = "Temperaturmessung PT100" Then
                Dim Temperatur = MUPlinear.PT100(takt(ia).Result, 100)
                DG2(4, ia - 1).Value = Temperatur
            Else
                DG2(4, ia - 1).Value = takt(ia).Result
            End If

        Next

    End Sub

    ''' <summary>
    ''' Reads the header data of the current part from the OLE server into DG1 column 1. Timer1_Tick
    ''' calls it only while DG1 shows no part ID.
    ''' </summary>
    Public Sub TestDaten()

        Dim text As String
        oSR = CreateObject("Server.Results")       ' OLE-Objekt öffnen

        text = oSR.GetPartID(a.ComPortServer)
        DG1(1, 7).Value = text
        DG1(1, 0).Value = text
        ' Rsg.PartID is also the base name of the optional .rtk correction file that Timer1_Tick
        ' looks for.
        Rsg.PartID = text

        text = oSR.GetBatchID(a.ComPortServer)
        ' The server's placeholder texts for a missing batch or operator become empty cells.
        If text = "NO BATCH ID" Then text = ""
        DG1(1, 1).Value = text

        text = oSR.GetOperatorID(a.ComPortServer)
        If text = "NO OPERATOR ID" Then text = ""
        DG1(1, 2).Value = text

        text = oSR.getCompensationStatus(a.ComPortServer)
        DG1(1, 3).Value = text

        text = oSR.getUnittype(a.ComPortServer)
        DG1(1, 4).Value = text

        text = oSR.getunitid(a.ComPortServer)
        DG1(1, 5).Value = text

        text = oSR.getFirmwareID(a.ComPortServer)
        DG1(1, 6).Value = text

        text = oSR.GetFixtureID(a.ComPortServer)
        DG1(1, 8).Value = text

        ' Ergebnisse takes its DG2 row count and loop bound from this cell, so TestDaten has to
        ' run before it.
        text = oSR.getnumberoftests(a.ComPortServer)
        DG1(1, 11).Value = text

        text = oSR.getResultsfilename(a.ComPortServer)
        DG1(1, 12).Value = text
    End Sub

    Public Sub SchreibKopfDaten()

        Dim SQL As String
        Dim tabelle As gtabelle

        tabelle.UnitTyp = DG1(1, 9).Value
        tabelle.UnitID = DG1(1, 6).Value

        SQL = "Unitid = '" + (Trim(tabelle.UnitID)) + "'"

    End Sub

    ''' <summary>
    ''' Fetches the overall verdict and, for each test, the limits, pass state, result and polarity
    ''' from the OLE server into takt and DG2. Temperature tests are converted, and resistance tests
    ''' get temperature-corrected limits.
    ''' </summary>
    Public Sub Ergebnisse()

        'Funktionsabfrage
        '-------------------------------------------

        Dim test As String
        Dim Einheit As String
        Dim MinWert, MaxWert, Wert As Single
        Dim maxl, minl, result As String
        Dim taktd As Double
        Dim Pol As String


        oSR = CreateObject("Server.Results")       ' OLE-Objekt öffnen

        test = oSR.GetTransformerSerialNo(a.ComPortServer)
        ' The length check keeps Substring from failing on an answer shorter than two characters;
        ' any answer starting with "NO" counts as no serial number.
        If test.Length > 1 Then If test.Substring(0, 2) = "NO" Then test = ""
        DG1(1, 10).Value = test

        test = oSR.GetOverallpass(a.ComPortServer)
        If test = "PASS" Then
            TSText1.ForeColor = Color.Green
            TSText1.Text = "Gut"
            ' OverallPassFail gets vbTrue or vbFalse, and TSText1 is the text Timer1_Tick reads to
            ' count the part.
            a.OverallPassFail = vbTrue
        Else
            TSText1.ForeColor = Color.Red
            TSText1.Text = "Schlecht"
            a.OverallPassFail = vbFalse
        End If

        ' One row more than the test count in DG1 row 11, written by TestDaten.
        DG2.RowCount = DG1(1, 11).Value + 1

        For i As Integer = 1 To DG1(1, 11).Value
            DG2(0, i - 1).Value = i
            takt(i).Test = oSR.GetTestMnemonic(a.ComPortServer, i)
            DG2(1, i - 1).Value = takt(i).Test
            Einheit = oSR.GetTestUnits(a.ComPortServer, i)
            takt(i).Eh = Einheit
            maxl = oSR.GetMaxlimit(a.ComPortServer, i)
            ' Non-numeric limit answers leave the limit in takt unchanged, but the text still
            ' reaches the grid.
            If IsNumeric(maxl) Then takt(i).MaxLimit = maxl

            DG2(3, i - 1).Value = wandle(maxl, Einheit, taktd)

            minl = oSR.GetMinlimit(a.ComPortServer, i)
            If IsNumeric(minl) Then takt(i).MinLimit = minl
            DG2(2, i - 1).Value = wandle(minl, Einheit, taktd)
            test = oSR.Getteststatus(a.ComPortServer, i)
            ' Only the Gettestpass answer is kept in test and shown in column 5.
            test = oSR.Gettestpass(a.ComPortServer, i)
            DG2(5, i - 1).Value = test
            ' The current cell moves to the status cell so its style can be set; after the loop
            ' the selection rests on the last test's status cell.
            DG2.CurrentCell = DG2(5, i - 1)
            If test = "PASS" Then
                DG2.CurrentCell.Style.ForeColor = System.Drawing.Color.Green
                ' PassFail uses 0 for a pass and 1 for anything else, and PolPassfail below uses
                ' the same values.
                takt(i).PassFail = 0
            Else
                DG2.CurrentCell.Style.ForeColor = System.Drawing.Color.Red
                takt(i).PassFail = 1

            End If

            result = oSR.GetResult(a.ComPortServer, i)

            ' A non-numeric result leaves takt(i).Wert at its previous value, which the
            ' temperature conversions below would then use.
            If IsNumeric(result) Then takt(i).Wert = CDbl(result)

            ' Without a Grw entry for this test, the result cell in column 4 is not written at
            ' all.
            If Grw.Length > i Then
                Select Case Grw(i).TKFunk
                    ' PT and Ni sensors share one conversion each, and the second argument is the
                    ' nominal value, 100 or 1000.
                    Case "Temperaturmessung PT100"
                        Temp = MUPlinear.PT100(takt(i).Wert, 100)
                        DG2(4, i - 1).Value = Format(Temp, "###.00 °C")
                    Case "Temperaturmessung PT1000"
                        Temp = MUPlinear.PT100(takt(i).Wert, 1000)
                        DG2(4, i - 1).Value = Format(Temp, "###.00 °C")
                    Case "Temperaturmessung Ni100"
                        Temp = MUPlinear.NI100(takt(i).Wert, 100)
                        DG2(4, i - 1).Value = Format(Temp, "###.00 °C")
                    Case "Temperaturmessung Ni1000"
                        Temp = MUPlinear.NI100(takt(i).Wert, 1000)
                        DG2(4, i - 1).Value = Format(Temp, "###.00 °C")
                    Case "Temperarurkorrektur Widerstand"
                        ' The correction limits use the last converted temperature in Temp: TKmin
                        ' 20 with Temp 25 gives -5 for MinWert. The corrected values go to columns
                        ' 8 and 9, and the raw result to column 4.
                        MinWert = Grw(i).TKmin - Temp
                        Wert = MUPlinear.Tkorr(takt(i).Wert, MinWert, 0.00393)
                        test = Wert.ToString
                        DG2(8, i - 1).Value = wandle(test, Einheit, taktd)
                        MaxWert = Grw(i).TKmax - Temp
                        test = MUPlinear.Tkorr(takt(i).Wert, MaxWert, 0.00393)
                        DG2(9, i - 1).Value = wandle(test, Einheit, taktd)
                        DG2(4, i - 1).Value = wandle(result, Einheit, taktd)
                    Case Else
                        DG2(4, i - 1).Value = wandle(result, Einheit, taktd)
                End Select
            End If

            Pol = oSR.GetPolarityPass(a.ComPortServer, i)

            ' "NO POLARITY" shows "--" and counts as a polarity pass.
            If Pol = "NO POLARITY" Then
                DG2(6, i - 1).Value = "--"
                DG2(7, i - 1).Value = "--"
                takt(i).PolPassfail = 0
            Else
                DG2(6, i - 1).Value = Pol
                If Pol = "PASS" Then
                    DG2(7, i - 1).Style.ForeColor = System.Drawing.Color.Green
                    takt(i).PolPassfail = 0
                Else
                    DG2(7, i - 1).Style.ForeColor = System.Drawing.Color.Red
                    takt(i).PolPassfail = 1
                End If
                DG2(7, i - 1).Value = Pol

                Pol = oSR.GetResultPolarity(a.ComPortServer, i)   'Rückgabe "POS" oder "NEG"
            End If

        Next

    End Sub

    Public Sub SchreibDaten()

    End Sub

    ''' <summary>
    ''' Starts a measurement: serial mode sends S_RUN through Teststart, and server mode asks the
    ''' OLE server to run the loaded program. The answers "SENT" and "DONE" cause no action.
    ''' </summary>
    Private Sub MTestStarten_Click(sender As Object, e As EventArgs) Handles MTestStarten.Click

        Dim success As String
        If a.ComDireckt = True Then
            Teststart()
        Else
            success = oSR.RunProgramInAT(a.ComPortServer)
            If success = "NO PROGRAM" Then
                MsgBox(My.Resources.Resource1.noprog)
            Else
                Select Case success
                    Case "SENT"

                    Case "DONE"
                End Select
            End If
        End If
    End Sub

    Private Sub TSTest_Click(sender As Object, e As EventArgs) Handles TSTest.Click


        MTestStarten_Click(sender, e)

    End Sub


    Private Sub SerialPortS_DataReceived(sender As Object, e As IO.Ports.SerialDataReceivedEventArgs) Handles SerialPortS.DataReceived

    End Sub

    ''' <summary>
    ''' Drains the server port into Puffer and hands each complete NUL-terminated frame to
    ''' AuswertenS, keeping an incomplete tail for the next call. Timer1 and Timer2 both call it.
    ''' </summary>
    Private Sub SpS_Datenlesen()

        Dim Bytes As Integer
        Dim s, s1 As String

        Do While SerialPortS.BytesToRead <> 0
            'Empfangenes Bytes einlesen
            s = SerialPortS.ReadExisting()

            Puffer = Puffer & s

            Do
                Bytes = InStr(Puffer, vbNullChar)
                ' A NUL before position 6 does not end a frame, and the search is repeated once
                ' after it. Example: a NUL at 5 and the next at 20 pass characters 1 to 20 to
                ' AuswertenS, and Puffer keeps what follows.
                If Bytes < 6 Then Bytes = InStr(Bytes + 1, Puffer, vbNullChar)

                If Bytes <> 0 Then
                    s1 = Puffer.Substring(0, Bytes)

                    AuswertenS(s1)

                    ' The frame, with its NUL, is removed from the buffer. The loop stops when no
                    ' terminator at position 6 or later was found.
                    If Not (Puffer.Length < Bytes) Then Puffer = Mid(Puffer, Bytes + 1)
                End If
            Loop While Bytes >= 6

        Loop

    End Sub

    ''' <summary>
    ''' Only counts Break, CD and DSR events and stores the current CTS state in rs; ring events are
    ''' ignored. The serial port raises this event on a thread other than the UI thread.
    ''' </summary>
    Private Sub SerialPortS_PinChanged(sender As System.Object, e As System.IO.Ports.SerialPinChangedEventArgs) Handles SerialPortS.PinChanged

        Select Case e.EventType
            Case IO.Ports.SerialPinChange.Break
                rs.Break += 1
            Case IO.Ports.SerialPinChange.CDChanged
                rs.CD += 1
            Case IO.Ports.SerialPinChange.CtsChanged
                rs.Cts = SerialPortS.CtsHolding
            Case IO.Ports.SerialPinChange.DsrChanged
                rs.Dsr += 1
            Case IO.Ports.SerialPinChange.Ring
        End Select

    End Sub

    ''' <summary>
    ''' Decodes one frame from the tester. Only frames starting with "#2" are handled; they update
    ''' gd, takt and R and are acknowledged. After a final result or compensation message with no
    ''' part shown, identification is requested. X must have at least two characters.
    ''' </summary>
    Public Sub AuswertenS(ByVal X As String)
        'X enthält den ganzen Text

        Dim s As String
        Dim an As Boolean
        Dim Data() As String
        Dim Feld() As String

        Dim Txos As System.Text.Encoding = System.Text.Encoding.Default
        Dim bb(30) As Byte
        Dim SendArray(7) As Byte

        Select Case X.Substring(0, 2)
            Case "#1"
            Case "#2"
                ' Characters 5 and 6 of the frame header hold two byte values: rs.AW, echoed in
                ' the acknowledgement, and rs.ATEndeZ, sent back by the program frames.
                rs.AW = Asc(Mid(X, 5, 1))
                rs.ATEndeZ = Asc(Mid(X, 6, 1))
                ' AW2 is derived from the received AW and the current ServEndeZ and wrapped into
                ' one byte modulo 256. Example: AW 100 and ServEndeZ 20 give 100+144+20 = 264,
                ' and 264 Mod 256 = 8.
                rs.AW2 = rs.AW + 144 + rs.ServEndeZ
                rs.AW2 = rs.AW2 Mod 256

                ' TNr starts at 1 so the first test definition lands in takt(1).
                If TNr = 0 Then TNr = 1

                ' A frame starting with "#222" is handled as a request for the program list,
                ' whatever text follows; other frames carry their text from character 8 on.
                If X.Substring(0, 4) = "#222" Then
                    X = "A_RQ_LIST_PROG_S"
                Else
                    X = Mid(X, 8)
                End If


                If X > "" Then
                    Data = X.Split(",")
                    ' Feld(0) is the third comma field cut at the first CR, empty when the frame has
                    ' no third field. Most header messages take their value from it.
                    Feld = Split(If(Data.Length > 2, Data(2), ""), vbCr)

                    ' Field 0 names the message and selects the case below.
                    Select Case Data(0)
                        Case "A_LIST_TEST_S"
                            ' Each A_LIST_TEST_S defines the next test; limits get a decimal
                            ' comma, and maxtest follows TNr so it stays one past the last test.
                            takt(TNr).Nummer = TNr
                            takt(TNr).Mnemonic = Data(2)

                            takt(TNr).MinLimit = Replace(Data(3), ".", ",")
                            takt(TNr).MaxLimit = Replace(Data(4), ".", ",")
                            TNr = TNr + 1
                            If gd.maxtest < TNr Then gd.maxtest = TNr
                            gd.neu_grund = True
                        Case "A_RES_S"
                            ' A_RES_S field 1 gives the phase: "1" starts a result set at ZNr 1,
                            ' "2" ends it with the cycle time and raises neu_result, and other
                            ' values carry one test result.
                            If Data(1) = "2" Then
                                R.Cycle = Feld(0)
                                gd.neu_result = True
                                an = True
                            ElseIf Data(1) = "1" Then

                                ZNr = 1
                            Else

                                ' Field 7 is the result with a decimal comma, and only the first
                                ' character of field 8 is kept as polarity.
                                takt(ZNr).Result = Replace(Data(7), ".", ",")

                                takt(ZNr).Pol = Data(8).Substring(0, 1)
                                ZNr = ZNr + 1
                            End If

                            If ZNr > gd.maxtest Then gd.maxtest = ZNr

                        Case "A_BATCH_S"
                            ' A batch message also restarts the result numbering.
                            ZNr = 1
                            gd.BatchID = Feld(0)

                        Case "A_OPER_S"
                            gd.Benutzer = Feld(0)

                        Case "A_COMP_S"
                            gd.Compensation = Feld(0)
                            an = True

                        Case "A_TYPE_S"
                            gd.UnitID = Feld(0)
                            ' A type message starts a new test list, so the test count is cleared
                            ' and definitions start again at takt(1).
                            gd.maxtest = 0
                            TNr = 1

                        Case "A_ATSERNO_S"
                            gd.AtUnitID = Feld(0)

                        Case "A_VER_S"
                            gd.ATFirmware = Feld(0)

                        Case "A_PART_S"
                            gd.PartID = Feld(0)

                        Case "A_FIXT_S"
                            gd.FixtureID = Feld(0)

                        Case "A_OPTIONS_S"
                            gd.options = Feld(0)

                        Case "A_TXSERNO_S"
                            gd.partseriennummer = Feld(0)

                        Case "A_ACK_PROG_S"

                        Case "A_RQ_LIST_PROG_S"
                            ProglisteCom()

                            Exit Sub

                        Case "A_RQ_PROG_S"

                        Case "A_AQL_S"
                            ' Drops the first 8 and the last 3 characters: a 20-character frame
                            ' text keeps characters 9 to 17.
                            gd.AQL = X.Substring(8, X.Length - 11)

                        Case Else
                            ' Unknown message names are shown to the user, and the frame is still
                            ' acknowledged.
                            MsgBox(Data(0))
                    End Select

                    ' Seven-byte acknowledgement built from rs.AW and rs.AW2; it does not advance
                    ' rs.ServEndeZ.
                    SendArray(0) = &H23 'Startzeichen
                    SendArray(1) = Asc("1")  'Servernummer
                    SendArray(2) = Asc("4")  'Anzahl Characters
                    SendArray(3) = rs.ServEndeZ
                    SendArray(4) = &H8   'Gerät rücksetzen
                    SendArray(5) = rs.AW
                    SendArray(6) = rs.AW2
                    SerialPortS.Write(SendArray, 0, 7)
                    ' Identification is requested only after a final result or a compensation
                    ' message, and only while DG1 shows no part ID.
                    If an = True And DG1(1, 0).Value = Nothing Then
                        s = Chr(&H23) + "218" + Chr(rs.ServEndeZ) + Chr(&H1) + Chr(193) + "S_REQ_IDENT_A" + vbLf + Chr(151)
                        bb = Txos.GetBytes(s)

                        ' Bytes 4 to 6 and the last two are set again after encoding, so they
                        ' carry their exact values whatever the ANSI code page does with
                        ' characters above 127.
                        bb(4) = rs.ServEndeZ
                        bb(5) = &H1
                        bb(6) = 193
                        bb(20) = 10
                        bb(21) = 151

                        ' The counter advances only after its value went into the frame and wraps
                        ' to 0 after 255.
                        rs.ServEndeZ += 1
                        If (rs.ServEndeZ = 256) Then rs.ServEndeZ = 0
                        SerialPortS.Write(bb, 0, 22)
                        gd.neu_grund = True
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Sends the 14-byte S_RUN frame to the tester. It carries the current rs.ServEndeZ, which is
    ''' then advanced.
    ''' </summary>
    Public Sub Teststart()

        Dim s As String
        Dim Txos As System.Text.Encoding = System.Text.Encoding.Default
        Dim bb(30) As Byte

        s = Chr(&H23) + "210" + Chr(rs.ServEndeZ) + Chr(&H1) + Chr(193) + "S_RUN" + vbLf + Chr(151)
        bb = Txos.GetBytes(s)

        bb(4) = rs.ServEndeZ
        bb(5) = &H1
        bb(6) = 193
        bb(12) = 10
        ' The last byte derives from the counter before it advances: a counter of 220 gives (220 +
        ' 41) Mod 256 = 5.
        bb(13) = (rs.ServEndeZ + 41) Mod 256

        rs.ServEndeZ += 1
        If (rs.ServEndeZ = 256) Then rs.ServEndeZ = 0

        SerialPortS.Write(bb, 0, 14)

    End Sub

    ''' <summary>
    ''' Adds all bytes except the last, keeps the sum modulo 256, writes it into the last byte and
    ''' also returns it. For bytes 35, 50, 10 and a last byte 0, the last byte becomes 95.
    ''' </summary>
    Public Function Checksum(ByVal st As Byte()) As Integer
        Dim sum As Integer = 0
        Dim i As Integer


        For i = 0 To st.Length - 2
            sum += st(i)
        Next
        sum = sum Mod 256
        Checksum = sum
        st(i) = CByte(sum)
    End Function

    ''' <summary>
    ''' Stores the chosen tester port and saves it under key "Com".
    ''' </summary>
    Private Sub TSCombo1_DropDownClosed(sender As Object, e As EventArgs) Handles TSCombo1.DropDownClosed

        a.ComPortServer = TSCombo1.SelectedItem
        WriteStringIni("allgemein", "Com", a.ComPortServer, a.IniDatei)

    End Sub

    ''' <summary>
    ''' Asks for the program named gd.PartID to be loaded. In serial mode it sends a load request to
    ''' the tester, and in server mode it uses LoadProgToAT with a file dialog and shows its message
    ''' unless it equals "Loading".
    ''' </summary>
    Public Sub LoadProgServer(sender As Object, e As EventArgs)

        Dim Antwort As String
        Dim bb(500) As Byte
        Dim Txos As System.Text.Encoding = System.Text.Encoding.Default
        Dim s As String

        If a.ComDireckt = True Then       'Programm wird direkt an die ATA übertragen

            ' Unlike the other request frames, the header bytes here are not set again after
            ' encoding, and the last byte is (counter + 41) Mod 256.
            s = Chr(&H23) + "231" + Chr(rs.ServEndeZ) + Chr(&H1) + Chr(193) + "S_REQ_LOAD_PROG_A, " + gd.PartID + vbLf + Chr((rs.ServEndeZ + 41) Mod 256)
            bb = Txos.GetBytes(s)

            rs.ServEndeZ += 1
            If (rs.ServEndeZ = 256) Then rs.ServEndeZ = 0
            SerialPortS.Write(bb, 0, s.Length)
        Else
            Antwort = LoadProgToAT("")
            If Antwort = "Loading" Then
                Exit Sub
            Else
                MsgBox(Antwort)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Loads a test program into the tester through the OLE server and returns a message for the
    ''' user. An empty FileName asks for an .atp file in the server folder; the name is passed
    ''' without folder and extension.
    ''' </summary>
    Function LoadProgToAT(ByVal FileName As String) As String

        Dim Antwort As String

        Dim Fertig As Boolean
        Dim vntGetrennt() As String = Nothing
        Dim Meldung As String = ""

        If FileName = "" Then
            OpenFileDialog1.InitialDirectory = a.ServPfad
            OpenFileDialog1.Filter = "Voltech Prüfprogramm [*.atp]|*.atp"
            a.FileName = OpenFileDialog1.FileName
            ' A cancelled dialog clears the name, which ends with the message for an invalid file
            ' name.
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then OpenFileDialog1.FileName = ""

            a.FileName = OpenFileDialog1.FileName
            If a.FileName = "" Then
                Meldung = "Keine gültiger Filename"
                GoTo Ausgang
            Else
                ' Both separators split the path, so "C:\Progs\Trafo1.atp" becomes "Trafo1". The
                ' ".atp" search is case-sensitive, and a name without it ends with an empty
                ' message.
                vntGetrennt = a.FileName.Split("\"c, "/"c)

                a.FileName = vntGetrennt(vntGetrennt.Count - 1)
                If InStr(a.FileName, ".atp") = 0 Then GoTo Ausgang
                a.FileName = a.FileName.Substring(0, InStr(a.FileName, ".atp") - 1)
            End If
        Else
            a.FileName = FileName
        End If

        oSR = CreateObject("Server.Results")       ' OLE-Objekt öffnen

        Fertig = False
        ' Polls until the server answers with something other than "LOADING"; any unknown answer
        ' is shown and ends the loop.
        Do
            Antwort = oSR.LoadProgramToAT(a.ComPortServer, a.FileName)
            Select Case Antwort
                Case "PROGRAM DOES NOT EXIST"
                    Meldung = a.FileName + "   " + Antwort
                    Fertig = True
                Case "INVALID PROGRAM"
                    Meldung = a.FileName + " is a  " + Antwort
                    Fertig = True
                Case "LOADING"
                    TSL3.Text = My.Resources.Resource1.programm + " " + a.FileName + " " + My.Resources.Resource1.intester
                    ' Steps the bar by 2 on each poll and restarts it above 97: 96 goes to 98, and
                    ' the next poll goes back to 0.
                    If TSProgressBar1.Value > 97 Then
                        TSProgressBar1.Value = 0
                    Else
                        TSProgressBar1.Value += 2
                    End If
                    warten(500)
                Case "LOADED"
                    Meldung = My.Resources.Resource1.programm + " " + a.FileName + " " + My.Resources.Resource1.geladen
                    Fertig = True
                Case Else
                    MsgBox("Fehler : " + Antwort)
                    Fertig = True
            End Select

        Loop While Fertig = False
Ausgang:

        LoadProgToAT = Meldung

        Select Case Antwort
            Case "PROGRAM DOES NOT EXIST"
            Case "Loaded"

        End Select

    End Function

    ''' <summary>
    ''' Sends E_RUN plus CR LF on the editor port, but only while CTS is asserted there; otherwise
    ''' nothing is sent.
    ''' </summary>
    Private Sub TSstart_Click(sender As Object, e As EventArgs)

        Funktion = Messung

        If SerialPortE.CtsHolding = True Then
            Dim texte As String = "E_RUN"
            SerialPortE.Write(texte & vbCrLf, 0, texte.Length + 2)
        End If

    End Sub

    ''' <summary>
    ''' Streams an .atp program to the editor port line by line and fills DG2 with the tests parsed
    ''' from it. Each line goes out as "E_PROG_A,flag,line", where flag 1 marks the first line, 0
    ''' the following ones and 2 the line that ends the transfer.
    ''' </summary>
    Private Sub LoadProgEditor(ByVal Filename As String)

        Funktion = ProgLaden

        Dim sr As System.IO.StreamReader
        Dim s As String
        Dim Sende As String

        If Filename = "" Then
            OpenFileDialog1.InitialDirectory = "C:\Program Files (x86)\Voltech Instruments\Voltech AT Server"
            OpenFileDialog1.DefaultExt = "*.atp"
            OpenFileDialog1.Filter = "(*.atp)|*.atp|(*.*)|*.*"
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.RestoreDirectory = True
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            Filename = OpenFileDialog1.FileName
        End If
        DG2.Rows.Clear()
        sr = New System.IO.StreamReader(Filename)
        Dim iz As Integer
        Dim ipgr As Integer = 1
        Dim pos As Integer = 0

        Sende = "E_RQ_CTRL"
        ' E_RQ_CTRL goes out before the first program line.
        SerialPortE.Write(Sende & vbCrLf, 0, Sende.Length + 2)
        gd.maxtest = 0
        Do
            s = sr.ReadLine
            ' AuswertenE returns 1 only for a test line of the listing, and gd.maxtest is passed
            ' as its counter, so TestZeigenE shows just that test.
            If AuswertenE(s, gd.maxtest) <> 0 Then TestZeigenE()
            ' Sende still holds the previous line, so counting starts on the line after "[Custom
            ' Text]" with iz 2. The ninth line after the header reaches 10, is sent with flag 2
            ' and ends the transfer.
            If ipgr = 0 Then
                If InStr(Sende, "[Custom Text]") <> 0 Then iz = 1
                If iz > 0 Then
                    iz = iz + 1
                    If iz = 10 Then ipgr = 2
                End If
            End If
            ' At end of file s is Nothing, and one last message with empty text goes out before
            ' the loop ends.
            Sende = "E_PROG_A," + CStr(ipgr) + "," + s
            SerialPortE.Write(Sende & vbCrLf, 0, Sende.Length + 2)

            If ipgr = 1 Then ipgr = 0
            If ipgr = 2 Then Exit Do
        Loop While s IsNot Nothing

        sr.Close()

    End Sub

    ''' <summary>
    ''' Adds one DG2 row for the newest parsed test. gd.maxtest is the test count here, so the third
    ''' test needs 5 rows and is written to row 2.
    ''' </summary>
    Private Sub TestZeigenE()

        DG2.RowCount = gd.maxtest + 2
        DG2(0, gd.maxtest - 1).Value = gd.maxtest
        DG2(1, gd.maxtest - 1).Value = takt(gd.maxtest).Mnemonic
        DG2(2, gd.maxtest - 1).Value = takt(gd.maxtest).MinLimit
        DG2(3, gd.maxtest - 1).Value = takt(gd.maxtest).MaxLimit

        DG2.Refresh()

    End Sub

    ''' <summary>
    ''' Converts a limit text with an optional SI prefix as last character into a number. "4.7k"
    ''' becomes "4,7" times 1000, which is 4700. Without a known prefix the whole text is converted,
    ''' and an empty text makes Substring fail.
    ''' </summary>
    Private Function RExponent(ByVal t As String) As Single

        Dim Res As Single = 0
        Dim Vorsatz As String = t.Substring(t.Length - 1, 1)
        Dim Zahl As String = t.Substring(0, t.Length - 1)
        ' The decimal point is turned into a comma before CDbl, so the conversion expects a
        ' culture with decimal comma.
        Zahl = Zahl.Replace(".", ",")
        Select Case Vorsatz
            Case "m"
                Res = CDbl(Zahl) * 0.001
            Case "u"
                Res = CDbl(Zahl) * 0.000001
            Case "n"
                Res = CDbl(Zahl) * 0.000000001
            Case "p"
                Res = CDbl(Zahl) * 0.000000000001
            Case "k"
                Res = CDbl(Zahl) * 1000.0
            Case "M"
                Res = CDbl(Zahl) * 1000000.0
            Case "G"
                Res = CDbl(Zahl) * 1000000000.0
            Case Else
                Res = CSng(t.Replace(".", ","))
        End Select

        Return Res

    End Function

    ''' <summary>
    ''' Parses one line of an .atp program. The Static local Funktion hides the form field of the
    ''' same name and keeps the current section between calls. Section header lines switch it, and
    ''' the lines below fill gd, takt and DG1. z counts tests or custom lines, and the result is 1
    ''' only for a parsed test line.
    ''' </summary>
    Private Function AuswertenE(ByVal t As String, ByRef z As Integer) As Integer
        'von t werden die Daten in gd, takt und DG1 geschrieben
        'von z wird die Testnummer zurückgeliefert
        Static Funktion As Integer
        Dim Data() As String

        AuswertenE = 0
        Select Case t
            Case "[Part]"
                Funktion = Part

            Case "[Fixture]"
                Funktion = Fixture

            Case "[Header]"
                Funktion = Header

            Case "[Bins]"
                Funktion = Bins

            Case "[Listing]"
                Funktion = Listing
                ' Listing and Custom Text restart the counter z; the other sections leave it
                ' unchanged.
                z = 0

            Case "[Custom Text]"
                Funktion = Custom
                z = 0

            Case Else
                Select Case Funktion

                    ' Only the first non-empty line after "[Part]" or "[Fixture]" is taken;
                    ' setting the section to -1 ignores further lines until the next header.
                    Case Part
                        If t > "" Then
                            gd.Part = t
                            DG1(1, 7).Value = t
                            Funktion = -1
                        End If

                    Case Fixture
                        If t > "" Then gd.FixtureID = t : DG1(1, 8).Value = t : Funktion = -1

                    Case Custom
                        z = z + 1
                        Select Case z
                            Case 4
                                DG1(1, 21).Value = t
                            Case 5
                                DG1(1, 22).Value = t
                            Case 6
                                DG1(1, 23).Value = t
                            Case 7
                                DG1(1, 24).Value = t
                            Case 8
                                DG1(1, 25).Value = t
                            Case 9
                                DG1(1, 26).Value = t
                            Case 10
                                DG1(1, 27).Value = t
                                Funktion = -1
                        End Select

                    Case Header
                        'Header wird nicht gelesen, daher keine Funktion

                    Case Listing

                        ' Field 0 is the mnemonic and field 1 the check type. The limits are taken
                        ' from fields counted from the end of the line, whose positions depend on
                        ' the type.
                        If t > "" Then
                            z = z + 1
                            AuswertenE = 1
                            Data = t.Split(",")
                            takt(z).Mnemonic = Data(0)
                            takt(z).Checktyp = Data(1)

                            ' Example for "VVN": the second-last field is the maximum and the
                            ' third-last the minimum. Types listed without code leave the limits
                            ' in takt unchanged.
                            Select Case Data(1).Trim
                                Case "X"
                                    ' For type X the mnemonic decides: CTY sets only the maximum,
                                    ' from the second-last field, and other mnemonics set only the
                                    ' minimum, from the last field.
                                    If Data(0) = "CTY" Then
                                        takt(z).MaxLimit = RExponent(Data(Data.Length - 2))
                                    Else
                                        takt(z).MinLimit = RExponent(Data(Data.Length - 1))
                                    End If

                                Case "AVVN"
                                    takt(z).MaxLimit = RExponent(Data(Data.Length - 3))
                                    takt(z).MinLimit = RExponent(Data(Data.Length - 4))
                                    takt(z).SollPol = Data(Data.Length - 2)

                                Case "VVA"
                                    takt(z).MaxLimit = RExponent(Data(Data.Length - 2))
                                    takt(z).MinLimit = RExponent(Data(Data.Length - 3))

                                Case "VN"
                                    takt(z).MaxLimit = RExponent(Data(Data.Length - 2))
                                    takt(z).MinLimit = RExponent(Data(Data.Length - 3))

                                Case "PN"
                                    If Data(0) = "TR" Then
                                        takt(z).SollPol = Data(Data.Length - 2)
                                        takt(z).MaxLimit = RExponent(Data(Data.Length - 3))
                                        takt(z).MinLimit = RExponent(Data(Data.Length - 4))
                                    Else
                                        takt(z).Soll = RExponent(Data(Data.Length - 4))
                                        takt(z).MaxLimit = RExponent(Data(Data.Length - 2))
                                        takt(z).MinLimit = RExponent(Data(Data.Length - 3))
                                    End If

                                Case "LN"
                                    takt(z).MaxLimit = 0.0
                                    takt(z).MinLimit = RExponent(Data(Data.Length - 2))

                                Case "VPN"
                                    takt(z).Soll = RExponent(Data(Data.Length - 4))
                                    takt(z).MaxLimit = RExponent(Data(Data.Length - 2))
                                    takt(z).MinLimit = RExponent(Data(Data.Length - 3))

                                Case "VGN"
                                    takt(z).MaxLimit = 0.0
                                    takt(z).MinLimit = RExponent(Data(Data.Length - 2))

                                Case "VLN"
                                    takt(z).MinLimit = 0.0
                                    takt(z).MaxLimit = RExponent(Data(Data.Length - 2))

                                Case "CVN"

                                Case "CPN"

                                Case "ALN"

                                Case "DN"

                                Case "V"

                                Case "VVN"
                                    takt(z).MaxLimit = RExponent(Data(Data.Length - 2))
                                    takt(z).MinLimit = RExponent(Data(Data.Length - 3))

                                Case "TN"
                                    takt(z).MaxLimit = RExponent(Data(Data.Length - 3))
                                    takt(z).MinLimit = RExponent(Data(Data.Length - 4))
                                    takt(z).SollPol = CStr(RExponent(Data(Data.Length - 2)))

                                Case "GN"
                                    takt(z).MaxLimit = RExponent(Data(Data.Length - 2))
                                    takt(z).MinLimit = RExponent(Data(Data.Length - 3))

                                Case "XN"
                                    takt(z).MaxLimit = RExponent(Data(Data.Length - 2))
                                    takt(z).MinLimit = RExponent(Data(Data.Length - 3))

                                Case "RLN"
                                    takt(z).MaxLimit = RExponent(Data(Data.Length - 2))
                                    takt(z).MinLimit = RExponent(Data(Data.Length - 3))

                                Case "AVN"
                                    takt(z).MaxLimit = RExponent(Data(Data.Length - 3))
                                    takt(z).MinLimit = RExponent(Data(Data.Length - 4))
                                    takt(z).SollPol = Data(Data.Length - 2)

                                ' An unknown check type is shown to the user, and the line still
                                ' counts as a test.
                                Case Else
                                    MsgBox(Data(1))

                            End Select
                        End If
                End Select
        End Select

    End Function

    ''' <summary>
    ''' Switches to serial mode and saves the choice. It takes effect on the next start, because the
    ''' running handlers read a.ComDireckt each time.
    ''' </summary>
    Private Sub ATATIToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ATATIToolStripMenuItem.Click

        TSEinstell.Text = "Messwerte von: RS232"
        a.ComDireckt = True
        WriteStringIni("allgemein", "Quelle", "RS232", a.IniDatei)

    End Sub

    ''' <summary>
    ''' Switches to server mode and saves the choice, in the same way as the RS232 menu entry.
    ''' </summary>
    Private Sub ProgramServerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProgramServerToolStripMenuItem.Click

        TSEinstell.Text = "Messwerte von: Server"
        a.ComDireckt = False
        WriteStringIni("allgemein", "Quelle", "Server", a.IniDatei)

    End Sub

    ''' <summary>
    ''' Extra polling of the serial port between Timer1 ticks; it is enabled only by a serial-mode
    ''' start.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick

        SpS_Datenlesen()

    End Sub


    ''' <summary>
    ''' Saves the port text shown in the combo under key "com".
    ''' </summary>
    Private Sub TSCombo1_Click(sender As Object, e As EventArgs) Handles TSCombo1.Click

        a.ComPortServer = TSCombo1.Text
        WriteStringIni("allgemein", "com", a.ComPortServer, a.IniDatei)
    End Sub

    Private Sub TSFunktion_Click(sender As Object, e As EventArgs) Handles TSFunktion.Click

        FrRKorr.ShowDialog()

    End Sub

    ''' <summary>
    ''' The chosen scanner is saved under section "allg", which is the section the load reads it
    ''' from.
    ''' </summary>
    Private Sub TScanner_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles TScanner.DropDownItemClicked
        a.scanneranschluss = e.ClickedItem.Text
        WriteStringIni("allg", "Scanner", a.scanneranschluss, a.IniDatei)
        TSLabelScanner.Text = a.scanneranschluss


    End Sub

    ''' <summary>
    ''' Saves the operator under the section named after the window caption, and the green
    ''' background marks the value as saved.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(sender As Object, e As EventArgs) Handles ComboBox1.TextChanged

        ComPort = Mid(Me.Text, 7)
        WriteStringIni("Liveanzeige" + ComPort, "operator", ComboBox1.Text, a.IniDatei)
        ComboBox1.BackColor = Drawing.Color.Green

    End Sub

    ''' <summary>
    ''' Saves the batch only when Enter is pressed.
    ''' </summary>
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            ComPort = Mid(Me.Text, 7)
            WriteStringIni("Liveanzeige" + ComPort, "Batch", TextBox2.Text, a.IniDatei)
            TextBox2.BackColor = Drawing.Color.Green
        End If
    End Sub

    ''' <summary>
    ''' Saves the part number only when Enter is pressed.
    ''' </summary>
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown

        If e.KeyCode = Keys.Enter Then
            ComPort = Mid(Me.Text, 7)
            WriteStringIni("Liveanzeige" + ComPort, "partnr", TextBox3.Text, a.IniDatei)
            TextBox3.BackColor = Drawing.Color.Green

        End If

    End Sub

    ''' <summary>
    ''' Restores operator, batch and part number for this window. Setting ComboBox1.Text raises its
    ''' TextChanged handler, which saves the operator again.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ComPort = Mid(Me.Text, 7)
        ComboBox1.Text = GetStringIni("Liveanzeige" + ComPort, "operator", "", 50, a.IniDatei)
        TextBox2.Text = GetStringIni("Liveanzeige" + ComPort, "batch", "", 50, a.IniDatei)
        TextBox3.Text = GetStringIni("Liveanzeige" + ComPort, "partNr", "", 50, a.IniDatei)

        TextBox2.BackColor = Drawing.Color.Green
        TextBox3.BackColor = Drawing.Color.Green
        ComboBox1.BackColor = Drawing.Color.Green
    End Sub

    Private Sub TSEinstell_Click(sender As Object, e As EventArgs) Handles TSEinstell.Click

    End Sub

    ''' <summary>
    ''' Saves the editor port on every text change, including the change made during load.
    ''' </summary>
    Private Sub TSComboE_TextChanged(sender As Object, e As EventArgs) Handles TSComboE.TextChanged

        a.ComportEditor = TSComboE.Text
        WriteStringIni("allgemein", "comEdit", a.ComportEditor, a.IniDatei)

    End Sub

    ''' <summary>
    ''' Serial mode streams a program to the editor port, and server mode loads it into the tester
    ''' through the OLE server.
    ''' </summary>
    Private Sub TSProgramm_Click(sender As Object, e As EventArgs) Handles TSProgramm.Click, MTestSchreiben.Click

        If a.ComDireckt = True Then
            LoadProgEditor("")
        Else

            LoadProgToAT("")
        End If

    End Sub

    ''' <summary>
    ''' Sends the program file PartName.atp from the server folder to the tester, one S_PROG_A frame
    ''' per line. The first line has flag 1, the last flag 2 and the others 0, and a file with one
    ''' line sends only flag 1.
    ''' </summary>
    Public Sub ProgrammSendenCom(ByVal PartName As String)

        Dim Text As String
        Dim Bytes(500) As Byte
        Dim Txos As System.Text.Encoding = System.Text.Encoding.Default
        Dim i As Integer

        Dim Filename As String = ""
        PartName = LTrim(PartName)
        Filename = a.ServPfad + PartName + ".atp"
        Dim sr As System.IO.StreamReader
        Dim s As String = ""
        Dim arr As New ArrayList()
        Dim countr As Integer

        ' All lines are read before sending, so the last line can be known and marked.
        sr = New System.IO.StreamReader(Filename)

        Do
            s = sr.ReadLine
            If s IsNot Nothing Then arr.Add(s)
        Loop While s IsNot Nothing
        sr.Close()

        For i = 0 To arr.Count - 1
            If i = 0 Then
                Text = "#200xx" + Chr(193) + "S_PROG_A,1," & arr(i) & vbCr & vbLf & vbCr & vbLf & vbNullChar
            ElseIf i = arr.Count - 1 Then
                Text = "#200xx" + Chr(193) + "S_PROG_A,2," & arr(i) & vbCr & vbLf & vbCr & vbLf & vbNullChar
            Else
                Text = "#200xx" + Chr(193) + "S_PROG_A,0," & arr(i) & vbCr & vbLf & vbCr & vbLf & vbNullChar
            End If
            Bytes = Txos.GetBytes(Text)
            Dim Messagelength As Integer
            ' The length field is the line length plus 19; a 30-character line gives 49, sent as
            ' the digits "4" and "9".
            Messagelength = arr(i).Length + 19
            Bytes(0) = Asc("#")
            If (Messagelength > 99) Then
                Bytes(1) = Asc("3")
                Bytes(2) = Asc("1")
                Bytes(3) = Asc(CStr(Messagelength \ 10))
                Bytes(4) = Asc(CStr(Messagelength Mod 10))
                countr = 3
            Else
                Bytes(1) = Asc("2")
                Bytes(2) = Asc(CStr(Messagelength \ 10))
                Bytes(3) = Asc(CStr(Messagelength Mod 10))
                countr = 2
            End If
            ' The two "xx" placeholders take the current send counter and the counter last
            ' received from the tester.
            Bytes(countr + 2) = rs.ServEndeZ
            Bytes(countr + 3) = rs.ATEndeZ
            ' The checksum replaces the closing NUL of the encoded frame.
            Checksum(Bytes)
            rs.ServEndeZ += 1
            If (rs.ServEndeZ = 256) Then rs.ServEndeZ = 0
            ' Text.Length bytes are sent, which matches the byte count when the encoding uses one
            ' byte per character.
            SerialPortS.Write(Bytes, 0, Text.Length)
        Next

    End Sub

    ''' <summary>
    ''' Answers the tester's program list request. It sends the acknowledgement, then one
    ''' S_LIST_PROG_A frame for each .atp file in the server folder, with flag 1 for the first, 2
    ''' for the last and 0 between them.
    ''' </summary>
    Private Sub ProglisteCom()

        Dim i As Integer
        Dim Bytes(50) As Byte
        Dim Txos As System.Text.Encoding = System.Text.Encoding.Default
        Dim s As String


        'Programme auf der Festplatte
        Bytes(0) = &H23 'Startzeichen
        Bytes(1) = Asc("1")  'Servernummer
        Bytes(2) = Asc("4")  'Anzahl Characters
        Bytes(3) = rs.ServEndeZ
        Bytes(4) = &H8
        Bytes(5) = rs.AW
        Bytes(6) = rs.AW2

        SerialPortS.Write(Bytes, 0, 7)

        ' Also changes the process-wide current directory to the server folder.
        System.IO.Directory.SetCurrentDirectory(a.ServPfad)
        Dim Files() As String
        Files = System.IO.Directory.GetFiles(a.ServPfad, "*.atp", System.IO.SearchOption.TopDirectoryOnly)
        Dim atitems() As String
        Dim ProgName As String
        For i = 0 To Files.Count - 1

            Dim whole = My.Computer.FileSystem.ReadAllText(Files(i))
            atitems = whole.Split(vbLf)
            ' The program name is the seventh line of each file without its last character, the CR
            ' before the LF, so every file needs at least seven lines.
            ProgName = atitems(6).Substring(0, atitems(6).Length - 1)
            Dim Datalength As Integer
            ' The length field is the name length plus 22: a 10-character name gives 32, sent as
            ' "3" and "2".
            Datalength = ProgName.Length + 22
            If (i = 0) Then
                s = "#218xx" + Chr(193) + "S_LIST_PROG_A,1," + ProgName + vbCr + vbLf + vbNullChar
            ElseIf (i = Files.Count - 1) Then
                s = "#218xx" + Chr(193) + "S_LIST_PROG_A,2," + ProgName + vbCr + vbLf + vbNullChar
            Else
                s = "#218xx" + Chr(193) + "S_LIST_PROG_A,0," + ProgName + vbCr + vbLf + vbNullChar
            End If
            Bytes = Txos.GetBytes(s)
            Bytes(0) = &H23 'Startzeichen
            Bytes(1) = &H32
            Bytes(2) = Asc(CStr(Datalength \ 10))
            Bytes(3) = Asc(CStr(Datalength Mod 10))
            Bytes(4) = rs.ServEndeZ
            Bytes(5) = rs.ATEndeZ
            ' As in ProgrammSendenCom, the checksum takes the place of the closing NUL. Here the
            ' counter advances only after the frame is written.
            Checksum(Bytes)
            SerialPortS.Write(Bytes, 0, Bytes.Length)
            rs.ServEndeZ += 1
            If (rs.ServEndeZ = 256) Then rs.ServEndeZ = 0
        Next
    End Sub

    ''' <summary>
    ''' Asks the tester to load a program chosen in a dialog, sending only its base name; nothing is
    ''' sent in server mode.
    ''' </summary>
    Private Sub ProgrammToATCom(sender As Object, e As EventArgs)


        OpenFileDialog1.InitialDirectory = a.ServPfad
        OpenFileDialog1.Filter = My.Resources.Resource1.voltechp + "[*.atp]|*.atp"
        a.FileName = OpenFileDialog1.FileName
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then OpenFileDialog1.FileName = ""

        a.FileName = OpenFileDialog1.FileName
        ' "OpenFileDialog1" is the FileName set in the designer. A cancelled dialog leaves an
        ' empty name.
        If a.FileName = "OpenFileDialog1" Then Exit Sub
        If a.FileName = "" Then Exit Sub
        ' Only the backslash separates folders here.
        Dim vntGetrennt() As String = a.FileName.Split("\")

        a.FileName = vntGetrennt(vntGetrennt.Count - 1)
        ' The name is cut at its first dot, so "Trafo.v2.atp" becomes "Trafo".
        a.FileName = a.FileName.Substring(0, InStr(a.FileName, ".") - 1)

        If a.ComDireckt = True Then

            Dim bb(30) As Byte
            Dim Txos As System.Text.Encoding = System.Text.Encoding.Default
            Dim s As String

            s = "#210xx" + Chr(193) + "S_REQ_LOAD_PROG_A, " + a.FileName + vbLf + vbNullChar
            bb = Txos.GetBytes(s)
            Dim Datalength As Integer
            ' The length field is the name length plus 24: "Trafo1" gives 30, sent as "3" and "0".
            Datalength = a.FileName.Length + 24
            bb(1) = &H32
            bb(2) = Asc(CStr(Datalength \ 10))
            bb(3) = Asc(CStr(Datalength Mod 10))
            bb(4) = rs.ServEndeZ
            bb(5) = rs.ATEndeZ
            bb(6) = 193
            ' The checksum replaces the closing NUL, and s.Length bytes of the frame are sent.
            Checksum(bb)
            rs.ServEndeZ += 1
            If (rs.ServEndeZ = 256) Then rs.ServEndeZ = 0

            SerialPortS.Write(bb, 0, s.Length)

        Else

        End If


    End Sub
End Class
