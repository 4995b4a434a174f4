Imports System.ComponentModel
Imports System.Globalization

Namespace Global.Brinofen.Common.Data

    ''' <summary>
    ''' Reads typed values out of readers, dictionaries and rows. A missing column or key, a DBNull and a value
    ''' that does not convert all give the default that the caller passes.
    ''' </summary>
    Public Class DataHelper

        ''' <summary>
        ''' Passes Nothing as the default, which for a value type T is its zero value (0, False,
        ''' Date.MinValue). A missing column then cannot be told from a stored zero.
        ''' </summary>
        Public Shared Function TryGetValueFromReader(Of T)(ByVal reader As IDataReader, ByVal name As String) As T
            Return TryGetValueFromReader(Of T)(reader, name, Nothing)
        End Function

        ''' <summary>
        ''' Finds the column with a case-insensitive linear scan on every call, so reading n columns
        ''' costs n scans of the field list.
        ''' </summary>
        Public Shared Function TryGetValueFromReader(Of T)(ByVal reader As IDataReader, ByVal name As String, ByVal defaultValue As T) As T
            If reader Is Nothing Then Return defaultValue
            Dim ordinal As Integer = GetOrdinal(reader, name)
            If ordinal < 0 Then Return defaultValue
            Return ConvertValue(Of T)(reader.GetValue(ordinal), defaultValue)
        End Function

        ''' <summary>
        ''' A Nothing key returns the default before Contains is reached.
        ''' </summary>
        Public Shared Function TryGetValueFromDictionary(Of T)(ByVal dictionary As IDictionary, ByVal key As String, ByVal defaultValue As T) As T
            If dictionary Is Nothing OrElse key Is Nothing OrElse Not dictionary.Contains(key) Then Return defaultValue
            Return ConvertValue(Of T)(dictionary(key), defaultValue)
        End Function

        Public Shared Function TryGetValueFromRow(Of T)(ByVal row As DataRow, ByVal column As String, ByVal defaultValue As T) As T
            ' A row with no table, or an unknown column, gives the default rather than an
            ' exception from the indexer.
            If row Is Nothing OrElse row.Table Is Nothing OrElse Not row.Table.Columns.Contains(column) Then Return defaultValue
            Return ConvertValue(Of T)(row(column), defaultValue)
        End Function

        ''' <summary>
        ''' Reads the named attribute of the node, as the objects' ToXmlNode methods write them.
        ''' </summary>
        Public Shared Function TryGetValueFromNode(Of T)(ByVal node As Xml.XmlNode, ByVal name As String, ByVal defaultValue As T) As T
            ' Nodes without attributes, such as text nodes, give the default.
            If node Is Nothing OrElse node.Attributes Is Nothing Then Return defaultValue
            Dim attribute As Xml.XmlAttribute = node.Attributes(name)
            If attribute Is Nothing Then Return defaultValue
            Return ConvertValue(Of T)(attribute.Value, defaultValue)
        End Function

        ''' <summary>
        ''' The ordinal of the named column (case-insensitive), or -1 when the reader has no such column.
        ''' </summary>
        Public Shared Function GetOrdinal(ByVal reader As IDataRecord, ByVal name As String) As Integer
            ' Unlike IDataRecord.GetOrdinal, a missing name gives -1 instead of throwing. If two
            ' columns differ only in case, the first one wins.
            For i As Integer = 0 To reader.FieldCount - 1
                If String.Equals(reader.GetName(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Converts a stored value to T: Nothing and DBNull give the default, as does a value that does not convert.
        ''' </summary>
        Public Shared Function ConvertValue(Of T)(ByVal value As Object, ByVal defaultValue As T) As T
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return defaultValue
            If TypeOf value Is T Then Return DirectCast(value, T)
            Dim target As Type = GetType(T)
            ' Unwraps Nullable(Of X) to X. For example, an Integer? target converts the text "5"
            ' as an Integer, and the result is boxed back into Integer?.
            target = If(Nullable.GetUnderlyingType(target), target)
            Try
                If target.IsEnum Then
                    ' Enum names parse case-insensitively, so "retail" matches Retail. Numbers go
                    ' through ToObject, which does not check that the value is a defined member.
                    If TypeOf value Is String Then Return CType([Enum].Parse(target, CStr(value), True), T)
                    Return CType([Enum].ToObject(target, value), T)
                End If
                If target Is GetType(Guid) Then Return CType(CObj(New Guid(value.ToString())), T)
                If target Is GetType(TimeSpan) AndAlso TypeOf value Is String Then Return CType(CObj(TimeSpan.Parse(CStr(value), CultureInfo.InvariantCulture)), T)
                ' Convert.ChangeType reads only "True"/"False" text, so "1" and "0" are handled
                ' here. Other text, such as "yes", falls through, fails in ChangeType and returns
                ' the default.
                If target Is GetType(Boolean) AndAlso TypeOf value Is String Then
                    Dim text As String = CStr(value).Trim()
                    If text = "1" Then Return CType(CObj(True), T)
                    If text = "0" Then Return CType(CObj(False), T)
                End If
                ' The invariant culture keeps a Decimal 1.5 as "1.5" whatever the machine's
                ' locale.
                If target Is GetType(String) Then Return CType(CObj(Convert.ToString(value, CultureInfo.InvariantCulture)), T)
                If target Is GetType(Object) Then Return CType(value, T)
                Dim converted As Object
                ' Primitive targets go through ChangeType. A Long 7 becomes Integer 7, while a
                ' Long 3000000000 overflows Integer and returns the default.
                If TypeOf value Is IConvertible AndAlso GetType(IConvertible).IsAssignableFrom(target) Then
                    converted = Convert.ChangeType(value, target, CultureInfo.InvariantCulture)
                Else
                    ' Other targets use their TypeConverter. A type with no converter from the
                    ' value's type throws NotSupportedException, which is caught below.
                    converted = TypeDescriptor.GetConverter(target).ConvertFrom(Nothing, CultureInfo.InvariantCulture, value)
                End If
                Return CType(converted, T)
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse _
                                        TypeOf ex Is OverflowException OrElse TypeOf ex Is ArgumentException OrElse _
                                        TypeOf ex Is NotSupportedException
                ' Only these conversion failures become the default; any other exception, such as
                ' one from a custom converter, propagates to the caller.
                Return defaultValue
            End Try
        End Function

    End Class

End Namespace
