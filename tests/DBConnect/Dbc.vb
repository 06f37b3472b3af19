Imports System.Reflection
Imports MySql.Data.MySqlClient

Namespace DBConnectTests
    ''' <summary>Wege durch DBConnect wie ein Benutzer sie geht; Beispieldatei tests/DBConnect/sample.brimenix.</summary>
    Friend Module Dbc
        ''' <summary>
        ''' The path is built from the folder of the running test assembly, not the working
        ''' directory, so it does not depend on where the test runner starts.
        ''' </summary>
        Public ReadOnly Beispiel As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "DBConnect", "sample.brimenix"))

        ''' <summary>Hauptfenster starten (Einstellungen, DBauf) und "Ergebnisdateien einlesen" drücken.</summary>
        Function Oeffnen() As DBConnect.FrBrimenix
            ' This is the My.Forms default instance, so every test in the process gets the same
            ' window unless it has been disposed.
            Dim m = DBConnect.My.MyProject.Forms.ATATIConnect
            m.Show()
            ' The Zurueck test shows TSATR disabled while FrBrimenix is open, so each test closes
            ' FrBrimenix with ToolStripButton1 before the next Oeffnen can open it again.
            m.TSATR.PerformClick()
            Return DBConnect.My.MyProject.Forms.FrBrimenix
        End Function

        ''' <summary>Beispieldatei mit eigener Geräte-ID und eigenem Datum; alte Zeilen dieses Geräts werden gelöscht.</summary>
        Function Datei(unit As String, Optional datum As String = "15.03.2024", Optional ordner As String = Nothing) As String
            ' Without ordner the copy goes to the temp folder; the file is named after the unit,
            ' for example DBT0003.brimenix.
            Dim p = Path.Combine(If(ordner, Path.GetTempPath()), unit & ".brimenix")
            File.WriteAllText(p, File.ReadAllText(Beispiel).Replace("DBC0001", unit).Replace("15.03.2024", datum))
            ' RunIDs start with the unit ID, so this prefix match clears earlier runs and the
            ' counts in a test start from zero; unit is pasted into the SQL text and must not
            ' contain a quote.
            Sql("DELETE FROM tblVoltechResults WHERE RunID LIKE '" & unit & "%'")
            Sql("DELETE FROM tblVoltechRunID WHERE RunID LIKE '" & unit & "%'")
            Return p
        End Function

        ''' <summary>
        ''' Each call opens its own connection. ExecuteScalar gives the first column of the first
        ''' row, which is why COUNT(*) arrives as a Long and the tests compare it with 1L.
        ''' </summary>
        Function Sql(s As String) As Object
            Using c As New MySqlConnection(DBConnect.DatenBank.CONNSTRING)
                c.Open()
                Return New MySqlCommand(s, c).ExecuteScalar()
            End Using
        End Function

        Function Anzahl(tabelle As String, unit As String) As Integer
            Return CInt(Sql("SELECT COUNT(*) FROM " & tabelle & " WHERE RunID LIKE '" & unit & "%'"))
        End Function

        ''' <summary>Bedient wie ein Benutzer den Dateidialog von FrBrimenix (Mono) mit namen und schließt die Meldungen.</summary>
        Function Bediene(b As DBConnect.FrBrimenix, Optional namen As String = "") As Timer
            ' The field names are those of Mono's FileDialog; where a field is missing, GetField
            ' gives Nothing and the Tick handler throws.
            Dim fd = GetType(FileDialog), fl = BindingFlags.NonPublic Or BindingFlags.Instance
            ' A Windows Forms timer ticks on the UI thread, so it still fires while ShowDialog or
            ' a message box blocks the PerformClick that opened it.
            Dim t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   If CType(fd.GetField("form", fl).GetValue(b.OpenFileDialog1), Form).Visible Then
                                       CType(fd.GetField("fileNameComboBox", fl).GetValue(b.OpenFileDialog1), ComboBox).Text = namen
                                       CType(fd.GetField("openSaveButton", fl).GetValue(b.OpenFileDialog1), Button).PerformClick()
                                   End If
                                   ' ToList takes a snapshot first, because closing a form removes
                                   ' it from OpenForms during the loop.
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "MessageBoxForm").ToList
                                       f.Close()
                                   Next
                               End Sub
            t.Start()
            ' The caller must Stop the timer, or it keeps filling in dialogs in later tests.
            Return t
        End Function

        ''' <summary>Ruft eine private Routine von FrBrimenix.</summary>
        Function Rufe(f As Object, name As String, ParamArray args() As Object) As Object
            ' GetMethod by name alone throws when the method is overloaded, and any exception of
            ' the called routine arrives wrapped in a TargetInvocationException.
            Return f.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
        End Function
    End Module
End Namespace
