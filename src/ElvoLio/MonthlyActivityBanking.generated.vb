' Holds one week of banking figures, namely cash expected, deposited, over or short, petty cash
' and non-cash tenders, and builds it from a DataRow, an open data reader, a dictionary or
' explicit values. Every setter clears the cached Items dictionary, and Items rebuilds it from the
' current fields on demand. The list type fills itself from a data reader, advancing it row by row
' and closing it at the end, or from a DataTable. Decimal.MinValue and empty or Nothing strings
' mark values that were not supplied, matching the Empty instance.
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace ElvoLio
#Region "MonthlyActivityBanking"
''' <summary>
''' MonthlyActivityBanking is a data entity class.
''' </summary>
<Serializable()> _
Public Class MonthlyActivityBanking
    Inherits MxBusinessObject

    ' member variables should be private and in camelCase
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fiscalWeek As String
    ''' <summary>
    ''' The week-ending date is kept as a String, so its format is whatever the data source
    ''' supplies, and no date parsing or validation happens in this type.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weekEndingDate As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pettyCash As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _nonCashTenders As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _expectedCash As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _depositedCash As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cashOverShort As Decimal

#Region " Public Properties "

    Public Overridable Property FiscalWeek() As String
        Get
            Return _fiscalWeek
        End Get
        Set(ByVal value As String)
            _fiscalWeek = value
            ' Every setter follows this pattern. Dropping the reset would leave Items returning
            ' stale values after a change.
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

    Public Overridable Property PettyCash() As Decimal
        Get
            Return _pettyCash
        End Get
        Set(ByVal value As Decimal)
            _pettyCash = value
            ' For example, after PettyCash is set to 12.5, the next Items read rebuilds the
            ' dictionary and maps "PettyCash" to 12.5 instead of the earlier value.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property NonCashTenders() As Decimal
        Get
            Return _nonCashTenders
        End Get
        Set(ByVal value As Decimal)
            _nonCashTenders = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ExpectedCash() As Decimal
        Get
            Return _expectedCash
        End Get
        Set(ByVal value As Decimal)
            _expectedCash = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DepositedCash() As Decimal
        Get
            Return _depositedCash
        End Get
        Set(ByVal value As Decimal)
            _depositedCash = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CashOverShort() As Decimal
        Get
            Return _cashOverShort
        End Get
        Set(ByVal value As Decimal)
            _cashOverShort = value
            _items = Nothing
        End Set
    End Property

