' Builds one export row per calendar day for a store. Each row holds the store's name and number,
' the calendar and trading dates, and the day's rounded adjusted forecast transactions joined into
' one comma-separated string. TransposedForecastExportList.AddProjections first splits a
' projection list into per-day lists within an inclusive date range, keeping only the first
' projection for each CalendarDateTime. It then builds one TransposedForecastExport from each
' day's list. As in the other business objects here, every setter clears the cached Items
' dictionary, Empty is one shared instance built on first use, and PropertyInformation lists the
' five properties for the data reader.
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Xml.Serialization
Imports Brinofen.BusinessObjects.Projections
Imports RENVATEC.Utilities

Namespace Projections
    <Serializable()> _
    Public Class TransposedForecastExport
        Inherits MxBusinessObject

#Region "Fields"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeNumber As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _calendarDate As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _tradingDate As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _adjustedForecastTransactions As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As TransposedForecastExport
        Private _items As Dictionary(Of String, Object)

#End Region

#Region "Constructors - Projections"

        ''' <summary>
        ''' Needs a non-empty list, because both dates are read from the first element before
        ''' sorting and projections(0) throws ArgumentOutOfRangeException on an empty list. The list
        ''' passed in is sorted in place by calendar date, item code and period, and that order sets
        ''' the order of values in the string. The caller's list keeps the new order.
        ''' </summary>
        Public Sub New(projections As SalesProjectionList, entity As Entity)
            StoreName = entity.Entity
            StoreNumber = entity.StoreNumber
            CalendarDate = projections(0).CalendarDateTime.Date
            TradingDate = projections(0).TradingDate
            AdjustedForecastTransactions = ""

            Dim transactions As StringBuilder
            transactions = New StringBuilder()
            projections.SortByCalendarDateItemCodePeriod()
            For Each projection As SalesProjection In projections
                ' The separator goes before every value but the first; "0" drops decimals and
                ' writes no thousands separator.
                ' Values 3, 5 and 0 give "3,5,0".
                transactions.AppendFormat("{0}{1:0}", If(transactions.Length = 0, "", ","), projection.AdjustedForecastTransactionRounded)
            Next

            AdjustedForecastTransactions = transactions.ToString()
        End Sub

#End Region

#Region "Properties"

        Public Overridable Property StoreName() As String
            Get
                Return _storeName
            End Get
            Set(ByVal value As String)
                _storeName = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property StoreNumber() As String
            Get
                Return _storeNumber
            End Get
            Set(ByVal value As String)
                _storeNumber = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CalendarDate() As Date
            Get
                Return _calendarDate
            End Get
            Set(ByVal value As Date)
                _calendarDate = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property TradingDate() As Date
            Get
                Return _tradingDate
            End Get
            Set(ByVal value As Date)
                _tradingDate = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property AdjustedForecastTransactions() As String
            Get
                Return _adjustedForecastTransactions
            End Get
            Set(ByVal value As String)
                _adjustedForecastTransactions = value
                _items = Nothing
            End Set
        End Property

#End Region

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Writes fields directly. The cache is still Nothing on a new object, so Items builds from
        ''' these values.
        ''' </summary>
        Public Sub New(ByVal storeName As String, ByVal storeNumber As String, ByVal calendarDate As Date, ByVal tradingDate As Date, ByVal adjustedForecastTransactions As String)
            _storeName = storeName
            _storeNumber = storeNumber
            _calendarDate = calendarDate
            _tradingDate = tradingDate
            _adjustedForecastTransactions = adjustedForecastTransactions
        End Sub

        ''' <summary>
        ''' DATETIME_NULL and the empty strings passed here are the same values Empty assigns.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _storeName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreName", String.Empty)
            _storeNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
            _calendarDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "CalendarDate", MxConstants.DATETIME_NULL)
            _tradingDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
            _adjustedForecastTransactions = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AdjustedForecastTransactions", String.Empty)
        End Sub

        ''' <summary>
        ''' Copies through the setters, so the new object has its own empty Items cache. A Nothing
        ''' source throws NullReferenceException.
        ''' </summary>
        Public Sub New(ByVal source As TransposedForecastExport)
            StoreName = source.StoreName
            StoreNumber = source.StoreNumber
            CalendarDate = source.CalendarDate
            TradingDate = source.TradingDate
            AdjustedForecastTransactions = source.AdjustedForecastTransactions
        End Sub

#End Region

