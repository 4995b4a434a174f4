' Holds one week's cost-of-goods figures (theoretical and actual cost plus net sales), keyed by
' fiscal week and a week-ending date string. It can be built from explicit values, a DataRow, the
' current row of a data reader, or a dictionary. The property setters and the Items dictionary
' work together: each set clears the cache, and the next Items read rebuilds it. The list type
' fills itself from a reader or a DataTable and can hand its contents back out through a data
' reader. Decimal.MinValue and empty strings mark absent values.
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace ElvoLio
#Region "MonthlyActivityCogs"
''' <summary>
''' MonthlyActivityCogs is a data entity class.
''' </summary>
<Serializable()> _
Public Class MonthlyActivityCogs
    Inherits MxBusinessObject

    ' member variables should be private and in camelCase
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fiscalWeek As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weekEndingDate As String
    ''' <summary>
    ''' The two COGS figures and net sales are stored as given, and nothing here derives one from
    ''' the others or compares them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _theoreticalCogs As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actualCogs As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _netSales As Decimal

#Region " Public Properties "

    Public Overridable Property FiscalWeek() As String
        Get
            Return _fiscalWeek
        End Get
        Set(ByVal value As String)
            _fiscalWeek = value
            ' Clearing the cached dictionary makes the next Items read reflect the new value. If
            ' the reset were removed, Items would go on returning what it held before the change.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property WeekEndingDate() As String
        Get
            Return _weekEndingDate
        End Get
        Set(ByVal value As String)
            _weekEndingDate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property TheoreticalCogs() As Decimal
        Get
            Return _theoreticalCogs
        End Get
        Set(ByVal value As Decimal)
            _theoreticalCogs = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ActualCogs() As Decimal
        Get
            Return _actualCogs
        End Get
        Set(ByVal value As Decimal)
            _actualCogs = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property NetSales() As Decimal
        Get
            Return _netSales
        End Get
        Set(ByVal value As Decimal)
            _netSales = value
            _items = Nothing
        End Set
    End Property

#End Region

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns fields directly with no validation, so any Decimal, including negative values, is
    ''' accepted.
    ''' </summary>
    Public Sub New(ByVal fiscalWeek As String, _
                   ByVal weekEndingDate As String, _
                   ByVal theoreticalCogs As Decimal, _
                   ByVal actualCogs As Decimal, _
                   ByVal netSales As Decimal)

        _fiscalWeek = fiscalWeek
        _weekEndingDate = weekEndingDate
        _theoreticalCogs = theoreticalCogs
        _actualCogs = actualCogs
        _netSales = netSales

    End Sub

    ''' <summary>
    ''' Column lookups are by name. Strings fall back to Nothing, and the three decimals fall back
    ''' to Decimal.MinValue.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _fiscalWeek = MxDataUtility.TryGetValueFromRow(Of String)(row, "FiscalWeek", Nothing)
        _weekEndingDate = MxDataUtility.TryGetValueFromRow(Of String)(row, "WeekEndingDate", Nothing)
        _theoreticalCogs = MxDataUtility.TryGetValueFromRow(row, "TheoreticalCogs", Decimal.MinValue)
        _actualCogs = MxDataUtility.TryGetValueFromRow(row, "ActualCogs", Decimal.MinValue)
        _netSales = MxDataUtility.TryGetValueFromRow(row, "NetSales", Decimal.MinValue)
    End Sub

    ''' <summary>
    ''' Uses whatever row the reader is on and does not advance it, so a caller must call Read
    ''' first.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, _
               Optional ByVal closeAfterRead As Boolean = True)
        _fiscalWeek = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FiscalWeek", Nothing)
        _weekEndingDate = MxDataUtility.TryGetValueFromReader(Of String)(reader, "WeekEndingDate", Nothing)
        _theoreticalCogs = MxDataUtility.TryGetValueFromReader(reader, "TheoreticalCogs", Decimal.MinValue)
        _actualCogs = MxDataUtility.TryGetValueFromReader(reader, "ActualCogs", Decimal.MinValue)
        _netSales = MxDataUtility.TryGetValueFromReader(reader, "NetSales", Decimal.MinValue)

        ' Closing is the default, which suits a reader holding one row. The list constructor
        ' passes False to keep reading.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the row and reader paths, absent strings become String.Empty here.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _fiscalWeek = MxDataUtility.TryGetValueFromDictionary(dictionary, "FiscalWeek", String.Empty)
        _weekEndingDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "WeekEndingDate", String.Empty)
        _theoreticalCogs = MxDataUtility.TryGetValueFromDictionary(dictionary, "TheoreticalCogs", Decimal.MinValue)
        _actualCogs = MxDataUtility.TryGetValueFromDictionary(dictionary, "ActualCogs", Decimal.MinValue)
        _netSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "NetSales", Decimal.MinValue)
    End Sub

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only when a setter has cleared it. For example, setting NetSales to 900 and
            ' then reading Items gives a fresh dictionary whose "NetSales" entry is 900.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("FiscalWeek", _fiscalWeek)
                _items.Add("WeekEndingDate", _weekEndingDate)
                _items.Add("TheoreticalCogs", _theoreticalCogs)
                _items.Add("ActualCogs", _actualCogs)
                _items.Add("NetSales", _netSales)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MonthlyActivityCogs
    Private _items As Dictionary(Of String, Object)

    Public Shared ReadOnly Property Empty() As MonthlyActivityCogs
        Get
            ' The instance is created once and shared by all callers, so a change to one of its
            ' properties is visible through Empty afterwards.
            If _empty Is Nothing Then
                Dim emptyInstance As New MonthlyActivityCogs()
                With emptyInstance
                    .FiscalWeek = String.Empty
                    .WeekEndingDate = String.Empty
                    .TheoreticalCogs = Decimal.MinValue
                    .ActualCogs = Decimal.MinValue
                    .NetSales = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Gathers the five properties by name through reflection, in declaration order. A name with no
    ''' matching public property would add Nothing.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim properties = New PropertyInfoCollection()
        Dim type As Type = GetType(MonthlyActivityCogs)
        properties.Add(type.GetProperty("FiscalWeek"))
        properties.Add(type.GetProperty("WeekEndingDate"))
        properties.Add(type.GetProperty("TheoreticalCogs"))
        properties.Add(type.GetProperty("ActualCogs"))
        properties.Add(type.GetProperty("NetSales"))
        Return properties
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so both return the same property set.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
#End Region

#Region "MonthlyActivityCogsList"

''' <summary>
''' MonthlyActivityCogsList is a list of MonthlyActivityCogs entities.
''' </summary>
<Serializable()> _
Public Class MonthlyActivityCogsList
    Inherits List(Of MonthlyActivityCogs)

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, _
                   Optional ByVal closeAfterRead As Boolean = True)

        ' Loops over Read with closeAfterRead False for each entity. The Finally block closes the
        ' reader once at the end, or after an exception, if closeAfterRead is True and it is still
        ' open.
        Try
            While reader.Read()
                Add(New MonthlyActivityCogs(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' One entity per row, in table order, and an empty table gives an empty list.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Add(New MonthlyActivityCogs(row))
        Next
    End Sub

    ''' <summary>
    ''' Check if generic version can be cast to the declared type.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' The new list shares the same entity objects rather than copying them.
        Return New List(Of MxBusinessObject)(ToArray())
    End Function


    Public Function CreateReader() As MxBusinessObjectDataReader(Of MonthlyActivityCogs)
        ' Wraps this list together with the reader property set from ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of MonthlyActivityCogs)(Me, MonthlyActivityCogs.ReaderPropertyInformation())
    End Function

End Class
#End Region
End Namespace
