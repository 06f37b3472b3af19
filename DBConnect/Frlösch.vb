' Lets the user pick a device from DatenBank.DTUnit, lists the distinct part and batch pairs
' stored for it in tblVoltechRunID, and deletes stored Voltech data for the whole device, for the
' focused row's batch, or for the focused row's part. Loading fills the combo box and a parallel
' array of ATUnitIDs, then opens the one connection every command reuses. Selecting a device
' stores its ATUnitID in Gerät, and each delete handler reads that value. Each delete removes the
' joined result rows first and the run rows second.
Imports System.Data.OleDb

Public Class Frlösch
    ''' <summary>
    ''' Holds each DTUnit row's ATUnitID at the same index as its combo box entry, so SelectedIndex
    ''' maps straight back to the ID.
    ''' </summary>
    Dim geraetnr(100) As String
    ''' <summary>
    ''' ATUnitID of the last selected device, which is Nothing until the user picks one.
    ''' </summary>
    Dim Gerät As String
    ''' <summary>
    ''' Opened on load and shared by every command until TSBEnde or the closing form closes it.
    ''' </summary>
    Dim con As OleDb.OleDbConnection
    Private Sub Frlösch_Load(sender As Object, e As EventArgs) Handles Me.Load

        LV1.Items.Clear()
        ComboBox1.Items.Clear()  ' Geräte
        For i As Integer = 0 To DatenBank.DTUnit.Rows.Count - 1 Step 1
            geraetnr(i) = DatenBank.DTUnit.Rows(i).Item("ATUnitID")
            ComboBox1.Items.Add(DatenBank.DTUnit.Rows(i).Item("UNITTYPE") & " " & DatenBank.DTUnit.Rows(i).Item("UNITID"))
        Next

        ' The connection opens after the lists are filled, and every handler below assumes it is
        ' still open.
        con = New System.Data.OleDb.OleDbConnection
        con.ConnectionString = DatenBank.CONNSTRING
        con.Open()
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

        ' SelectedIndex is -1 when nothing is chosen, so no query runs then.
        If ComboBox1.SelectedIndex > -1 Then
            Dim reader As OleDb.OleDbDataReader
            Dim command As OleDb.OleDbCommand = New OleDb.OleDbCommand
            ' Wenn Gerät ausgewählt 
            Gerät = geraetnr(ComboBox1.SelectedIndex)
            command.Connection = con
            ' OleDb binds parameters by position and ignores the name, so this value fills the
            ' single ? below.
            command.Parameters.AddWithValue("@ATUnitID", Gerät)
            Dim strSQL As String
            strSQL = "SELECT tblVoltechRunID.PartID, tblVoltechRunID.BatchID, tblVoltechRunID.ATUnitID "
            ' GROUP BY over all three columns returns each PartID/BatchID pair once, so five runs
            ' of one part in one batch give one list row.
            strSQL = strSQL + " FROM tblVoltechRunID WHERE tblVoltechRunID.ATUnitID = ? GROUP BY tblVoltechRunID.PartID, tblVoltechRunID.BatchID, tblVoltechRunID.ATUnitID;"
            command.CommandText = strSQL
            reader = command.ExecuteReader
            LV1.Items.Clear()
            Dim i As Integer = 0
            Do While reader.Read
                ' The item text is PartID, subitem 1 is BatchID and subitem 2 is ATUnitID, and the
                ' delete handlers read the focused row at these positions.
                LV1.Items.Add(reader.Item("Partid"))
                LV1.Items(i).SubItems.Add(reader.Item("Batchid"))
                LV1.Items(i).SubItems.Add(reader.Item("ATUnitid"))
                i = i + 1
            Loop
            reader.Close()
            reader = Nothing
            command = Nothing
        End If

    End Sub
    Private Sub TSBEnde_Click(sender As Object, e As EventArgs) Handles TSBEnde.Click
        ' Setting con to Nothing keeps FormClosed from closing it a second time.
        con.Close()
        con = Nothing
        Me.Close()
    End Sub
    Private Sub Frlösch_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If con IsNot Nothing Then con.Close()
    End Sub

    Private Sub TSBAlleDatenDesGerätes_Click(sender As Object, e As EventArgs) Handles TSBAlleDatenDesGerätes.Click
        Dim strSQL As String
        Dim command As OleDb.OleDbCommand = New OleDb.OleDbCommand
        command.Connection = con
        ' An empty string is bound when no device has been chosen yet, so the parameter always has
        ' a value.
        command.Parameters.AddWithValue("@ATUnitID", If(Gerät, String.Empty))
        ' Result rows are deleted first because they are found only through the join to their run
        ' rows. If the run rows went first, this statement would match nothing.
        strSQL = "DELETE tblVoltechResults.* From tblVoltechResults INNER Join tblVoltechRunID On tblVoltechResults.RunID = tblVoltechRunID.RunID"
        strSQL = strSQL + " Where ((tblVoltechRunID.ATUnitID) = ?);"
        command.CommandText = strSQL
        command.ExecuteNonQuery()
        strSQL = "DELETE From tblVoltechRUNID "
        strSQL = strSQL + " Where ((tblVoltechRunID.ATUnitID) = ?);"
        ' The parameter collection is kept, so the same ATUnitID fills the ? of the second
        ' statement.
        command.CommandText = strSQL
        command.ExecuteNonQuery()
        command = Nothing
    End Sub

    Private Sub TSBAlleDatenDesAuftrags_Click(sender As Object, e As EventArgs) Handles TSBAlleDatenDesAuftrags.Click
        Dim strSQL As String
        Dim Auftrag As String
        Dim command As OleDb.OleDbCommand = New OleDb.OleDbCommand
        If LV1.FocusedItem Is Nothing Then Exit Sub
        Auftrag = LV1.FocusedItem.SubItems(1).Text
        command.Connection = con
        command.Parameters.AddWithValue("@ATUnitID", Gerät)
        ' The order of adding matches the placeholders, with the device first and the batch
        ' second.
        command.Parameters.AddWithValue("@BatchID", Auftrag)
        strSQL = "DELETE tblVoltechResults.* From tblVoltechResults INNER Join tblVoltechRunID On tblVoltechResults.RunID = tblVoltechRunID.RunID"
        strSQL = strSQL + " Where ((tblVoltechRunID.ATUnitID = ?) and (tblvoltechrunID.Batchid = ?));"
        command.CommandText = strSQL
        command.ExecuteNonQuery()
        strSQL = "DELETE From tblVoltechRUNID "
        strSQL = strSQL + " Where ((tblVoltechRunID.ATUnitID = ?) and (tblvoltechrunID.Batchid = ?));"
        command.CommandText = strSQL
        command.ExecuteNonQuery()
        command = Nothing
    End Sub

    Private Sub TSBAlleteil_Click(sender As Object, e As EventArgs) Handles TSBAlleteil.Click
        Dim strSQL As String
        Dim Teil As String
        Dim command As OleDb.OleDbCommand = New OleDb.OleDbCommand
        If LV1.FocusedItem Is Nothing Then Exit Sub
        ' FocusedItem.Text is the PartID column of the list.
        Teil = LV1.FocusedItem.Text
        command.Connection = con
        command.Parameters.AddWithValue("@ATUnitID", If(Gerät, String.Empty))
        command.Parameters.AddWithValue("@PartID", Teil)
        strSQL = "DELETE tblVoltechResults.* From tblVoltechResults INNER Join tblVoltechRunID On tblVoltechResults.RunID = tblVoltechRunID.RunID"
        strSQL = strSQL + " Where ((tblVoltechRunID.ATUnitID = ? ) and (tblvoltechrunID.PartID = ? ));"
        command.CommandText = strSQL
        command.ExecuteNonQuery()
        strSQL = "DELETE From tblVoltechRUNID "
        strSQL = strSQL + " Where (((tblVoltechRunID.ATUnitID) = ?) and (tblvoltechrunID.PartID = ? ));"

        command.CommandText = strSQL
        command.ExecuteNonQuery()
        command = Nothing
    End Sub
End Class
