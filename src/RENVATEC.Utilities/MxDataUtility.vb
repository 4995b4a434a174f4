Imports System.Data.SqlTypes
Imports System.Xml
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

        ''' <summary>
        ''' The value, or the default when it is Nothing or DECIMAL_NULL.
        ''' </summary>
        Public Shared Function CoalesceDecimal(ByVal value As Decimal?, ByVal defaultValue As Decimal) As Decimal
            If Not value.HasValue OrElse value.Value = MxConstants.DECIMAL_NULL Then Return defaultValue
            Return value.Value
        End Function

        ''' <summary>
        ''' The day of the week as SQL Server numbers it by default (DATEFIRST 7): Sunday 1 to Saturday 7.
        ''' </summary>
        Public Shared Function SqlDayOfWeek(ByVal [date] As DateTime) As Integer
            Return CInt([date].DayOfWeek) + 1
        End Function

        ''' <summary>
        ''' The named column as SqlXml (from an xml column, or from XML text); a missing column or DBNull gives the default.
        ''' </summary>
        Public Shared Function TryGetXmlValueFromReader(ByVal reader As IDataReader, ByVal name As String, ByVal defaultValue As SqlXml) As SqlXml
            Dim ordinal As Integer = GetOrdinal(reader, name)
            If ordinal < 0 OrElse reader.IsDBNull(ordinal) Then Return defaultValue
            Dim value As Object = reader.GetValue(ordinal)
            If TypeOf value Is SqlXml Then Return DirectCast(value, SqlXml)
            Return New SqlXml(XmlReader.Create(New IO.StringReader(value.ToString())))
        End Function

        ''' <summary>
        ''' The attribute's value as a Long; a missing attribute or one that does not convert gives LONG_NULL. The other
        ''' TryGet*FromAttribute read the same way, with INT_NULL, Byte 0, DATETIME_NULL (invariant culture) and
        ''' STRING_NULL.
        ''' </summary>
        Public Shared Function TryGetLongFromAttribute(ByVal attribute As XmlAttribute) As Long
            Return ConvertValue(If(attribute Is Nothing, Nothing, attribute.Value), MxConstants.LONG_NULL)
        End Function

        Public Shared Function TryGetIntegerFromAttribute(ByVal attribute As XmlAttribute) As Integer
            Return ConvertValue(If(attribute Is Nothing, Nothing, attribute.Value), MxConstants.INT_NULL)
        End Function

        Public Shared Function TryGetByteFromAttribute(ByVal attribute As XmlAttribute) As Byte
            Return ConvertValue(If(attribute Is Nothing, Nothing, attribute.Value), Byte.MinValue)
        End Function

        Public Shared Function TryGetDateTimeFromAttribute(ByVal attribute As XmlAttribute) As DateTime
            Return ConvertValue(If(attribute Is Nothing, Nothing, attribute.Value), MxConstants.DATETIME_NULL)
        End Function

        Public Shared Function TryGetStringFromAttribute(ByVal attribute As XmlAttribute) As String
            Return ConvertValue(If(attribute Is Nothing, Nothing, attribute.Value), MxConstants.STRING_NULL)
        End Function

    End Class

End Namespace
