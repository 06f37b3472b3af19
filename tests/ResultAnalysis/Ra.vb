Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports ResultAnalysis2017

Namespace ResultAnalysisTests
    ''' <summary>Opens ResultAnalysis' main window on the runs of ra_data.sql (all named RA-...) and acts like a user.</summary>
    Friend Module Ra
        Public Meldungen As New List(Of String)
        Const NP = BindingFlags.NonPublic Or BindingFlags.Instance

        Function Oeffnen() As Form1
            Using c As New MySqlConnection(GetStringIni("allg", "constr1", "", 300, "/usr/share/TALSAVEX/trafotester.ini"))
                c.Open()
                Dim k As New MySqlCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ResultAnalysis", "ra_data.sql")), c)
                k.ExecuteNonQuery()
            End Using
            Dim f As New Form1
            f.Show()
            Return f
        End Function

        Sub Waehle(l As ListBox, s As String)
            l.SelectedItem = s
        End Sub

        ''' <summary>Clicks a control (c) or, with a row, a run in DGRun (dbl: double click).</summary>
        Sub Klick(c As Control, Optional zeile As Integer = -1, Optional dbl As Boolean = False)
            Dim g = TryCast(c, DataGridView)
            If g IsNot Nothing Then g.CurrentCell = g(0, zeile)
            If g Is Nothing Then
                GetType(Control).GetMethod("OnClick", NP).Invoke(c, {EventArgs.Empty})
            ElseIf dbl Then
                GetType(Control).GetMethod("OnMouseDoubleClick", NP).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
            Else
                GetType(DataGridView).GetMethod("OnCellClick", NP).Invoke(c, {New DataGridViewCellEventArgs(0, zeile)})
            End If
        End Sub

        ''' <summary>Closes message boxes (keeping their texts) and answers a file dialog with name.</summary>
        Function Melder(Optional d As FileDialog = Nothing, Optional name As String = "") As Timer
            ' Mono's dialog opens in the folder it used last; once a test has deleted that folder it shows
            ' a message from inside the click below, which this timer then can never close.
            If d IsNot Nothing Then d.InitialDirectory = Path.GetDirectoryName(name)
            Dim t As New Timer With {.Interval = 150}
            AddHandler t.Tick, Sub()
                                   If d IsNot Nothing AndAlso CType(GetType(FileDialog).GetField("form", NP).GetValue(d), Form).Visible Then
                                       CType(GetType(FileDialog).GetField("fileNameComboBox", NP).GetValue(d), ComboBox).Text = name
                                       CType(GetType(FileDialog).GetField("openSaveButton", NP).GetValue(d), Button).PerformClick()
                                   End If
                                   For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "MessageBoxForm").ToList
                                       Meldungen.Add(CStr(m.GetType.GetField("msgbox_text", NP).GetValue(m)))
                                       m.Close()
                                   Next
                               End Sub
            t.Start()
            Return t
        End Function

        Function Zeile(g As DataGridView, r As Integer) As String
            Return String.Join("|", Enumerable.Range(0, g.ColumnCount).Select(Function(c) CStr(g(c, r).Value)))
        End Function

        Function FString(f As Form1) As String
            Return CStr(GetType(Form1).GetField("FString", NP).GetValue(f))
        End Function
    End Module
End Namespace
