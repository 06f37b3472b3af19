' Stands in for ADODB (ActiveX Data Objects): Connection and Recordset hand on to MySql.Data.
' The ADO-only keys Provider and Driver are dropped from the connection string.

Namespace ADODB

    Public Class Connection
        Public Property ConnectionString As String = ""
        Friend Con As MySqlConnection

        Public Sub Open(Optional ByVal ConnectionString As String = Nothing)
            If ConnectionString IsNot Nothing Then Me.ConnectionString = ConnectionString
            Con = New MySqlConnection(MySqlString(Me.ConnectionString))
            Con.Open()
        End Sub

        Public Sub Close()
            If Con IsNot Nothing Then Con.Close()
            Con = Nothing
        End Sub

        ''' <summary>
        ''' This returns nothing, where ADO's Connection.Execute returns a Recordset. Open must have
        ''' been called first, because the command runs on Con.
        ''' </summary>
        Public Sub Execute(ByVal CommandText As String)
            Using c As New MySqlCommand(CommandText, Con)
                c.ExecuteNonQuery()
            End Using
        End Sub

        Friend Shared Function MySqlString(ByVal s As String) As String
            Dim b As New System.Data.Common.DbConnectionStringBuilder
            b.ConnectionString = s
            b.Remove("Provider")
            b.Remove("Driver")
            Return b.ConnectionString
        End Function
    End Class

    Public Class Field
        Private ReadOnly Rs As Recordset
        Public ReadOnly Property Name As String

        Friend Sub New(ByVal Rs As Recordset, ByVal Name As String)
            Me.Rs = Rs
            Me.Name = Name
        End Sub

        Public Property Value As Object
            Get
                Return Rs.CurrentRow()(Name)
            End Get
            Set(value As Object)
                ' A field given as value stands for its value, as in ADO.
                If TypeOf value Is Field Then value = CType(value, Field).Value
                Rs.CurrentRow()(Name) = If(value, DBNull.Value)
            End Set
        End Property
    End Class

    Public Class Recordset
        Private Table As System.Data.DataTable
        Private Adapter As MySqlDataAdapter
        Private Rows As New List(Of System.Data.DataRow)
        Private Pos As Integer
        Private NewRow As System.Data.DataRow
        Private _Filter As String = ""

        ' Source is a table name or a SELECT statement; cursor and lock types are taken as given.
        Public Sub Open(ByVal Source As String, ByVal ActiveConnection As Object, Optional ByVal CursorType As Integer = -1, Optional ByVal LockType As Integer = -1)
            ' CursorType and LockType are ignored, so Update can save changes to any recordset. In
            ' ADO the default read-only lock makes Update fail.
            Dim con As MySqlConnection
            If TypeOf ActiveConnection Is Connection Then
                con = CType(ActiveConnection, Connection).Con
            Else
                con = New MySqlConnection(Connection.MySqlString(CStr(ActiveConnection)))
            End If
            If Not Source.Trim.StartsWith("select", StringComparison.OrdinalIgnoreCase) Then Source = "SELECT * FROM " & Source
            Adapter = New MySqlDataAdapter(Source, con)
            Dim cb As New MySqlCommandBuilder(Adapter)
            Table = New System.Data.DataTable
            Adapter.Fill(Table)
            NewRow = Nothing
            ApplyFilter()
        End Sub

        ' A filter set before Open applies once the recordset is open.
        Public Property Filter As Object
            Get
                Return _Filter
            End Get
            Set(value As Object)
                _Filter = If(value Is Nothing, "", CStr(value))
                If Table IsNot Nothing Then ApplyFilter()
            End Set
        End Property

        Private Sub ApplyFilter()
            Rows.Clear()
            If _Filter = "" Or _Filter = "0" Then
                For Each r As System.Data.DataRow In Table.Rows
                    Rows.Add(r)
                Next
            Else
                Rows.AddRange(Table.Select(_Filter))
            End If
            Pos = 0
        End Sub

        ' Searches from the current record on; without a match the recordset stands at EOF.
        Public Sub Find(ByVal Criteria As String)
            Dim hits As New HashSet(Of System.Data.DataRow)(Table.Select(Criteria))
            Do While Pos < Rows.Count AndAlso Not hits.Contains(Rows(Pos))
                Pos += 1
            Loop
        End Sub

        Public ReadOnly Property EOF As Boolean
            Get
                Return NewRow Is Nothing And Pos >= Rows.Count
            End Get
        End Property

        Public Sub AddNew()
            NewRow = Table.NewRow
        End Sub

        ''' <summary>
        ''' Only a column name is accepted here, while ADO's Fields also takes a zero-based index.
        ''' The name is matched without regard to case, and the Field keeps the column's own
        ''' spelling.
        ''' </summary>
        Public ReadOnly Property Fields(ByVal Name As String) As Field
            Get
                If Not Table.Columns.Contains(Name) Then Throw New ArgumentException("Item cannot be found in the collection: " & Name)
                Return New Field(Me, Table.Columns(Name).ColumnName)
            End Get
        End Property

        Friend Function CurrentRow() As System.Data.DataRow
            If NewRow IsNot Nothing Then Return NewRow
            If Pos >= Rows.Count Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Return Rows(Pos)
        End Function

        ' Writes the new or changed record to the database.
        Public Sub Update()
            If NewRow IsNot Nothing Then
                Table.Rows.Add(NewRow)
                Rows.Add(NewRow)
                Pos = Rows.Count - 1
                NewRow = Nothing
            End If
            Adapter.Update(Table)
        End Sub

        Public Sub Close()
            Table = Nothing
            Adapter = Nothing
            Rows.Clear()
            NewRow = Nothing
        End Sub
    End Class

End Namespace
