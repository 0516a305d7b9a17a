' Stand-in for the document-management host's API: the vault's scripting objects, with the
' vault's tables kept in a SQLite database file. Booleans are stored as 0 and 1 and read back as
' Boolean, as the host's bool columns are.
Imports Mono.Data.Sqlite

Namespace InnoCielo.Meridian.Scripting

    Public Class BCSVault
        Private ReadOnly m_connection As SqliteConnection

        Public Sub New(ByVal databaseFile As String)
            m_connection = New SqliteConnection("Data Source=" & databaseFile)
            m_connection.Open()
        End Sub

        ''' <summary>Throws ArgumentException when the table does not exist.</summary>
        Public Function Table(ByVal name As String) As BCSTable
            If Not TableExists(name) Then
                Throw New ArgumentException("Table '" & name & "' does not exist.", "name")
            End If
            Return New BCSTable(Me, name)
        End Function

        Public Sub ExecSQL(ByVal context As String, ByVal sql As String, ByVal params As Object)
            Execute(sql, AsArray(params))
        End Sub

        Friend Function TableExists(ByVal name As String) As Boolean
            Return Query("SELECT name FROM sqlite_master WHERE type='table' AND name=?", {name}).Count > 0
        End Function

        ''' <summary>The table's column names in table order.</summary>
        Friend Function ColumnNames(ByVal name As String) As List(Of String)
            Return Query("PRAGMA table_info(" & Quote(name) & ")", {}).Select(Function(r) CStr(r(1))).ToList()
        End Function

        Friend Sub Execute(ByVal sql As String, ByVal params As Object())
            Try
                Using cmd As SqliteCommand = Command(sql, params)
                    cmd.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Throw New MeridianException(ex.Message, ex)
            End Try
        End Sub

        Friend Function Query(ByVal sql As String, ByVal params As Object()) As List(Of Object())
            Dim rows As New List(Of Object())
            Try
                Using cmd As SqliteCommand = Command(sql, params), reader As SqliteDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        Dim row(reader.FieldCount - 1) As Object
                        reader.GetValues(row)
                        rows.Add(row)
                    End While
                End Using
            Catch ex As SqliteException
                Throw New MeridianException(ex.Message, ex)
            End Try
            Return rows
        End Function

        Private Function Command(ByVal sql As String, ByVal params As Object()) As SqliteCommand
            Dim cmd As New SqliteCommand(sql, m_connection)
            For Each value As Object In params
                cmd.Parameters.Add(New SqliteParameter() With {.Value = If(value, DBNull.Value)})
            Next
            Return cmd
        End Function

        ''' <summary>Nothing gives no items, an array its items, anything else one item.</summary>
        Friend Shared Function AsArray(ByVal value As Object) As Object()
            If value Is Nothing Then Return New Object() {}
            If TypeOf value Is Array Then Return CType(value, Array).Cast(Of Object)().ToArray()
            Return New Object() {value}
        End Function

        ''' <summary>A table or field name, bracket-quoted or not, quoted for SQLite.</summary>
        Friend Shared Function Quote(ByVal name As Object) As String
            Return "[" & CStr(name).Trim("["c, "]"c) & "]"
        End Function
    End Class

    Public Class BCSMetadata
        Public ReadOnly Property Vault As BCSVault

        Public Sub New(ByVal vault As BCSVault)
            Me.Vault = vault
        End Sub

        ''' <summary>The table is created in the database when its columns are first set.</summary>
        Public Function NewTable(ByVal name As String) As BCSTable
            Return New BCSTable(Vault, name)
        End Function
    End Class

    Public Class BCSQuery
        Protected ReadOnly Vault As BCSVault
        Protected ReadOnly Name As String

        Friend Sub New(ByVal vault As BCSVault, ByVal name As String)
            Me.Vault = vault
            Me.Name = name
        End Sub

        ''' <summary>
        ''' Object(column, row) of the rows whose fields equal the values (joined with AND); all
        ''' columns in table order when none are named.
        ''' </summary>
        Public Function GetValues(Optional ByVal fields As Object = Nothing, Optional ByVal values As Object = Nothing, Optional ByVal columns As Object = Nothing) As Object(,)
            Dim cols As Object() = If(columns Is Nothing, Vault.ColumnNames(Name).ToArray(), BCSVault.AsArray(columns))
            Dim rows As List(Of Object()) = Vault.Query("SELECT " & String.Join(", ", cols.Select(AddressOf BCSVault.Quote)) & " FROM " & BCSVault.Quote(Name) & Where(fields), BCSVault.AsArray(values))
            Dim out(cols.Length - 1, rows.Count - 1) As Object
            For r As Integer = 0 To rows.Count - 1
                For c As Integer = 0 To cols.Length - 1
                    out(c, r) = rows(r)(c)
                Next
            Next
            Return out
        End Function

        Protected Shared Function Where(ByVal fields As Object) As String
            Dim names As Object() = BCSVault.AsArray(fields)
            If names.Length = 0 Then Return ""
            Return " WHERE " & String.Join(" AND ", names.Select(Function(f) BCSVault.Quote(f) & "=?"))
        End Function
    End Class

    Public Class BCSTable
        Inherits BCSQuery

        Friend Sub New(ByVal vault As BCSVault, ByVal name As String)
            MyBase.New(vault, name)
        End Sub

        ''' <summary>
        ''' defs(3, n): name, ADO type code (202 text, 7 date, 11 bool, 3 number), length, attributes
        ''' (2 nullable, 0 NOT NULL with the type's empty default). Creates the table or adds the
        ''' columns it lacks.
        ''' </summary>
        Public Sub AlterColumns(ByVal unused As Object, ByVal defs As Object(,))
            Dim present As List(Of String) = Vault.ColumnNames(Name)
            Dim toAdd As New List(Of String)
            For i As Integer = 0 To defs.GetUpperBound(1)
                If Not present.Contains(CStr(defs(0, i)), StringComparer.OrdinalIgnoreCase) Then
                    toAdd.Add(ColumnDefinition(defs(0, i), CInt(defs(1, i)), CInt(defs(3, i))))
                End If
            Next
            If present.Count = 0 Then
                Vault.Execute("CREATE TABLE " & BCSVault.Quote(Name) & " (" & String.Join(", ", toAdd) & ")", {})
            Else
                For Each column As String In toAdd
                    Vault.Execute("ALTER TABLE " & BCSVault.Quote(Name) & " ADD COLUMN " & column, {})
                Next
            End If
        End Sub

        Private Shared Function ColumnDefinition(ByVal name As Object, ByVal adoType As Integer, ByVal attributes As Integer) As String
            Dim sqlType As String = "TEXT"
            Dim empty As String = "''"
            Select Case adoType
                Case 7
                    sqlType = "DATETIME"
                    empty = "'0001-01-01 00:00:00'"
                Case 11
                    sqlType = "BOOLEAN"
                    empty = "0"
                Case 3
                    sqlType = "INTEGER"
                    empty = "0"
            End Select
            If attributes = 2 Then Return BCSVault.Quote(name) & " " & sqlType
            Return BCSVault.Quote(name) & " " & sqlType & " NOT NULL DEFAULT " & empty
        End Function

        Public Sub AddValues(ByVal fields As Object, ByVal values As Object)
            Dim names As Object() = BCSVault.AsArray(fields)
            Vault.Execute("INSERT INTO " & BCSVault.Quote(Name) & " (" & String.Join(", ", names.Select(AddressOf BCSVault.Quote)) & ") VALUES (" & String.Join(", ", names.Select(Function(f) "?")) & ")", BCSVault.AsArray(values))
        End Sub

        Public Sub UpdateValues(ByVal whereFields As Object, ByVal whereValues As Object, ByVal fields As Object, ByVal values As Object)
            Vault.Execute(SetClause(fields) & Where(whereFields), BCSVault.AsArray(values).Concat(BCSVault.AsArray(whereValues)).ToArray())
        End Sub

        ''' <summary>condition is SQL with a ? for each of params.</summary>
        Public Sub Update(ByVal condition As String, ByVal params As Object, ByVal fields As Object, ByVal values As Object)
            Vault.Execute(SetClause(fields) & " WHERE " & condition, BCSVault.AsArray(values).Concat(BCSVault.AsArray(params)).ToArray())
        End Sub

        Public Sub DeleteValues(ByVal fields As Object, ByVal values As Object)
            Vault.Execute("DELETE FROM " & BCSVault.Quote(Name) & Where(fields), BCSVault.AsArray(values))
        End Sub

        Public Sub Clean()
            Vault.Execute("DELETE FROM " & BCSVault.Quote(Name), {})
        End Sub

        Private Function SetClause(ByVal fields As Object) As String
            Return "UPDATE " & BCSVault.Quote(Name) & " SET " & String.Join(", ", BCSVault.AsArray(fields).Select(Function(f) BCSVault.Quote(f) & "=?"))
        End Function
    End Class

End Namespace
