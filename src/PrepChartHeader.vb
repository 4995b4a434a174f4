' Holds one header record with an entity id and name, a report date, forecasted sales as Decimal,
' forecasted transactions as Double, and open, close and two pairs of sales-peak start and end
' times kept as plain strings. The record can be filled from the current row of an IDataReader,
' from an IDictionary, from explicit arguments or from another instance. Each property setter
' clears the cached Items dictionary, so it is rebuilt from the current fields on the next read.
' PrepChartHeaderList builds one header per reader row while keeping the reader open, closes it
' afterwards according to its flag, and can wrap itself back into an MxBusinessObjectDataReader.
Imports System.Data.SqlTypes

<SerializableAttribute()> _
Public Class PrepChartHeader
    Inherits MxBusinessObject

#Region " Constructors "

    ''' <summary>
    ''' ForecastedTransactions starts at 0 here, and Empty and both loading constructors also use 0
    ''' for it. As a result, a header cannot tell a missing transaction forecast apart from a
    ''' forecast of zero.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._forecastedTransactions = 0
    End Sub

    ''' <summary>
    ''' Stores the arguments as given, overwriting the earlier 0 for _forecastedTransactions. The
    ''' time values stay strings, with no parsing and no check that a start time comes before its
    ''' end time.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal reportDate As Date, ByVal entity As String, ByVal forecastedSales As Decimal, ByVal forecastedTransactions As Double, ByVal openTime As String, ByVal closeTime As String, ByVal salesPeak1StartTime As String, ByVal salesPeak1EndTime As String, ByVal salesPeak2StartTime As String, ByVal salesPeak2EndTime As String)
        MyBase.New()
        Me._forecastedTransactions = 0
        Me._entityID = entityID
        Me._reportDate = reportDate
        Me._entity = entity
        Me._forecastedSales = forecastedSales
        Me._forecastedTransactions = forecastedTransactions
        Me._openTime = openTime
        Me._closeTime = closeTime
        Me._salesPeak1StartTime = salesPeak1StartTime
        Me._salesPeak1EndTime = salesPeak1EndTime
        Me._salesPeak2StartTime = salesPeak2StartTime
        Me._salesPeak2EndTime = salesPeak2EndTime

    End Sub

    ''' <summary>
    ''' Reads the current row by column name, so the caller must have positioned the reader with
    ''' Read. For the third argument, ReportDate gets MxConstants.DATETIME_NULL, strings get
    ''' Nothing, ForecastedSales gets Decimal.MinValue and ForecastedTransactions gets 0.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        Me._forecastedTransactions = 0
        Me._entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        Me._reportDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Date)(reader, "ReportDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._entity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        Me._forecastedSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "ForecastedSales", Decimal.MinValue)
        Me._forecastedTransactions = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ForecastedTransactions", 0)
        Me._openTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "OpenTime", Nothing)
        Me._closeTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "CloseTime", Nothing)
        Me._salesPeak1StartTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesPeak1StartTime", Nothing)
        Me._salesPeak1EndTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesPeak1EndTime", Nothing)
        Me._salesPeak2StartTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesPeak2StartTime", Nothing)
        Me._salesPeak2EndTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesPeak2EndTime", Nothing)

        ' Closing is on by default for a single-row read; PrepChartHeaderList passes False so that
        ' it can keep reading from the same reader.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the reader constructor, except that string keys get String.Empty rather than Nothing
    ''' as the third argument, matching the string values Empty uses.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        Me._forecastedTransactions = 0
        Me._entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        Me._reportDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "ReportDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._entity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        Me._forecastedSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ForecastedSales", Decimal.MinValue)
        Me._forecastedTransactions = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ForecastedTransactions", 0)
        Me._openTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "OpenTime", String.Empty)
        Me._closeTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CloseTime", String.Empty)
        Me._salesPeak1StartTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesPeak1StartTime", String.Empty)
        Me._salesPeak1EndTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesPeak1EndTime", String.Empty)
        Me._salesPeak2StartTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesPeak2StartTime", String.Empty)
        Me._salesPeak2EndTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesPeak2EndTime", String.Empty)

    End Sub

    ''' <summary>
    ''' Copies through the setters, so overrides in a derived class run and each assignment clears
    ''' _items; a Nothing source throws NullReferenceException. All fields are value types or
    ''' immutable strings, so the copy shares nothing mutable with the source.
    ''' </summary>
    Public Sub New(ByVal source As PrepChartHeader)
        Me.New()
        Me.EntityID = source.EntityID
        Me.ReportDate = source.ReportDate
        Me.Entity = source.Entity
        Me.ForecastedSales = source.ForecastedSales
        Me.ForecastedTransactions = source.ForecastedTransactions
        Me.OpenTime = source.OpenTime
        Me.CloseTime = source.CloseTime
        Me.SalesPeak1StartTime = source.SalesPeak1StartTime
        Me.SalesPeak1EndTime = source.SalesPeak1EndTime
        Me.SalesPeak2StartTime = source.SalesPeak2StartTime
        Me.SalesPeak2EndTime = source.SalesPeak2EndTime
    End Sub


