Option Compare Text

Imports System.Data.OleDb

''' <summary>
''' Conjunto de datos de TAROT.mdb: las tiradas predefinidas y la baraja por defecto, con los
''' nombres de tabla y de columna a los que se enlazan los formularios.
''' </summary>
Public Class TAROTDataSet
    Inherits DataSet

    Public ReadOnly TCRUZ_CELTA As DataTable = AddTable("TCRUZ CELTA", "POSICION", GetType(Integer), "REPRESENTA", GetType(String), "EXPLICACION", GetType(String), "Y", GetType(Short), "X", GetType(Short))
    Public ReadOnly TCELESTE As DataTable = AddTable("TCELESTE", "POSICION", GetType(Integer), "REPRESENTA", GetType(String), "EXPLICACION", GetType(String), "Y", GetType(Short), "X", GetType(Short))
    Public ReadOnly CLUDUS_TRIUMPHORUM As DataTable = AddTable("CLUDUS TRIUMPHORUM", "ID", GetType(Integer), "ARCANO", GetType(String), "SIGNIFICADO", GetType(String), "IMAGEN", GetType(Byte()))

    ' Each pair of arguments is a column name and its type; the first column is the key.
    Private Function AddTable(ByVal TableName As String, ByVal ParamArray Columns() As Object) As DataTable
        Dim Table As DataTable = Tables.Add(TableName)
        For I As Integer = 0 To Columns.Length - 1 Step 2
            Table.Columns.Add(Columns(I), Columns(I + 1))
        Next
        Table.PrimaryKey = New DataColumn() {Table.Columns(0)}
        Return Table
    End Function

End Class

Namespace TAROTDataSetTableAdapters

    ''' <summary>
    ''' Fills a table of TAROTDataSet with the rows of the table of the same name in the database of
    ''' the current language.
    ''' </summary>
    Public MustInherit Class TarotTableAdapter
        Inherits System.ComponentModel.Component

        Public Property ClearBeforeFill As Boolean = True

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            If ClearBeforeFill Then dataTable.Clear()
            Using Adapter As New OleDbDataAdapter("SELECT * FROM [" & dataTable.TableName & "]", Language.LastConnectionString)
                Return Adapter.Fill(dataTable)
            End Using
        End Function

    End Class

    Public Class TCRUZ_CELTATableAdapter
        Inherits TarotTableAdapter
    End Class

    Public Class TCELESTETableAdapter
        Inherits TarotTableAdapter
    End Class

    Public Class CLUDUS_TRIUMPHORUMTableAdapter
        Inherits TarotTableAdapter
    End Class

    Public Class CDALITableAdapter
        Inherits TarotTableAdapter
    End Class

    ''' <summary>
    ''' Holds the adapters of the data set and the options of an update.
    ''' </summary>
    Public Class TableAdapterManager
        Inherits System.ComponentModel.Component

        Public Enum UpdateOrderOption
            InsertUpdateDelete = 0
            UpdateInsertDelete = 1
        End Enum

        Public Property UpdateOrder As UpdateOrderOption
        Public Property BackupDataSetBeforeUpdate As Boolean
        Public Property Connection As OleDbConnection
        Public Property TCRUZ_CELTATableAdapter As TCRUZ_CELTATableAdapter
        Public Property TCELESTETableAdapter As TCELESTETableAdapter
        Public Property CLUDUS_TRIUMPHORUMTableAdapter As CLUDUS_TRIUMPHORUMTableAdapter
        Public Property CDALITableAdapter As CDALITableAdapter

    End Class

End Namespace
