Imports System.Reflection

Namespace Global.RENVATEC.Utilities

    ''' <summary>
    ''' A forward-only IDataReader over a list of business objects: one row an object, one column a property of the
    ''' PropertyInfoCollection, in its order. Nothing and the "not set" sentinels of MxConstants read as DBNull.
    ''' </summary>
    Public Class MxBusinessObjectDataReader(Of T)
        Implements IDataReader

        ''' <summary>
        ''' The constructor copies the source into a new list, so later changes to the source do not
        ''' show. The enumerator can only move forward and is never reset, so the rows can be read
        ''' once.
        ''' </summary>
        Private ReadOnly _rows As IEnumerator(Of T)
        ''' <summary>
        ''' Null entries are dropped, so ordinals count only the properties that exist. FieldCount,
        ''' GetName and every column index i refer to this filtered list, not to the original
        ''' collection.
        ''' </summary>
        Private ReadOnly _properties As List(Of PropertyInfo)
        ''' <summary>
        ''' The row that every getter reads. It holds the default of T until Read first returns
        ''' True, so column getters need a successful Read before them.
        ''' </summary>
        Private _current As T
        ''' <summary>
        ''' Set by Close and Dispose. Once set, Read returns False even with rows left, while the
        ''' getters still read the last current row.
        ''' </summary>
        Private _closed As Boolean

        Public Sub New(ByVal list As IEnumerable(Of T), ByVal properties As PropertyInfoCollection)
            ' A list of Nothing gives an empty reader, so the first Read returns False.
            _rows = If(list, Enumerable.Empty(Of T)()).ToList().GetEnumerator()
            ' The properties argument must not be Nothing, since Where is called on it directly.
            _properties = properties.Where(Function(p) p IsNot Nothing).ToList()
        End Sub

        Public Function Read() As Boolean Implements IDataReader.Read
            ' OrElse stops a closed reader from advancing the enumerator. At the end of the rows,
            ' _current keeps the last row.
            If _closed OrElse Not _rows.MoveNext() Then Return False
            _current = _rows.Current
            Return True
        End Function

        Public Function NextResult() As Boolean Implements IDataReader.NextResult
            ' There is only one result set.
            Return False
        End Function

        Public Sub Close() Implements IDataReader.Close
            _closed = True
        End Sub

        Public ReadOnly Property IsClosed() As Boolean Implements IDataReader.IsClosed
            Get
                Return _closed
            End Get
        End Property

        Public ReadOnly Property Depth() As Integer Implements IDataReader.Depth
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property RecordsAffected() As Integer Implements IDataReader.RecordsAffected
            Get
                ' -1 is the IDataReader value for a reader that changes no rows.
                Return -1
            End Get
        End Property

        Public ReadOnly Property FieldCount() As Integer Implements IDataRecord.FieldCount
            Get
                Return _properties.Count
            End Get
        End Property

        Public Function GetName(ByVal i As Integer) As String Implements IDataRecord.GetName
            Return _properties(i).Name
        End Function

        Public Function GetOrdinal(ByVal name As String) As Integer Implements IDataRecord.GetOrdinal
            ' The match ignores case, so two properties that differ only in case resolve to the
            ' first. An unknown name throws, and the string indexer passes that exception on.
            Dim index As Integer = _properties.FindIndex(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
            If index < 0 Then Throw New IndexOutOfRangeException(name)
            Return index
        End Function

        Public Function GetFieldType(ByVal i As Integer) As Type Implements IDataRecord.GetFieldType
            Dim type As Type = _properties(i).PropertyType
            ' A Nullable(Of Integer) property reports Integer, so schema readers such as
            ' SqlBulkCopy see the underlying type. A missing value appears as DBNull instead.
            Return If(Nullable.GetUnderlyingType(type), type)
        End Function

        Public Function GetDataTypeName(ByVal i As Integer) As String Implements IDataRecord.GetDataTypeName
            Return GetFieldType(i).Name
        End Function

        Public Function GetValue(ByVal i As Integer) As Object Implements IDataRecord.GetValue
            ' Reads through reflection on each call, so a property getter runs again every time a
            ' column is read.
            Dim value As Object = _properties(i).GetValue(_current, Nothing)
            If IsNull(value) Then Return DBNull.Value
            Return value
        End Function

        ''' <summary>
        ''' An Integer holding Integer.MinValue reads as DBNull, while 0 stays 0. A boxed Nullable
        ''' boxes as its underlying type, so a Nullable(Of Integer) holding INT_NULL is caught too.
        ''' Types not listed, such as Byte or Single, are never treated as "not set".
        ''' </summary>
        Private Shared Function IsNull(ByVal value As Object) As Boolean
            If value Is Nothing Then Return True
            If TypeOf value Is DateTime Then Return CDate(value) = MxConstants.DATETIME_NULL
            If TypeOf value Is Integer Then Return CInt(value) = MxConstants.INT_NULL
            If TypeOf value Is Long Then Return CLng(value) = MxConstants.LONG_NULL
            If TypeOf value Is Short Then Return CShort(value) = MxConstants.SHORT_NULL
            If TypeOf value Is Decimal Then Return CDec(value) = MxConstants.DECIMAL_NULL
            If TypeOf value Is Double Then Return CDbl(value) = MxConstants.DOUBLE_NULL
            Return False
        End Function

        Public Function GetValues(ByVal values() As Object) As Integer Implements IDataRecord.GetValues
            ' Copies at most the smaller count. For example, 4 columns into an array of length 2
            ' fills two slots and returns 2.
            Dim count As Integer = Math.Min(values.Length, FieldCount)
            For i As Integer = 0 To count - 1
                values(i) = GetValue(i)
            Next
            Return count
        End Function

        Public Function IsDBNull(ByVal i As Integer) As Boolean Implements IDataRecord.IsDBNull
            ' Goes through GetValue, so the MxConstants sentinels count as null here as well.
            Return TypeOf GetValue(i) Is DBNull
        End Function

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object Implements IDataRecord.Item
            Get
                Return GetValue(i)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object Implements IDataRecord.Item
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Function GetBoolean(ByVal i As Integer) As Boolean Implements IDataRecord.GetBoolean
            ' The Convert-based getters throw InvalidCastException on a DBNull column, so check
            ' IsDBNull first.
            Return Convert.ToBoolean(GetValue(i))
        End Function

        Public Function GetByte(ByVal i As Integer) As Byte Implements IDataRecord.GetByte
            Return Convert.ToByte(GetValue(i))
        End Function

        Public Function GetBytes(ByVal i As Integer, ByVal fieldOffset As Long, ByVal buffer() As Byte, ByVal bufferoffset As Integer, ByVal length As Integer) As Long Implements IDataRecord.GetBytes
            Dim data As Byte() = DirectCast(GetValue(i), Byte())
            ' With no buffer, the call returns the full length so the caller can size one.
            If buffer Is Nothing Then Return data.Length
            ' A 10-byte value read from offset 4 with length 8 copies 6 bytes and returns 6.
            Dim count As Integer = CInt(Math.Min(length, data.Length - fieldOffset))
            Array.Copy(data, fieldOffset, buffer, bufferoffset, count)
            Return count
        End Function

        Public Function GetChar(ByVal i As Integer) As Char Implements IDataRecord.GetChar
            Return Convert.ToChar(GetValue(i))
        End Function

        Public Function GetChars(ByVal i As Integer, ByVal fieldoffset As Long, ByVal buffer() As Char, ByVal bufferoffset As Integer, ByVal length As Integer) As Long Implements IDataRecord.GetChars
            ' Built from GetString, so a null column gives an empty array.
            Dim data As Char() = GetString(i).ToCharArray()
            If buffer Is Nothing Then Return data.Length
            Dim count As Integer = CInt(Math.Min(length, data.Length - fieldoffset))
            Array.Copy(data, fieldoffset, buffer, bufferoffset, count)
            Return count
        End Function

        Public Function GetData(ByVal i As Integer) As IDataReader Implements IDataRecord.GetData
            ' Columns never hold nested readers.
            Throw New NotSupportedException()
        End Function

        Public Function GetDateTime(ByVal i As Integer) As DateTime Implements IDataRecord.GetDateTime
            Return Convert.ToDateTime(GetValue(i))
        End Function

        Public Function GetDecimal(ByVal i As Integer) As Decimal Implements IDataRecord.GetDecimal
            Return Convert.ToDecimal(GetValue(i))
        End Function

        Public Function GetDouble(ByVal i As Integer) As Double Implements IDataRecord.GetDouble
            Return Convert.ToDouble(GetValue(i))
        End Function

        Public Function GetFloat(ByVal i As Integer) As Single Implements IDataRecord.GetFloat
            Return Convert.ToSingle(GetValue(i))
        End Function

        Public Function GetGuid(ByVal i As Integer) As Guid Implements IDataRecord.GetGuid
            Return DirectCast(GetValue(i), Guid)
        End Function

        Public Function GetInt16(ByVal i As Integer) As Short Implements IDataRecord.GetInt16
            Return Convert.ToInt16(GetValue(i))
        End Function

        Public Function GetInt32(ByVal i As Integer) As Integer Implements IDataRecord.GetInt32
            Return Convert.ToInt32(GetValue(i))
        End Function

        Public Function GetInt64(ByVal i As Integer) As Long Implements IDataRecord.GetInt64
            Return Convert.ToInt64(GetValue(i))
        End Function

        Public Function GetString(ByVal i As Integer) As String Implements IDataRecord.GetString
            ' Convert.ToString turns DBNull into an empty string, so a null or sentinel column
            ' gives String.Empty instead of throwing.
            Return Convert.ToString(GetValue(i))
        End Function

        ''' <summary>
        ''' One row a column, with the columns that SqlBulkCopy and DataTable.Load read.
        ''' </summary>
        Public Function GetSchemaTable() As DataTable Implements IDataReader.GetSchemaTable
            Dim schema As New DataTable("SchemaTable")
            schema.Columns.Add("ColumnName", GetType(String))
            schema.Columns.Add("ColumnOrdinal", GetType(Integer))
            schema.Columns.Add("ColumnSize", GetType(Integer))
            schema.Columns.Add("DataType", GetType(Type))
            schema.Columns.Add("AllowDBNull", GetType(Boolean))
            schema.Columns.Add("IsKey", GetType(Boolean))
            schema.Columns.Add("IsUnique", GetType(Boolean))
            schema.Columns.Add("IsReadOnly", GetType(Boolean))
            For i As Integer = 0 To FieldCount - 1
                ' Each column gets size -1, allows nulls, and is marked not a key, not unique and
                ' not read-only. DataType is the unwrapped type from GetFieldType.
                schema.Rows.Add(GetName(i), i, -1, GetFieldType(i), True, False, False, False)
            Next
            Return schema
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Dispose only closes the reader; it holds nothing else to release.
            Close()
        End Sub

    End Class

End Namespace
