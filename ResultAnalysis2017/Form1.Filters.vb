' Keeps the unit, part, batch and operator filters in step with the database. Each combo box
' selection or clear button writes its value, or an empty string, into Mtrafo.R.F, colours the
' matching label, then calls cbFüllen. cbFüllen refills all four combo boxes from the data and
' rebuilds FString and FWerte, the filter clause and its parameter values. CBPrüferfüllen builds
' the operator query with named @ parameters for MySQL and ? placeholders for OleDb. Picking a new
' data source empties every filter before the refill.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub CBPrüferfüllen()
        'Prüferfüllen
        Dim Where As String
        Dim selF As String
        Dim i As Integer
        Dim Werte As New List(Of String())
        Where = ""
        selF = " tblVoltechRunID.OperatorID"
        ' VB string comparison treats Nothing like "", so a filter that is Nothing or empty counts
        ' as unset.
        If Mtrafo.R.F.Part > "" Then
            ' The first condition opens "HAVING ((" and later ones add " AND (...)". The outer
            ' parenthesis is closed further down only when a condition was added.
            Where = " HAVING ((tblVoltechRunID.PartID=" & If(DatenBank.Mys, "@Part", "?") & ")"
            Werte.Add(New String() {"@Part", Mtrafo.R.F.Part})
            selF = selF & " ,tblVoltechRunID.PartID"
        End If
        If Mtrafo.R.F.Batch > "" Then
            If Where > "" Then
                Where = Where & " AND (tblVoltechRunID.BatchID=" & If(DatenBank.Mys, "@Batch", "?") & ")"
            Else
                Where = " HAVING ((tblVoltechRunID.BatchID=" & If(DatenBank.Mys, "@Batch", "?") & ")"
            End If
            Werte.Add(New String() {"@Batch", Mtrafo.R.F.Batch})
            selF = selF & " ,tblVoltechRunID.BatchID"
        End If
        If Mtrafo.R.F.Unit > "" Then
            If Where > "" Then
                Where = Where & " AND (tblVoltechRunID.ATUnitID=" & If(DatenBank.Mys, "@Unit", "?") & ")"
            Else
                Where = " HAVING ((tblVoltechRunID.ATUnitID=" & If(DatenBank.Mys, "@Unit", "?") & ")"
            End If
            Werte.Add(New String() {"@Unit", Mtrafo.R.F.Unit})
            selF = selF & " ,tblVoltechRunID.ATUnitID"
        End If
        If Mtrafo.R.F.Oper > "" Then
            If Where > "" Then
                Where = Where & " AND (tblVoltechRunID.OperatorID =" & If(DatenBank.Mys, "@Oper", "?") & ")"
            Else
                Where = "  HAVING ((tblVoltechRunID.OperatorID =" & If(DatenBank.Mys, "@Oper", "?") & ")"
            End If
            Werte.Add(New String() {"@Oper", Mtrafo.R.F.Oper})
            selF = selF & " ,tblVoltechRunID.OperatorID"
        End If
        If Where > "" Then
            Where = Where & ")  ORDER BY tblVoltechRunID.OperatorID;"
        Else
            Where = Where & " ORDER BY tblVoltechRunID.OperatorID;"
        End If
        SQL = "Select " & selF
        SQL &= " FROM tblVoltechRunID GROUP BY "
        SQL &= selF & Where

        If DatenBank.Mys Then
            ' The adapter type follows DatenBank.Mys, the same flag that chose the placeholder
            ' style above.
            DatenBank.DAprüfer = New MySqlDataAdapter(SQL, DatenBank.CONNSTRING)
        Else
            DatenBank.DAprüfer = New OleDbDataAdapter(SQL, DatenBank.CONNSTRING)
        End If
        ' Parameters go in the order Part, Batch, Unit, Oper, the order of the placeholders in the
        ' text. OleDb binds ? by position, so both orders must stay the same.
        For Each Wert As String() In Werte
            DatenBank.DAprüfer.SelectCommand.Parameters.AddWithValue(Wert(0), Wert(1))
        Next
        DatenBank.BsPrüfer = New BindingSource
        ' Fill adds rows to an existing table, so the old rows are cleared first. Any error here,
        ' such as no table yet, is ignored.
        Try
            DatenBank.DTPrüfer.Clear()
        Catch ex As Exception
        End Try
        DatenBank.DAprüfer.Fill(DatenBank.DS, "Prüfer")
        DatenBank.DTPrüfer = DatenBank.DS.Tables("Prüfer")
        DatenBank.BsPrüfer.DataSource = DatenBank.DTPrüfer
        CBPrüfer.Items.Clear()
        ' Null and empty operator IDs are left out of the list.
        For i = 0 To DatenBank.BsPrüfer.Count - 1
            If Not IsDBNull(DatenBank.BsPrüfer.Item(i).Item("OperatorID")) Then
                If DatenBank.BsPrüfer.Item(i).Item("OperatorID") > "" Then
                    CBPrüfer.Items.Add(DatenBank.BsPrüfer.Item(i).Item("OperatorID"))
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Refills the unit, operator, part and batch boxes for the current filters, then rebuilds
    ''' FString and FWerte from the same filter values.
    ''' </summary>
    Private Sub cbFüllen(ByVal sender As Object)
        Cursor.Current = Cursors.WaitCursor
        CBGerätFüllen()
        CBGerät.Refresh()
        CBPrüferfüllen()
        CBPrüfer.Refresh()
        CBTeilfüllen()
        CBTeil.Refresh()
        CBAuftragfüllen()

        Try
            DatenBank.DTRun.Clear()
        Catch ex As Exception
        End Try
        ' The Unit block starts the clause: it clears FWerte and sets FString afresh, and the
        ' Part, Batch and Oper blocks append to it.
        If Not IsNothing(Mtrafo.R.F.Unit) Then
            FWerte.Clear()
            If Mtrafo.R.F.Unit <> "" Then
                FString = "ATUnitID = " & SqlParam(FWerte, Mtrafo.R.F.Unit) & " and"
            Else
                FString = ""
            End If
        End If
        If Not IsNothing(Mtrafo.R.F.Part) Then
            If Mtrafo.R.F.Part <> "" Then
                ' Only the part value is trimmed here. The others are already trimmed by their
                ' selection handlers.
                FString = FString & " PartID = " & SqlParam(FWerte, Mtrafo.R.F.Part.Trim) & " and"
            End If
        End If
        If Not IsNothing(Mtrafo.R.F.Batch) Then
            If Mtrafo.R.F.Batch <> "" Then
                FString = FString & " BatchID = " & SqlParam(FWerte, Mtrafo.R.F.Batch) & " and"
            End If
        End If
        If Not IsNothing(Mtrafo.R.F.Oper) Then
            If Mtrafo.R.F.Oper <> "" Then
                FString = FString & " OperatorID = " & SqlParam(FWerte, Mtrafo.R.F.Oper) & " and"
            End If
        End If
        ' This strips the trailing "and". For example, Unit and Part on MySQL give "ATUnitID =
        ' @p1 and PartID = @p2 and", which becomes "ATUnitID = @p1 and PartID = @p2 ". FWerte
        ' holds their values for BTZuweis_Click.
        If Microsoft.VisualBasic.Right(FString, 3) = "and" Then FString = FString.Substring(0, FString.Length - 3)

    End Sub

    Private Sub TSBEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBEnde.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' After the connection dialog, the active configuration's connection string is shown and used,
    ''' and the database is reopened. All filters and the user are then emptied, so IDs from the old
    ''' source do not filter the new one.
    ''' </summary>
    Private Sub TSBQuelle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBQuelle.Click
        Mtrafo.vbzkAuto = False

        FRVerbindung.ShowDialog()
        TBDB.Text = Mtrafo.ConStr(Mtrafo.g.AktKonf)
        DatenBank.CONNSTRING = Mtrafo.ConStr(Mtrafo.g.AktKonf)
        DatenBank.DBauf()
        Mtrafo.R.F.Unit = ""
        Mtrafo.R.F.Batch = ""
        Mtrafo.R.F.Oper = ""
        Mtrafo.R.F.Part = ""
        Mtrafo.g.Benutzer = ""
        cbFüllen(sender)

    End Sub
    Private Sub CBGerät_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBGerät.SelectedIndexChanged
        Dim Unit As String
        Dim Fun As Integer
        Dim ZR() As String

        ' The shown text is looked up in UnitAnzeige. The same index picks the ID from UnitATID
        ' and the type entry from UnitTypID, so the three arrays must stay parallel.
        Unit = sender.text.trim
        Fun = Array.IndexOf(UnitAnzeige, Unit, 0)
        If Fun >= 0 Then
            Mtrafo.R.F.Unit = UnitATID(Fun)
            Mtrafo.g.AtUnitID = Mtrafo.R.F.Unit
            ' UnitTypID entries must have at least two ";" parts, for example "T;5" gives UnitTyp "T"
            ' and UnitID "5".
            ZR = UnitTypID(Fun).Split(";")
            Mtrafo.g.UnitID = ZR(1)
            Mtrafo.g.UnitTyp = ZR(0)
            LBUnit.Text = "Unit=" + UnitAnzeige(Fun)
            LBUnit.BackColor = System.Drawing.Color.LightGreen
        Else
            ' A name not found in UnitAnzeige clears the unit filter.
            Mtrafo.R.F.Unit = ""
            Mtrafo.g.AtUnitID = Mtrafo.R.F.Unit
            ' This fallback reads UnitTypID(0), so the array needs at least one entry.
            Mtrafo.g.UnitName = UnitTypID(0)
        End If

        cbFüllen(sender)

    End Sub
    ''' <summary>
    ''' Stores the chosen part as both the filter and the global part ID, marks the label green and
    ''' refills the boxes.
    ''' </summary>
    Private Sub CBTeil_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBTeil.SelectedIndexChanged
        Mtrafo.R.F.Part = sender.text.trim
        Mtrafo.g.PartID = Mtrafo.R.F.Part
        LBPart.Text = "Part=" + Mtrafo.R.F.Part
        LBPart.BackColor = System.Drawing.Color.LightGreen
        cbFüllen(sender)
    End Sub
    ''' <summary>
    ''' Same steps for the batch, which is stored in Mtrafo.g.BatchID.
    ''' </summary>
    Private Sub CBAuftrag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBAuftrag.SelectedIndexChanged
        Mtrafo.R.F.Batch = sender.text.trim
        Mtrafo.g.BatchID = Mtrafo.R.F.Batch
        LBbatch.Text = "Batch= " & Mtrafo.g.BatchID
        LBbatch.BackColor = System.Drawing.Color.LightGreen
        cbFüllen(sender)
    End Sub
    Private Sub CBPrüfer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBPrüfer.SelectedIndexChanged
        'prüfer_SelectedIndexChanged
        Mtrafo.R.F.Oper = sender.text.trim
        ' The operator filter doubles as the current user name.
        Mtrafo.g.Benutzer = Mtrafo.R.F.Oper
        LBOper.Text = "Operator=" & Mtrafo.g.Benutzer
        LBOper.BackColor = System.Drawing.Color.LightGreen
        cbFüllen(sender)
    End Sub

    ''' <summary>
    ''' Clears the unit filter. Unlike the other clear buttons, it refills before changing the
    ''' label.
    ''' </summary>
    Private Sub BTgerät_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTgerät.Click
        Mtrafo.R.F.Unit = ""
        Mtrafo.g.AtUnitID = Mtrafo.R.F.Unit
        cbFüllen(sender)
        LBUnit.Text = "Unit ="
        LBUnit.BackColor = System.Drawing.Color.LightCoral

    End Sub
    ''' <summary>
    ''' Clears only the part filter. Mtrafo.g.PartID keeps its last value.
    ''' </summary>
    Private Sub Btteil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btteil.Click
        Mtrafo.R.F.Part = ""
        LBPart.Text = "Part ="
        LBPart.BackColor = System.Drawing.Color.LightCoral
        cbFüllen(sender)
    End Sub
    ''' <summary>
    ''' Clears only the batch filter. Mtrafo.g.BatchID keeps its last value.
    ''' </summary>
    Private Sub BtAuftrag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAuftrag.Click
        Mtrafo.R.F.Batch = ""
        LBbatch.Text = "Batch ="
        LBbatch.BackColor = System.Drawing.Color.LightCoral
        cbFüllen(sender)
    End Sub
    ''' <summary>
    ''' Clears only the operator filter. Mtrafo.g.Benutzer keeps its last value.
    ''' </summary>
    Private Sub BtPrüfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrüfer.Click
        Mtrafo.R.F.Oper = ""
        LBOper.Text = "Operator ="
        LBOper.BackColor = System.Drawing.Color.LightCoral
        cbFüllen(sender)
    End Sub

End Class
