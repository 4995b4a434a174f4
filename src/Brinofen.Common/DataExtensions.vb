Imports System.Runtime.CompilerServices
Imports Brinofen.Common.Data

Namespace Global.Brinofen.Common.Domain

    ''' <summary>
    ''' The DataHelper readers as extension methods of the reader, the dictionary and the row.
    ''' </summary>
    Public Module DataExtensions

        ''' <summary>
        ''' Each extension only forwards to the DataHelper method of the same name. A missing key, a
        ''' DBNull or a value that fails to convert therefore returns defaultValue there.
        ''' </summary>
        <Extension()> _
        Public Function TryGetValueFromDictionary(Of T)(ByVal dictionary As IDictionary, ByVal key As String, ByVal defaultValue As T) As T
            Return DataHelper.TryGetValueFromDictionary(Of T)(dictionary, key, defaultValue)
        End Function

        ''' <summary>
        ''' Lets callers write reader.TryGetValueFromReader(Of T)(name, default). A Nothing reader
        ''' returns the default rather than throwing.
        ''' </summary>
        <Extension()> _
        Public Function TryGetValueFromReader(Of T)(ByVal reader As IDataReader, ByVal name As String, ByVal defaultValue As T) As T
            Return DataHelper.TryGetValueFromReader(Of T)(reader, name, defaultValue)
        End Function

        ''' <summary>
        ''' The column name must be one that the row's table holds; otherwise the default comes
        ''' back.
        ''' </summary>
        <Extension()> _
        Public Function TryGetValueFromRow(Of T)(ByVal row As DataRow, ByVal column As String, ByVal defaultValue As T) As T
            Return DataHelper.TryGetValueFromRow(Of T)(row, column, defaultValue)
        End Function

    End Module

End Namespace