#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Each setter stores its value and then clears _items, so Items never returns a value older
    ''' than the last assignment.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return Me._entityID
        End Get
        Set(ByVal value As Long)
            Me._entityID = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property ReportDate() As Date
        Get
            Return Me._reportDate
        End Get
        Set(ByVal value As Date)
            Me._reportDate = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property Entity() As String
        Get
            Return Me._entity
        End Get
        Set(ByVal value As String)
            Me._entity = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property ForecastedSales() As Decimal
        Get
            Return Me._forecastedSales
        End Get
        Set(ByVal value As Decimal)
            Me._forecastedSales = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property ForecastedTransactions() As Double
        Get
            Return Me._forecastedTransactions
        End Get
        Set(ByVal value As Double)
            Me._forecastedTransactions = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property OpenTime() As String
        Get
            Return Me._openTime
        End Get
        Set(ByVal value As String)
            Me._openTime = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property CloseTime() As String
        Get
            Return Me._closeTime
        End Get
        Set(ByVal value As String)
            Me._closeTime = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property SalesPeak1StartTime() As String
        Get
            Return Me._salesPeak1StartTime
        End Get
        Set(ByVal value As String)
            Me._salesPeak1StartTime = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property SalesPeak1EndTime() As String
        Get
            Return Me._salesPeak1EndTime
        End Get
        Set(ByVal value As String)
            Me._salesPeak1EndTime = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property SalesPeak2StartTime() As String
        Get
            Return Me._salesPeak2StartTime
        End Get
        Set(ByVal value As String)
            Me._salesPeak2StartTime = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property SalesPeak2EndTime() As String
        Get
            Return Me._salesPeak2EndTime
        End Get
        Set(ByVal value As String)
            Me._salesPeak2EndTime = value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Lazily built cache mapping property name to value; Nothing means it is rebuilt on the next
    ''' read of Items.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Keys are added in the same order as PropertyInformation. Value-type fields such as
            ' ReportDate and ForecastedSales are boxed copies, so editing the returned dictionary
            ' does not change the header.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("EntityID", Me._entityID)
                Me._items.Add("ReportDate", Me._reportDate)
                Me._items.Add("Entity", Me._entity)
                Me._items.Add("ForecastedSales", Me._forecastedSales)
                Me._items.Add("ForecastedTransactions", Me._forecastedTransactions)
                Me._items.Add("OpenTime", Me._openTime)
                Me._items.Add("CloseTime", Me._closeTime)
                Me._items.Add("SalesPeak1StartTime", Me._salesPeak1StartTime)
                Me._items.Add("SalesPeak1EndTime", Me._salesPeak1EndTime)
                Me._items.Add("SalesPeak2StartTime", Me._salesPeak2StartTime)
                Me._items.Add("SalesPeak2EndTime", Me._salesPeak2EndTime)
            End If

            Return Me._items
        End Get
    End Property

    ''' <summary>
    ''' Returns one instance shared by every caller. Assigning a property on it through its public
    ''' setters changes what every later read of Empty returns.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As PrepChartHeader
        Get
            ' These defaults match those the dictionary constructor passes, including
            ' DATETIME_NULL for ReportDate and 0, not a MinValue, for ForecastedTransactions.
            If _empty Is Nothing Then
                Dim emptyInstance As New PrepChartHeader
                With emptyInstance
                    .EntityID = Long.MinValue
                    .ReportDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .Entity = String.Empty
                    .ForecastedSales = Decimal.MinValue
                    .ForecastedTransactions = 0
                    .OpenTime = String.Empty
                    .CloseTime = String.Empty
                    .SalesPeak1StartTime = String.Empty
                    .SalesPeak1EndTime = String.Empty
                    .SalesPeak2StartTime = String.Empty
                    .SalesPeak2EndTime = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " PropertyInformation "

    ''' <summary>
    ''' Looks up the eleven data properties through reflection, in Items order. Type.GetProperty
    ''' yields Nothing for a misspelled or renamed property, which would put a Nothing entry into
    ''' the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim pics As New RENVATEC.Utilities.PropertyInfoCollection
        Dim type As Type = GetType(PrepChartHeader)
        pics.Add(type.GetProperty("EntityID"))
        pics.Add(type.GetProperty("ReportDate"))
        pics.Add(type.GetProperty("Entity"))
        pics.Add(type.GetProperty("ForecastedSales"))
        pics.Add(type.GetProperty("ForecastedTransactions"))
        pics.Add(type.GetProperty("OpenTime"))
        pics.Add(type.GetProperty("CloseTime"))
        pics.Add(type.GetProperty("SalesPeak1StartTime"))
        pics.Add(type.GetProperty("SalesPeak1EndTime"))
        pics.Add(type.GetProperty("SalesPeak2StartTime"))
        pics.Add(type.GetProperty("SalesPeak2EndTime"))
        Return pics
    End Function

    ''' <summary>
    ''' Returns the same collection as PropertyInformation; PrepChartHeaderList.CreateReader passes
    ''' it to MxBusinessObjectDataReader.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region "Members"
    ''' <summary>
    ''' The backing fields are hidden from the debugger's variable view, so only the matching
    ''' properties are shown.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _forecastedSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _forecastedTransactions As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _openTime As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _closeTime As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesPeak1StartTime As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesPeak1EndTime As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesPeak2StartTime As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesPeak2EndTime As String
    ''' <summary>
    ''' Backing store for Empty; because it is Shared, one instance serves the whole application
    ''' domain once it has been built.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As PrepChartHeader
