' Starts the main window and fills its selection lists from the result database. On load, the
' settings ini under the common application data folder is read, or written with one Jet database
' configuration when its dbpfad key is missing. Then the language texts are loaded, the license is
' checked in start, and the connection dialog and DBauf set up the connection. The unit, part and
' batch lists are then built by fill routines that share one pattern: a grouped query over the run
' and unit tables, an optional HAVING filter from the non-empty R.F values, a fill into a named
' table of DS, and a combo box filled from the non-empty ids. Form1_Activated ticks the
' first-column boxes of DGTest for the rows in Rsg.TestNr and Rsg.TestNr2.
Imports System.IO
Imports System.Data.OleDb
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' Fenstervariable
    Dim UnitATID(200) ,UnitAnzeige(200),UnitTypID(200) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Initialisiert die Applikation
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order of steps matters: the ini path must be set before any ini read,
        ' ConStr(g.AktKonf) must be set before the connection steps, and the lists are filled only
        ' after CONNSTRING has been set by them.
        Dim Applpath As String
        ' The PDF font resolver is global, so it is set only when none is registered yet.
        If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FontResolver = New WindowsFontResolver

        ' Indices 1 to 3 hold the three configurations; index 0 is left unused.
        ReDim g.SQL(3)

        ' Prüfen auf einstellungsdatei -----------------------------------------------------------------------
        Applpath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\TALSAVEX"
        a.IniDatei = Applpath & "\trafotester.ini"

        ' Only Vorlage1.mk3 is checked, so both template files are written from the resources when
        ' it is missing, and an existing Kopf.mk3 is then overwritten because append is False.
        If My.Computer.FileSystem.FileExists(Applpath & "\Vorlage1.mk3") = False Then
            My.Computer.FileSystem.WriteAllText(Applpath & "\Vorlage1.mk3", My.Resources.Vorlage1, False)
            My.Computer.FileSystem.WriteAllText(Applpath & "\Kopf.mk3", My.Resources.Kopf, False)

        End If

        ' Pfad auslesen
        a.ApplikationsPath = System.Environment.GetEnvironmentVariable("ProgramFiles") & "\resultanalysis"
        a.Datapath = Applpath

        Dim Spcon() As String


        ' Prüfen ob mehrere Konfigurationen angegeben sind
        If inidatei.GetStringIni("allg", "dbpfad", "-", 100, a.IniDatei) = "-" Then     ' Übernahme
            ' A missing dbpfad key starts configuration 1 on result.mdb in the program folder
            ' through the Jet 4.0 OLE DB provider. The keys dbpfad, sql1 and constr1 are written
            ' so later starts take the Else branch. Aktuell is not written; its default of 1 later
            ' selects the same configuration.
            g.AktKonf = 1
            DBDatei = a.ApplikationsPath & "\result.mdb"
            inidatei.WriteStringIni("allg", "dbpfad", DBDatei, a.IniDatei)     '   vorhandene DB

            g.SQL(g.AktKonf) = 0                                  ' Config SQL nicht aktiv
            inidatei.WriteStringIni("allg", "sql1", "0", a.IniDatei)

            ConStr(g.AktKonf) = "PROVIDER=Microsoft.jet.oledb.4.0;Data Source=" & DBDatei
            inidatei.WriteStringIni("allg", "constr1", ConStr(g.AktKonf), a.IniDatei)   '   Connection speichern

        Else
            '    Einstellungen aus der Konfigurations - ini Datei lesen------------------------------------------------------------------------------------------
            ConStr(1) = inidatei.GetStringIni("allg", "constr1", "", 300, a.IniDatei)                    ' Constring sqlkonfiguration 1
            ConStr(2) = inidatei.GetStringIni("allg", "constr2", "", 300, a.IniDatei)                    ' Constring sqlkonfiguration 2
            ConStr(3) = inidatei.GetStringIni("allg", "constr3", "", 300, a.IniDatei)                    ' Constring sqlkonfiguration 3

            ' CInt throws on a non-numeric Aktuell entry; the value picks which entry of ConStr
            ' and g.SQL is used.
            g.AktKonf = CInt(inidatei.GetStringIni("allg", "Aktuell", "1", 30, a.IniDatei))   ' aktuelle Konfiguration
            DBDatei = inidatei.GetStringIni("allg", "dbpfad", "", 100, a.IniDatei)                       ' pfad zum dbfile
            g.SQL(1) = inidatei.GetStringIni("allg", "sql1", "0", 3, a.IniDatei)                             ' Config SQL oder DBFILE Konfig 1
            g.SQL(2) = inidatei.GetStringIni("allg", "sql2", "0", 3, a.IniDatei)                             ' Config SQL oder DBFILE Konfig 2
            g.SQL(3) = inidatei.GetStringIni("allg", "sql3", "0", 3, a.IniDatei)                             ' Config SQL oder DBFILE Konfig 3
            a.ServPfad = inidatei.GetStringIni("allg", "servdatei", "C:\", 100, a.IniDatei)                 ' Pfad zum serverdbfile
                ' trimmen des Servpfad zur lokalen Datenbank
            Spcon = a.ServPfad.Split("\")
            ' Only the folder part of the server path is kept, trailing backslash included:
            ' "D:\data\server.mdb" has the last part "server.mdb" of 10 characters, leaving
            ' "D:\data\". A path ending in "\" such as the default "C:\" has an empty last part
            ' and stays unchanged.
            a.ServPfad = a.ServPfad.Substring(0, a.ServPfad.Length - Spcon(Spcon.Length - 1).Length)
            
        End If
        ' -----------------------------------------------------------------------------------
        ' Start Oberfläche
        MSprache.SprachTxt(My.Resources.sprache)
        ' start may end the process when the license check fails, so nothing below it runs in that
        ' case.
        start()

                ' Datenverbindung hergestellt --------------------------------------------
        DatenBank.CONNSTRING = ConStr(g.AktKonf)
        ' The connection dialog is first shown with vbzkAuto True. CONNSTRING is set again after
        ' it, so DBauf uses the string for g.AktKonf as it stands after the dialog. If g.abbruch
        ' is set after DBauf, the flag is cleared and the dialog is shown once more with vbzkAuto
        ' False; DBauf is not called again after that.
        vbzkAuto = True
        FRVerbindung.ShowDialog()
        DatenBank.CONNSTRING = ConStr(g.AktKonf)
        DBauf()
        If g.abbruch Then
            g.abbruch = False
            vbzkAuto = False
            FRVerbindung.ShowDialog()
        End If
        ' The template and target paths come from the user settings; both database text boxes show
        ' the connection string in effect after the connection steps.
        TBVorlage.Text = My.Settings.Vorlage   '  Read The value of the Vorlage setting
        TBZiel.Text = My.Settings.Ziel         '  read the value of config-file setting
        vbzkAuto = False
        TBDB.Text = CONNSTRING
        TSBDB.Text = CONNSTRING


        ' The filters are emptied, so the first fill of every list runs without a HAVING clause
        ' and lists all values.
        R.F.Unit = ""
        R.F.Batch = ""                     ' Filter setzen
        R.F.Oper = ""
       R.F.Part = ""

        g.Benutzer = ""

        ' DTUnit gets a fresh table so the Clear in CBGerätFüllen has an object on the first call;
        ' after that DTUnit refers to the Unit table inside DS.
        DTUnit = New DataTable
        CBGerätFüllen()
        CBTeilfüllen()
        CBAuftragfüllen()
        CBPrüferfüllen()

        ' Kopfdaten anpassen
        Me.Text = "ResultAnalysis 2017 Vers.  " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision

    End Sub


    ''' <summary>
    ''' Checks the license in counter mode and ends the process with End when the check fails; End
    ''' stops the application at once, without further form events.
    ''' </summary>
    Sub start()
        Olock = New sevSoft.sevLock("YOUR_SEVLOCK_KEY")
        Olock.UserMode = sevSoft.sevLock.sevLockUserMode.umCounter
        Olock.AppId = My.Application.Info.AssemblyName ' Pfad ignorieren
        ' An unregistered copy runs as a trial: a system clock set back forces expiry, and an
        ' expired trial opens FRSchutz with the lock object, ending the program unless
        ' registration succeeds there.
        If Not Olock.IsRegistered Then ' Nicht registriert
            Select Case Olock.ErrCode
                Case sevSoft.sevLock.sevLockErrCode.ecTimeComp ' Wenn Systemdatum älter als berechnete maximale Benutzungsdauer, dann Ablauf erzwingen
                    MsgBox("Achtung! Systemdatum wurde zurückgesetzt!")
                    Olock.Expired = True
            End Select
            If Olock.Expired Then ' Testlaufzeit ist abgelaufen
                MsgBox(GetLingu("testzeit2"))
                Dim frm As New FRSchutz
                frm.oLock = Olock
                frm.ShowDialog()
                If Not Olock.IsRegistered Then End
            End If
            ' More than 10 days of use expires the trial even when the lock has not: on day 11
            ' Expired is set and the registration form is shown.
            If Olock.DaysUsed > 10 Then
                Olock.Expired = True ' dann Nutzungszeit sofort beenden
                MsgBox(GetLingu("testzeit2"))
                Dim frm As New FRSchutz
                frm.oLock = Olock
                frm.ShowDialog()
                If Not Olock.IsRegistered Then End
            End If

            If Olock.Expired Then
                MsgBox(GetLingu("testzeit2"))
                FRSchutz.ShowDialog()
                If Not Olock.IsRegistered Then End
            End If
        Else
            ' A registered copy must carry a user id equal to CreateId of "5", the volume id of
            ' drive C: and "2"; where the id differs, the program closes and ends.
            If Not Olock.UserData(sevSoft.sevLock.sevLockUserData.uUserID) = CreateId("5" & Olock.VolumeID("C:") & "2") Then
                MsgBox("Die Software darf auf diesem System nicht verwendet werden!")
                Me.Close()
                End
            End If
        End If
    End Sub
    ''' <summary>
    ''' Wird ausgeführt wenn das Formular aktiviert wird
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form1_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Dim TNr As Integer

        ' TestNr values are 1-based row numbers: TestNr 3 ticks the column-0 cell of row index 2.
        ' A value of 0 or one past the last row gives an index outside 0 to RowCount-1 and is
        ' skipped.
        TNr = CType(Rsg.TestNr - 1, Integer)
        If TNr >= 0 And TNr < DGTest.RowCount Then
            DGTest.Item(0, TNr).Value = True
        End If

        TNr = CType(Rsg.TestNr2 - 1, Integer)
        If TNr >= 0 And TNr < DGTest.RowCount Then
            DGTest.Item(0, TNr).Value = True
        End If

    End Sub
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ''' <summary>
    ''' füllt die Comboboxen und die Datagridview 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CBGerätFüllen()
        ' Builds the unit list, filtered by Part, Batch and Oper but not by Unit, and fills
        ' UnitATID, UnitAnzeige and UnitTypID alongside CBGerät.
        Dim str As String
        Dim Tmp As String
        Dim i As Integer


        str = ""
        ' Each active filter column is appended to Tmp, which serves as both the SELECT and the
        ' GROUP BY list, so the HAVING clause refers only to grouped columns.
        Tmp = " tblVoltechATUnitID.UnitType, tblVoltechATUnitID.UnitID, tblVoltechRunID.ATUnitID"
        If R.F.Part > "" Then
            ' The first active filter opens "HAVING ((", later ones add " AND (...)", and one
            ' closing parenthesis is added below. With Part and Oper set, the tail reads " HAVING
            ' ((tblVoltechRunID.PartID=@Part) AND (tblVoltechRunID.OperatorID =@Oper)) ORDER BY
            ' tblVoltechATUnitID.UnitID ;".
            str = " HAVING ((tblVoltechRunID.PartID=@Part)"
            Tmp = Tmp & " ,tblVoltechRunID.PartID"       ' Abfragestring

        End If
        If R.F.Batch > "" Then
            If str > "" Then
                str = str & " AND (tblVoltechRunID.BatchID=@Batch)"
            Else
                str = " HAVING ((tblVoltechRunID.BatchID=@Batch)"
            End If
            Tmp = Tmp & " ,tblVoltechRunID.BatchID"     ' Abfragestring
        End If
        If R.F.Oper > "" Then
            If str > "" Then
                str = str & " AND (tblVoltechRunID.OperatorID =@Oper)"
            Else
                str = "  HAVING ((tblVoltechRunID.OperatorID =@Oper)"
            End If
            Tmp = Tmp & " ,tblVoltechRunID.OperatorID"     ' Abfragestring
        End If

        If str > "" Then
            str = str & ") ORDER BY tblVoltechATUnitID.UnitID ;"
        Else
            str = str & " ORDER BY tblVoltechATUnitID.UnitID ;"
        End If

        SQL = "Select " & Tmp
        SQL &= " From tblVoltechRunID INNER Join tblVoltechATUnitID On tblVoltechRunID.ATUnitID = tblVoltechATUnitID.ATUnitID"
        SQL &= " Group By " & Tmp
        SQL &= str
        ' Mys picks the MySQL adapter over the OLE DB one; both take the same SQL text and
        ' CONNSTRING.
        If Mys Then
            DAUnit = New MySql.Data.MySqlClient.MySqlDataAdapter(SQL, CONNSTRING)
        Else
            DAUnit = New OleDbDataAdapter(SQL, CONNSTRING)
        End If
        ' OLE DB binds parameters by position, not by name, so values are added in the same Part,
        ' Batch, Oper order in which their placeholders enter the HAVING clause.
        If R.F.Part > "" Then DAUnit.SelectCommand.Parameters.AddWithValue("@Part", R.F.Part)
        If R.F.Batch > "" Then DAUnit.SelectCommand.Parameters.AddWithValue("@Batch", R.F.Batch)
        If R.F.Oper > "" Then DAUnit.SelectCommand.Parameters.AddWithValue("@Oper", R.F.Oper)


        Try
            ' Clearing empties the table that Fill writes into, so the new rows do not add to the
            ' previous result; any error from Clear is ignored.
            DTUnit.Clear()
        Catch ex As Exception

        End Try

        ' Fill puts the rows into the "Unit" table of DS, creating it on the first call; DTUnit
        ' and a new BindingSource then point at that table.
        DAUnit.Fill(DS, "Unit")
        DTUnit = DS.Tables("Unit")
        BSUnit = New BindingSource
        BSUnit.DataSource = DTUnit

        CBGerät.Items.Clear()
        ReDim UnitATID(BSUnit.Count), UnitAnzeige(BSUnit.Count), UnitTypID(BSUnit.Count)

        ' Rows with a null or empty UnitID are skipped, so a combo index matches an array index
        ' only up to the first skipped row.
        For i = 0 To BSUnit.Count - 1
            If IsDBNull(BSUnit(i)("UNITID")) Then
            Else
                If BSUnit(i)("UNITID") > "" Then
                    ' The arrays are indexed by binding row, so rows with an empty UnitID leave
                    ' gaps. They are sized to the rows above.
                    UnitATID(i) = BSUnit(i)("ATUnitID")
                    ' Trimmed type and id are joined for display, so "X1 " and "042" give
                    ' "X1-042". UnitTypID keeps the same pair separated by ";".
                    UnitAnzeige(i) = BSUnit(i)("UnitType").trim & "-" & BSUnit(i)("UnitID").trim
                    UnitTypID(i) = BSUnit(i)("UnitType").trim & ";" & BSUnit(i)("UnitID").trim
                        CBGerät.Items.Add(UnitAnzeige(i))

                End If
            End If
        Next


    End Sub
    ''' <summary>
    ''' Builds the part list with the Part, Unit, Batch and Oper filters.
    ''' </summary>
    Private Sub CBTeilfüllen()
        Dim str As String
        Dim Tmp As String
        Dim i As Integer

        str = ""
        Tmp = " tblVoltechRunID.PartID "

        If R.F.Part > "" Then
            str = " HAVING ((tblVoltechRunID.PartID =@Part)"
            Tmp = Tmp & " ,tblVoltechRunID.PartID"       ' Abfragestring

        End If
        ' The Unit filter compares ATUnitID, so R.F.Unit must hold an ATUnitID value, as in
        ' UnitATID, not the UnitType-UnitID text shown in CBGerät.
        If R.F.Unit > "" Then
            If str > "" Then
                str = str & " AND (tblVoltechRunID.ATUnitID=@Unit)"
            Else
                str = " HAVING ((tblVoltechRunID.ATUnitID =@Unit)"
            End If
            Tmp = Tmp & " ,tblVoltechRunID.ATUnitID"     ' Abfragestring
        End If
        If R.F.Batch > "" Then
            If str > "" Then
                str = str & " AND (tblVoltechRunID.BatchID=@Batch)"
            Else
                str = " HAVING ((tblVoltechRunID.BatchID =@Batch)"
            End If
            Tmp = Tmp & " ,tblVoltechRunID.BatchID"     ' Abfragestring
        End If
        If R.F.Oper > "" Then
            If str > "" Then
                str = str & " AND (tblVoltechRunID.OperatorID =@Oper)"
            Else
                str = "  HAVING ((tblVoltechRunID.OperatorID =@Oper)"
            End If
            Tmp = Tmp & " ,tblVoltechRunID.OperatorID"     ' Abfragestring
        End If

        If str > "" Then
            str = str & ") ORDER BY tblVoltechRunID.PartID;"
        Else
            str = str & " ORDER BY tblVoltechRunID.PartID;"
        End If
        SQL = "Select " & Tmp
        SQL &= " From tblVoltechATUnitID INNER Join tblVoltechRunID On tblVoltechATUnitID.ATUnitID = tblVoltechRunID.ATUnitID"
        SQL &= " Group By " & Tmp
        SQL &= str
        ' Any error from Clear, such as DTPart not yet referring to a table, is ignored and the
        ' method goes on.
        Try
            DTPart.Clear()              ' Clear DataTable vor Fill
        Catch ex As Exception

        End Try

        If Mys Then
            DaPart = New MySql.Data.MySqlClient.MySqlDataAdapter(SQL, CONNSTRING)
        Else
            DaPart = New OleDbDataAdapter(SQL, CONNSTRING)
        End If
        ' Parameters follow the Part, Unit, Batch, Oper order of the HAVING clause, as positional
        ' binding needs.
        If R.F.Part > "" Then DaPart.SelectCommand.Parameters.AddWithValue("@Part", R.F.Part)
        If R.F.Unit > "" Then DaPart.SelectCommand.Parameters.AddWithValue("@Unit", R.F.Unit)
        If R.F.Batch > "" Then DaPart.SelectCommand.Parameters.AddWithValue("@Batch", R.F.Batch)
        If R.F.Oper > "" Then DaPart.SelectCommand.Parameters.AddWithValue("@Oper", R.F.Oper)

        Bspart = New BindingSource
        ' The BindingSource is created before Fill but bound only after DTPart points at the
        ' "Teil" table of DS.
        DaPart.Fill(DS, "Teil")
        DTPart = DS.Tables("Teil")

        Bspart.DataSource = DTPart

        CBTeil.Items.Clear()
        ' Null or empty PartID values are left out of CBTeil; the rest appear in ORDER BY order.
        For i = 0 To Bspart.Count - 1
            
            If IsDBNull(Bspart(i)("PartID")) Then
            Else
                If Bspart(i)("PartID") > "" Then
                    CBTeil.Items.Add(Bspart(i)("PartID"))

                End If
            End If
            
        Next

    End Sub
    ''' <summary>
    ''' Builds the batch list with the Part, Unit and Oper filters; R.F.Batch does not restrict it.
    ''' </summary>
    Private Sub CBAuftragfüllen()
        Dim str As String
        Dim Tmp As String
        Dim i As Integer

        str = ""
        Tmp = "tblVoltechRunID.BatchID"
        If R.F.Part > "" Then
            str = " HAVING ((tblVoltechRunID.PartID =@Part)"
            Tmp = Tmp & " ,tblVoltechRunID.PartID"       ' Abfragestring

        End If
        If R.F.Unit > "" Then
            If str > "" Then
                str = str & " AND (tblVoltechRunID.ATUnitID =@Unit)"
            Else
                str = " HAVING ((tblVoltechRunID.ATUnitID =@Unit)"
            End If
            Tmp = Tmp & " ,tblVoltechRunID.ATUnitID"     ' Abfragestring
        End If

        If R.F.Oper > "" Then
            If str > "" Then
                str = str & " AND (tblVoltechRunID.OperatorID =@Oper)"
            Else
                str = "  HAVING ((tblVoltechRunID.OperatorID =@Oper)"
            End If
            Tmp = Tmp & " ,tblVoltechRunID.OperatorID"     ' Abfragestring
        End If

        If str > "" Then
            str = str & ") ORDER BY tblVoltechRunID.BatchID;"
        Else
            str = str & " ORDER BY tblVoltechRunID.BatchID;"
        End If

        ' With no filter active the query reads "SELECT tblVoltechRunID.BatchID From ... GROUP BY
        ' tblVoltechRunID.BatchID ORDER BY tblVoltechRunID.BatchID;", one row per distinct
        ' BatchID.
        SQL = "SELECT " & Tmp
        SQL &= " From tblVoltechATUnitID INNER JOIN tblVoltechRunID ON tblVoltechATUnitID.ATUnitID = tblVoltechRunID.ATUnitID"
        SQL &= " GROUP BY " & Tmp
        SQL &= str

        Try
            DTBatch.Clear()                 ' Datatable vor Fill leeren
        Catch ex As Exception

        End Try

        If Mys Then
            DABatch = New MySql.Data.MySqlClient.MySqlDataAdapter(SQL, CONNSTRING)
        Else
            DABatch = New OleDbDataAdapter(SQL, CONNSTRING)
        End If
        ' Added in Part, Unit, Oper order to match the placeholders in the HAVING clause.
        If R.F.Part > "" Then DABatch.SelectCommand.Parameters.AddWithValue("@Part", R.F.Part)
        If R.F.Unit > "" Then DABatch.SelectCommand.Parameters.AddWithValue("@Unit", R.F.Unit)
        If R.F.Oper > "" Then DABatch.SelectCommand.Parameters.AddWithValue("@Oper", R.F.Oper)


        BsBatch = New BindingSource
        ' Fill writes into the "Batch" table of DS, emptied above by the Clear on DTBatch.
        DABatch.Fill(DS, "Batch")
        DTBatch = DS.Tables("Batch")

        BsBatch.DataSource = DTBatch                ' Datatable an Binsource anbinden


        CBAuftrag.Items.Clear()
        ' Null and empty BatchID rows are skipped, so CBAuftrag holds each non-empty batch once,
        ' sorted.
        For i = 0 To BsBatch.Count - 1
            If IsDBNull(BsBatch(i)("BatchID")) Then
            Else
                If BsBatch(i)("BatchID") > "" Then
                    CBAuftrag.Items.Add(BsBatch(i)("BatchID"))
                End If
            End If

        Next

    End Sub
#Region "Window Component Form1"

#End Region
End Class
