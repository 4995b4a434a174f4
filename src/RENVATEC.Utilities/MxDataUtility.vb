Imports Brinofen.Common.Data

Namespace Global.RENVATEC.Utilities

    ''' <summary>
    ''' Reads typed values out of readers, dictionaries, rows and XML attributes (see DataHelper).
    ''' </summary>
    Public Class MxDataUtility
        Inherits DataHelper

        ''' <summary>
        ''' As TryGetValueFromReader, for a reader whose schema table has already been read: a column that the schema
        ''' lacks gives the default.
        ''' </summary>
        Public Overloads Shared Function TryGetValueFromReader(Of T)(ByVal schemaTable As DataTable, ByVal reader As IDataReader, ByVal name As String, ByVal defaultValue As T) As T
            If schemaTable IsNot Nothing AndAlso schemaTable.Columns.Contains("ColumnName") AndAlso _
               Not schemaTable.Rows.Cast(Of DataRow)().Any(Function(r) String.Equals(CStr(r("ColumnName")), name, StringComparison.OrdinalIgnoreCase)) Then
                Return defaultValue
            End If
            Return DataHelper.TryGetValueFromReader(Of T)(reader, name, defaultValue)
        End Function

    End Class

End Namespace