#End Region

End Class

''' <summary>
''' List of PrepChartHeader that can be filled from a reader, cloned element by element, or exposed
''' again as a reader.
''' </summary>
<Serializable()> _
Public Class PrepChartHeaderList
    Inherits List(Of PrepChartHeader)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reads every remaining row, passing False so that each header constructor leaves the reader
    ''' open for the next Read. A result set with no rows yields an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()

        Try
            Do While reader.Read
                Me.Add(New PrepChartHeader(reader, False))
            Loop
        Finally
            ' Runs even if reading throws, so the reader is closed per closeAfterRead in every
            ' case; the IsClosed test skips a reader that is already closed.
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ToArray snapshots the current elements. The returned list shares the same PrepChartHeader
    ''' instances with this list rather than copies of them.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Passes this list itself, together with the property collection from
    ''' ReaderPropertyInformation, to the reader wrapper.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PrepChartHeader)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PrepChartHeader)(Me, PrepChartHeader.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Clones each header through the copy constructor, so changes to the copies leave this list's
    ''' items untouched; a Nothing element would throw NullReferenceException.
    ''' </summary>
    Public Function Copy() As PrepChartHeaderList
        Dim l As New PrepChartHeaderList
        For Each o As PrepChartHeader In Me
            l.Add(New PrepChartHeader(o))
        Next
        Return l
    End Function

End Class