#Region "Items"

        ''' <summary>
        ''' Built on first read from the fields, in the order PropertyInformation uses, and the same
        ''' instance is returned until a setter clears it. Date values are boxed, so editing the
        ''' dictionary does not change the object.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("StoreName", _storeName)
                    _items.Add("StoreNumber", _storeNumber)
                    _items.Add("CalendarDate", _calendarDate)
                    _items.Add("TradingDate", _tradingDate)
                    _items.Add("AdjustedForecastTransactions", _adjustedForecastTransactions)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region "Empty"

        ''' <summary>
        ''' Shared by every caller. Because the setters are public, a change made to Empty is seen
        ''' by all later callers.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As TransposedForecastExport
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New TransposedForecastExport()
                    With emptyInstance
                        .StoreName = String.Empty
                        .StoreNumber = String.Empty
                        .CalendarDate = MxConstants.DATETIME_NULL
                        .TradingDate = MxConstants.DATETIME_NULL
                        .AdjustedForecastTransactions = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region "Property Information"

        ''' <summary>
        ''' Properties are looked up by name, so a renamed property needs its string updated here,
        ''' or Type.GetProperty returns Nothing for it.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim properties As New PropertyInfoCollection()
            Dim objectType As Type = GetType(TransposedForecastExport)
            properties.Add(objectType.GetProperty("StoreName"))
            properties.Add(objectType.GetProperty("StoreNumber"))
            properties.Add(objectType.GetProperty("CalendarDate"))
            properties.Add(objectType.GetProperty("TradingDate"))
            properties.Add(objectType.GetProperty("AdjustedForecastTransactions"))
            Return properties
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class

    <Serializable()> _
    Public Class TransposedForecastExportList
        Inherits List(Of TransposedForecastExport)

#Region "Methods - Public"

        ''' <summary>
        ''' Appends one export for each calendar day that has projections in the range. Days with
        ''' none get no row, and entries already in this list are kept.
        ''' </summary>
        Public Sub AddProjections(projections As SalesProjectionList, entity As Entity, startCalendarDate As Date, endCalendarDate As Date)

            ' The per-day lists hold the same projection objects as projections. The export
            ' constructor sorts each per-day list, so the order of projections itself is not
            ' changed.
            Dim projectionsList = SplitProjectionsByDate(projections, startCalendarDate, endCalendarDate)

            For Each projectionList In projectionsList.Values
                Dim newTransposedForecast = New TransposedForecastExport(projectionList, entity)
                Me.Add(newTransposedForecast)
            Next
        End Sub

#End Region

#Region "Methods - Private"

        ''' <summary>
        ''' Both bounds are inclusive and are compared with the date part of each CalendarDateTime,
        ''' but the bounds themselves are used as given. If startCalendarDate carries a time such as
        ''' 06:00, projections on that day fall below it and are dropped, while a time on
        ''' endCalendarDate still lets its whole day in.
        ''' </summary>
        Private Function SplitProjectionsByDate(projections As SalesProjectionList, startCalendarDate As Date, endCalendarDate As Date) As Dictionary(Of Date, SalesProjectionList)
            Dim orderedProjections = New Dictionary(Of Date, SalesProjectionList)()

            For Each projection As SalesProjection In projections

                Dim date_ = projection.CalendarDateTime.Date
                If date_ >= startCalendarDate AndAlso date_ <= endCalendarDate Then
                    ' A key is added only together with its first projection, so every per-day
                    ' list is non-empty, which the export constructor requires.
                    If Not orderedProjections.ContainsKey(date_) Then
                        orderedProjections.Add(date_, New SalesProjectionList())
                    End If

                    ' A linear scan looks for an earlier projection with the same
                    ' CalendarDateTime. The first one seen wins, and later ones for that period
                    ' are skipped whatever their item.
                    Dim foundPeriod = False
                    For Each period In orderedProjections(date_)
                        If period.CalendarDateTime = projection.CalendarDateTime Then
                            foundPeriod = True
                            Exit For
                        End If
                    Next

                    If Not foundPeriod Then
                        orderedProjections(date_).Add(projection)
                    End If

                End If
            Next

            Return orderedProjections

        End Function

#End Region

#Region "Constructors"

        Public Sub New()

            MyBase.New()

        End Sub

#End Region

#Region "ToBaseList"
        ''' <summary>
        ''' ToArray copies references, so the untyped list holds the same export objects.
        ''' </summary>
        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(Me.ToArray())
        End Function
#End Region

#Region "Reader"

        Public Function CreateReader() As MxBusinessObjectDataReader(Of TransposedForecastExport)

            Return New MxBusinessObjectDataReader(Of TransposedForecastExport)(Me, TransposedForecastExport.ReaderPropertyInformation())

        End Function

#End Region

#Region "Copy"

        ''' <summary>
        ''' Each row is a new export made by the copy constructor, so changing the copy leaves these
        ''' rows untouched.
        ''' </summary>
        Public Function Copy() As TransposedForecastExportList

            Dim newList As New TransposedForecastExportList
            For Each forecastExport As TransposedForecastExport In Me
                newList.Add(New TransposedForecastExport(forecastExport))
            Next
            Return newList

        End Function

#End Region


    End Class

End Namespace