#End Region

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the arguments as given with no checks. Nothing here ties CashOverShort to
    ''' ExpectedCash and DepositedCash, so a caller must supply a consistent value.
    ''' </summary>
    Public Sub New(ByVal fiscalWeek As String, _
                   ByVal weekEndingDate As String, _
                   ByVal pettyCash As Decimal, _
                   ByVal nonCashTenders As Decimal, _
                   ByVal expectedCash As Decimal, _
                   ByVal depositedCash As Decimal, _
                   ByVal cashOverShort As Decimal)

        _fiscalWeek = fiscalWeek
        _weekEndingDate = weekEndingDate
        _pettyCash = pettyCash
        _nonCashTenders = nonCashTenders
        _expectedCash = expectedCash
        _depositedCash = depositedCash
        _cashOverShort = cashOverShort

    End Sub

    ''' <summary>
    ''' Reads columns by name from the row. String columns fall back to Nothing, and decimal columns
    ''' fall back to Decimal.MinValue, which Empty uses for the same fields.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _fiscalWeek = MxDataUtility.TryGetValueFromRow(Of String)(row, "FiscalWeek", Nothing)
        _weekEndingDate = MxDataUtility.TryGetValueFromRow(Of String)(row, "WeekEndingDate", Nothing)
        _pettyCash = MxDataUtility.TryGetValueFromRow(row, "PettyCash", Decimal.MinValue)
        _nonCashTenders = MxDataUtility.TryGetValueFromRow(row, "NonCashTenders", Decimal.MinValue)
        _expectedCash = MxDataUtility.TryGetValueFromRow(row, "ExpectedCash", Decimal.MinValue)
        _depositedCash = MxDataUtility.TryGetValueFromRow(row, "DepositedCash", Decimal.MinValue)
        _cashOverShort = MxDataUtility.TryGetValueFromRow(row, "CashOverShort", Decimal.MinValue)
    End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read, so the reader must already be
    ''' positioned on a row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, _
               Optional ByVal closeAfterRead As Boolean = True)
        _fiscalWeek = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FiscalWeek", Nothing)
        _weekEndingDate = MxDataUtility.TryGetValueFromReader(Of String)(reader, "WeekEndingDate", Nothing)
        _pettyCash = MxDataUtility.TryGetValueFromReader(reader, "PettyCash", Decimal.MinValue)
        _nonCashTenders = MxDataUtility.TryGetValueFromReader(reader, "NonCashTenders", Decimal.MinValue)
        _expectedCash = MxDataUtility.TryGetValueFromReader(reader, "ExpectedCash", Decimal.MinValue)
        _depositedCash = MxDataUtility.TryGetValueFromReader(reader, "DepositedCash", Decimal.MinValue)
        _cashOverShort = MxDataUtility.TryGetValueFromReader(reader, "CashOverShort", Decimal.MinValue)

        ' The default closes the reader after one record. MonthlyActivityBankingList passes False
        ' so it can keep reading further rows.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The string fallback here is String.Empty rather than the Nothing used by the row and reader
    ''' constructors, so a missing FiscalWeek looks different depending on the source.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _fiscalWeek = MxDataUtility.TryGetValueFromDictionary(dictionary, "FiscalWeek", String.Empty)
        _weekEndingDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "WeekEndingDate", String.Empty)
        _pettyCash = MxDataUtility.TryGetValueFromDictionary(dictionary, "PettyCash", Decimal.MinValue)
        _nonCashTenders = MxDataUtility.TryGetValueFromDictionary(dictionary, "NonCashTenders", Decimal.MinValue)
        _expectedCash = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExpectedCash", Decimal.MinValue)
        _depositedCash = MxDataUtility.TryGetValueFromDictionary(dictionary, "DepositedCash", Decimal.MinValue)
        _cashOverShort = MxDataUtility.TryGetValueFromDictionary(dictionary, "CashOverShort", Decimal.MinValue)
    End Sub

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The seven keys are the property names, added in declaration order. The dictionary is
            ' a snapshot of the fields when it is built, so writing into it does not change the
            ' entity.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("FiscalWeek", _fiscalWeek)
                _items.Add("WeekEndingDate", _weekEndingDate)
                _items.Add("PettyCash", _pettyCash)
                _items.Add("NonCashTenders", _nonCashTenders)
                _items.Add("ExpectedCash", _expectedCash)
                _items.Add("DepositedCash", _depositedCash)
                _items.Add("CashOverShort", _cashOverShort)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MonthlyActivityBanking
    Private _items As Dictionary(Of String, Object)

    Public Shared ReadOnly Property Empty() As MonthlyActivityBanking
        Get
            ' Built lazily on first access and then shared. Because the setters run here, the
            ' instance's own Items cache starts empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New MonthlyActivityBanking()
                With emptyInstance
                    .FiscalWeek = String.Empty
                    .WeekEndingDate = String.Empty
                    .PettyCash = Decimal.MinValue
                    .NonCashTenders = Decimal.MinValue
                    .ExpectedCash = Decimal.MinValue
                    .DepositedCash = Decimal.MinValue
                    .CashOverShort = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Collects the public properties by name through reflection in declaration order. GetProperty
    ''' returns Nothing for a name that does not match, and this method adds that Nothing.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim properties = New PropertyInfoCollection()
        Dim type As Type = GetType(MonthlyActivityBanking)
        properties.Add(type.GetProperty("FiscalWeek"))
        properties.Add(type.GetProperty("WeekEndingDate"))
        properties.Add(type.GetProperty("PettyCash"))
        properties.Add(type.GetProperty("NonCashTenders"))
        properties.Add(type.GetProperty("ExpectedCash"))
        properties.Add(type.GetProperty("DepositedCash"))
        properties.Add(type.GetProperty("CashOverShort"))
        Return properties
    End Function

    ''' <summary>
    ''' Returns the same collection as PropertyInformation, and CreateReader uses it as the property
    ''' list for the wrapped reader.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
#End Region

#Region "MonthlyActivityBankingList"

''' <summary>
''' MonthlyActivityBankingList is a list of MonthlyActivityBanking entities.
''' </summary>
<Serializable()> _
Public Class MonthlyActivityBankingList
    Inherits List(Of MonthlyActivityBanking)

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, _
                   Optional ByVal closeAfterRead As Boolean = True)

        ' The entity constructor gets False so the reader remains open across rows. The Finally
        ' block closes the reader once, even after an exception, when closeAfterRead is True and
        ' the reader is still open. For example, two rows give two entities and then one Close.
        Try
            While reader.Read()
                Add(New MonthlyActivityBanking(reader, False))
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
    ''' Adds one entity per row in the order of table.Rows, and an empty table gives an empty list.
    ''' The table is only read, never altered.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Add(New MonthlyActivityBanking(row))
        Next
    End Sub

    ''' <summary>
    ''' Check if generic version can be cast to the declared type.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Works because each element inherits MxBusinessObject. The result is a new list that
        ' shares the same entity objects.
        Return New List(Of MxBusinessObject)(ToArray())
    End Function


    Public Function CreateReader() As MxBusinessObjectDataReader(Of MonthlyActivityBanking)
        ' Wraps this list and the reader property collection in MxBusinessObjectDataReader.
        Return New MxBusinessObjectDataReader(Of MonthlyActivityBanking)(Me, MonthlyActivityBanking.ReaderPropertyInformation())
    End Function

End Class
#End Region
End Namespace
