Partial Public Class dsComponentMstr

    Partial Public Class ComponentsMstrDataTable

        ''' <summary>Takes the name and settings of a table read from XML (ReadXmlSerializable).</summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            ' The source table must belong to a DataSet, since its values are compared with that
            ' DataSet's values.
            MyBase.New
            Me.TableName = table.TableName
            ' Case sensitivity, locale and namespace are copied only where the source table
            ' differs from its DataSet; otherwise this table keeps its own values.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then Me.CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then Me.Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

    End Class

End Class
