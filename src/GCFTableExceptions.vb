''' <summary>A GCF table does not exist in the vault.</summary>
Public Class GCFTableNotDefinedException
    Inherits ApplicationException

    Public ReadOnly TableName As String

    Public Sub New(ByVal tableName As String)
        MyBase.New(String.Format(My.Resources.GCFConfigurationResources.TABLE_NOT_EXIST, tableName))
        Me.TableName = tableName
    End Sub
End Class

''' <summary>Access to a GCF table was denied.</summary>
Public Class GCFTableAccessDeniedException
    Inherits ApplicationException

    Public ReadOnly TableName As String

    Public Sub New(ByVal tableName As String)
        MyBase.New("Access to table '" & tableName & "' is denied.")
        Me.TableName = tableName
    End Sub
End Class
