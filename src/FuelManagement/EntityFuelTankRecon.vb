' Holds one record of sixteen tank-reading values and carries it between data sources and the
' EntityBase framework. The values are three IDs plus a nullable record ID, seven Double amounts,
' four DateTime stamps and a status flag. A record is filled from the current row of an
' IDataReader or from an IDictionary, looked up by column or key name, with a fixed default for
' anything those helpers don't supply. Each property setter stores a value only when it differs
' from the current one, then drops the cached Items dictionary and raises OnPropertyChanged, so
' Items is rebuilt from the fields on its next read. The reader and dictionary constructors,
' Items, Empty and PropertyInformation all use the same sixteen names in the same order, so a
' field added or renamed must be changed in each of them.
Option Explicit On
Option Strict On

#Region " Imports "
Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml.Serialization
Imports System.Collections.Generic

Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
#End Region

#Region " Namespaces "
Namespace FuelManagement
#End Region

    ''' <summary>
    ''' Serializable so instances can go through .NET serialization; the public read/write
    ''' properties also make the type usable by XmlSerializer, which skips Items because of its
    ''' XmlIgnore attribute.
    ''' </summary>
    <Serializable()> _
    Public Class EntityFuelTankRecon
        Inherits EntityBase

#Region " Class Member Declarations "

        ''' <summary>
        ''' Nullable so a record can carry no ID at all; the reader, dictionary and Empty paths all
        ''' default it to Nothing rather than 0.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _entityFuelTankReconID As Long?
        ''' <summary>
        ''' These three IDs default to 0 on every load path and in Empty, and 0 is also the Nothing
        ''' their setters compare against.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _entityID, _entityTankID, _dipEventID As Long
        ''' <summary>
        ''' Double.MinValue is the default passed for all seven amounts on the reader and dictionary
        ''' paths and is what Empty sets, so an amount of Double.MinValue marks that default, not a
        ''' real zero.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _openingDip, _delivery, _sold, _expectedDip, _actualDip, _variance, _varianceMTD As Double
        ''' <summary>
        ''' MxConstants.DATETIME_NULL is the default for all four dates on the reader and dictionary
        ''' paths and in Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _businessDay, _calendarDate, _openingReadingTime, _lastReadingTime As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _status As Boolean
        ''' <summary>
        ''' One instance shared by the whole type, created on the first read of Empty and reused
        ''' after that.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Shared _empty As EntityFuelTankRecon
        ''' <summary>
        ''' Lazily built cache behind Items; every setter that changes a value sets it back to
        ''' Nothing so the next read rebuilds it, while constructors write fields directly and rely
        ''' on it still being Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Fields keep their .NET defaults here (Nothing ID, 0, False, default DateTime), which for
        ''' the amounts is 0 rather than the Double.MinValue used by the other load paths and Empty.
        ''' </summary>
        Public Sub New()
            'Nothing to do
        End Sub

        ''' <summary>
        ''' Assigns fields directly instead of through the setters, so building a record this way
        ''' raises no PropertyChanged and leaves Items to be built on first read.
        ''' </summary>
        Public Sub New( _
            ByVal entityFuelTankReconID As Long?, _
            ByVal entityID As Long, _
            ByVal entityTankID As Long, _
            ByVal businessDay As DateTime, _
            ByVal calendarDate As DateTime, _
            ByVal openingDip As Double, _
            ByVal delivery As Double, _
            ByVal sold As Double, _
            ByVal expectedDip As Double, _
            ByVal actualDip As Double, _
            ByVal variance As Double, _
            ByVal varianceMTD As Double, _
            ByVal openingReadingTime As DateTime, _
            ByVal lastReadingTime As DateTime, _
            ByVal status As Boolean, _
            ByVal dipEventID As Long _
            )

            Me._entityFuelTankReconID = entityFuelTankReconID
            Me._entityID = entityID
            Me._entityTankID = entityTankID
            Me._businessDay = businessDay
            Me._calendarDate = calendarDate
            Me._openingDip = openingDip
            Me._delivery = delivery
            Me._sold = sold
            Me._expectedDip = expectedDip
            Me._actualDip = actualDip
            Me._variance = variance
            Me._varianceMTD = varianceMTD
            Me._openingReadingTime = openingReadingTime
            Me._lastReadingTime = lastReadingTime
            Me._status = status
            Me._dipEventID = dipEventID
        End Sub

        ''' <summary>
        ''' Closes the reader after taking one row, so this overload suits a reader from which only
        ''' one record is wanted; EntityFuelTankReconList calls the two-argument form with False
        ''' instead.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads only the row the reader is positioned on and never calls Read, so the caller must
        ''' advance the reader first; each column is fetched by name, with the third argument as its
        ''' default.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Me._entityFuelTankReconID = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Long))(reader, "EntityFuelTankReconID", Nothing)
            Me._entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", 0)
            Me._entityTankID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityTankID", 0)
            Me._businessDay = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "BusinessDay", MxConstants.DATETIME_NULL)
            Me._calendarDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "CalendarDate", MxConstants.DATETIME_NULL)
            Me._openingDip = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "OpeningDip", Double.MinValue)
            Me._delivery = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Delivery", Double.MinValue)
            Me._sold = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Sold", Double.MinValue)
            Me._expectedDip = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ExpectedDip", Double.MinValue)
            Me._actualDip = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ActualDip", Double.MinValue)
            Me._variance = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Variance", Double.MinValue)
            Me._varianceMTD = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "VarianceMTD", Double.MinValue)
            Me._openingReadingTime = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "OpeningReadingTime", MxConstants.DATETIME_NULL)
            Me._lastReadingTime = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "LastReadingTime", MxConstants.DATETIME_NULL)
            Me._status = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Status", False)
            Me._dipEventID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "DipEventID", 0)

            ' Closing comes only after all sixteen fields have been taken, since a closed reader
            ' can no longer be read.
            If closeAfterRead = True Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Uses the same names and defaults as the reader constructor; those names are also the
        ''' keys Items produces, and Dictionary(Of String, Object) implements IDictionary, so an
        ''' Items dictionary can be passed here.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me._entityFuelTankReconID = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "EntityFuelTankReconID", Nothing)
            Me._entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", 0)
            Me._entityTankID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityTankID", 0)
            Me._businessDay = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
            Me._calendarDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "CalendarDate", MxConstants.DATETIME_NULL)
            Me._openingDip = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "OpeningDip", Double.MinValue)
            Me._delivery = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Delivery", Double.MinValue)
            Me._sold = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Sold", Double.MinValue)
            Me._expectedDip = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ExpectedDip", Double.MinValue)
            Me._actualDip = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ActualDip", Double.MinValue)
            Me._variance = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Variance", Double.MinValue)
            Me._varianceMTD = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "VarianceMTD", Double.MinValue)
            Me._openingReadingTime = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "OpeningReadingTime", MxConstants.DATETIME_NULL)
            Me._lastReadingTime = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "LastReadingTime", MxConstants.DATETIME_NULL)
            Me._status = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Status", False)
            Me._dipEventID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "DipEventID", 0)
        End Sub

#End Region

#Region " Public Properties "

        Public Overridable Property EntityFuelTankReconID() As Long?
            Get
                Return Me._entityFuelTankReconID
            End Get
            Set(ByVal Value As Long?)
                ' AndAlso binds tighter than OrElse, so this reads as (old has no value and new
                ' has one) or (old has a value not equal to new). For example, 5 to Nothing takes
                ' the second branch because 5.Equals(Nothing) is False, and Nothing to Nothing
                ' takes neither and raises nothing.
                If Me._entityFuelTankReconID.HasValue = False AndAlso Value.HasValue = True OrElse Me._entityFuelTankReconID.HasValue = True AndAlso Not Me._entityFuelTankReconID.Equals(Value) Then
                    Me._entityFuelTankReconID = Value
                    _items = Nothing
                    ' Raised after the field is stored and the cache dropped, so a handler that
                    ' reads Items gets a dictionary rebuilt with the new value.
                    Me.OnPropertyChanged("EntityFuelTankReconID")
                End If
            End Set
        End Property

        Public Overridable Property EntityID() As Long
            Get
                Return Me._entityID
            End Get
            Set(ByVal Value As Long)
                ' Comparing a value type with Nothing tests for its default, 0 for a Long, so the
                ' three clauses cover default to non-default, non-default to a different value,
                ' and non-default back to default; in effect the field changes only when Value
                ' differs. For example, 0 to 42 takes the first clause, 42 to 0 the third, and 42
                ' to 42 none.
                If (_entityID = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _entityID.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _entityID <> Nothing) Then
                    Me._entityID = Value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property EntityTankID() As Long
            Get
                Return Me._entityTankID
            End Get
            Set(ByVal Value As Long)
                If (_entityTankID = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _entityTankID.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _entityTankID <> Nothing) Then
                    Me._entityTankID = Value
                    _items = Nothing
                    OnPropertyChanged("EntityTankID")
                End If
            End Set
        End Property

        Public Overridable Property BusinessDay() As DateTime
            Get
                Return Me._businessDay
            End Get
            Set(ByVal Value As DateTime)
                ' For a DateTime, Nothing is the default DateTime (DateTime.MinValue), so setting
                ' DATETIME_NULL over a fresh field counts as a change only if that constant
                ' differs from the default.
                If (_businessDay = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _businessDay.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _businessDay <> Nothing) Then
                    Me._businessDay = Value
                    _items = Nothing
                    OnPropertyChanged("BusinessDay")
                End If
            End Set
        End Property

        Public Overridable Property CalendarDate() As DateTime
            Get
                Return Me._calendarDate
            End Get
            Set(ByVal Value As DateTime)
                If (_calendarDate = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _calendarDate.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _calendarDate <> Nothing) Then
                    Me._calendarDate = Value
                    _items = Nothing
                    OnPropertyChanged("CalendarDate")
                End If
            End Set
        End Property

        Public Overridable Property OpeningDip() As Double
            Get
                Return Me._openingDip
            End Get
            Set(ByVal Value As Double)
                ' For a Double the default is 0.0. Setting 12.5 over 0 fires through the first
                ' clause, 0 over 12.5 through the third, and NaN over NaN through none, since
                ' Double.Equals treats two NaNs as equal.
                If (_openingDip = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _openingDip.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _openingDip <> Nothing) Then
                    Me._openingDip = Value
                    _items = Nothing
                    OnPropertyChanged("OpeningDip")
                End If
            End Set
        End Property

        Public Overridable Property Delivery() As Double
            Get
                Return Me._delivery
            End Get
            Set(ByVal Value As Double)
                If (_delivery = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _delivery.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _delivery <> Nothing) Then
                    Me._delivery = Value
                    _items = Nothing
                    OnPropertyChanged("Delivery")
                End If
            End Set
        End Property

        Public Overridable Property Sold() As Double
            Get
                Return Me._sold
            End Get
            Set(ByVal Value As Double)
                If (_sold = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _sold.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _sold <> Nothing) Then
                    Me._sold = Value
                    _items = Nothing
                    OnPropertyChanged("Sold")
                End If
            End Set
        End Property

        Public Overridable Property ExpectedDip() As Double
            Get
                Return Me._expectedDip
            End Get
            Set(ByVal Value As Double)
                If (_expectedDip = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _expectedDip.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _expectedDip <> Nothing) Then
                    Me._expectedDip = Value
                    _items = Nothing
                    OnPropertyChanged("ExpectedDip")
                End If
            End Set
        End Property

        Public Overridable Property ActualDip() As Double
            Get
                Return Me._actualDip
            End Get
            Set(ByVal Value As Double)
                If (_actualDip = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _actualDip.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _actualDip <> Nothing) Then
                    Me._actualDip = Value
                    _items = Nothing
                    OnPropertyChanged("ActualDip")
                End If
            End Set
        End Property

        Public Overridable Property Variance() As Double
            Get
                Return Me._variance
            End Get
            Set(ByVal Value As Double)
                If (_variance = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _variance.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _variance <> Nothing) Then
                    Me._variance = Value
                    _items = Nothing
                    OnPropertyChanged("Variance")
                End If
            End Set
        End Property

        Public Overridable Property VarianceMTD() As Double
            Get
                Return Me._varianceMTD
            End Get
            Set(ByVal Value As Double)
                If (_varianceMTD = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _varianceMTD.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _varianceMTD <> Nothing) Then
                    Me._varianceMTD = Value
                    _items = Nothing
                    OnPropertyChanged("VarianceMTD")
                End If
            End Set
        End Property

        Public Overridable Property OpeningReadingTime() As DateTime
            Get
                Return Me._openingReadingTime
            End Get
            Set(ByVal Value As DateTime)
                If (_openingReadingTime = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _openingReadingTime.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _openingReadingTime <> Nothing) Then
                    Me._openingReadingTime = Value
                    _items = Nothing
                    OnPropertyChanged("OpeningReadingTime")
                End If
            End Set
        End Property

        Public Overridable Property LastReadingTime() As DateTime
            Get

                Return Me._lastReadingTime
            End Get
            Set(ByVal Value As DateTime)
                If (_lastReadingTime = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _lastReadingTime.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _lastReadingTime <> Nothing) Then
                    Me._lastReadingTime = Value
                    _items = Nothing
                    OnPropertyChanged("LastReadingTime")
                End If
            End Set
        End Property

        Public Overridable Property Status() As Boolean
            Get
                Return Me._status
            End Get
            Set(ByVal Value As Boolean)
                ' With False as the Boolean default, the three clauses reduce to Value being
                ' different from _status.
                If (_status = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _status.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _status <> Nothing) Then
                    Me._status = Value
                    _items = Nothing
                    OnPropertyChanged("Status")
                End If
            End Set
        End Property

        Public Overridable Property DipEventID() As Long
            Get
                Return Me._dipEventID
            End Get
            Set(ByVal Value As Long)
                If (_dipEventID = Nothing AndAlso Value <> Nothing) OrElse _
                 ((Value <> Nothing) AndAlso (Not _dipEventID.Equals(Value))) OrElse _
                (Value = Nothing AndAlso _dipEventID <> Nothing) Then
                    Me._dipEventID = Value
                    _items = Nothing
                    OnPropertyChanged("DipEventID")
                End If
            End Set
        End Property

#End Region

#Region " ReadOnly Property Items "

        ''' <summary>
        ''' Overrides the base member; XmlIgnore keeps this derived view out of XML output, where
        ''' the same values already appear through the properties.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get

                ' Built on the first read after construction or after any setter change, then
                ' returned as the same dictionary until a setter discards it. Its values were
                ' boxed when added, so a dictionary a caller already holds keeps the old values
                ' after a change.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Boxing a Long? with no value gives Nothing, so this key is always present
                    ' but holds Nothing for a record with no ID.
                    _items.Add("EntityFuelTankReconID", _entityFuelTankReconID)
                    _items.Add("EntityID", _entityID)
                    _items.Add("EntityTankID", _entityTankID)
                    _items.Add("BusinessDay", _businessDay)
                    _items.Add("CalendarDate", _calendarDate)
                    _items.Add("OpeningDip", _openingDip)
                    _items.Add("Delivery", _delivery)
                    _items.Add("Sold", _sold)
                    _items.Add("ExpectedDip", _expectedDip)
                    _items.Add("ActualDip", _actualDip)
                    _items.Add("Variance", _variance)
                    _items.Add("VarianceMTD", _varianceMTD)
                    _items.Add("OpeningReadingTime", _openingReadingTime)
                    _items.Add("LastReadingTime", _lastReadingTime)
                    _items.Add("Status", _status)
                    _items.Add("DipEventID", _dipEventID)
                End If

                Return _items
            End Get
        End Property

#End Region

#Region " Static Properties "

        ''' <summary>
        ''' Built once and then shared, so every caller gets the same instance, and a change made
        ''' through its setters is seen by all of them.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As EntityFuelTankRecon
            Get

                If _empty Is Nothing Then
                    _empty = New EntityFuelTankRecon()
                    With _empty
                        ' Goes through the setters. Nothing for the ID, Nothing (0) for the other
                        ' IDs and False for Status equal what a new instance already holds, so
                        ' they store nothing and raise no event. Each Double.MinValue differs from
                        ' 0, so it is stored and announced. The DATETIME_NULL lines change a field
                        ' only if that constant differs from the default DateTime.
                        .EntityFuelTankReconID = Nothing
                        .EntityID = Nothing
                        .EntityTankID = Nothing
                        .BusinessDay = MxConstants.DATETIME_NULL
                        .CalendarDate = MxConstants.DATETIME_NULL
                        .OpeningDip = Double.MinValue
                        .Delivery = Double.MinValue
                        .Sold = Double.MinValue
                        .ExpectedDip = Double.MinValue
                        .ActualDip = Double.MinValue
                        .Variance = Double.MinValue
                        .VarianceMTD = Double.MinValue
                        .OpeningReadingTime = MxConstants.DATETIME_NULL
                        .LastReadingTime = MxConstants.DATETIME_NULL
                        .Status = False
                        .DipEventID = Nothing
                    End With
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Returns a new collection on each call, with the properties looked up by reflection in
        ''' the same order as Items. GetProperty returns Nothing when a name has no match, so these
        ''' strings must follow any rename of a property.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim list As New PropertyInfoCollection()
            Dim type = GetType(EntityFuelTankRecon)
            list.Add(type.GetProperty("EntityFuelTankReconID"))
            list.Add(type.GetProperty("EntityID"))
            list.Add(type.GetProperty("EntityTankID"))
            list.Add(type.GetProperty("BusinessDay"))
            list.Add(type.GetProperty("CalendarDate"))
            list.Add(type.GetProperty("OpeningDip"))
            list.Add(type.GetProperty("Delivery"))
            list.Add(type.GetProperty("Sold"))
            list.Add(type.GetProperty("ExpectedDip"))
            list.Add(type.GetProperty("ActualDip"))
            list.Add(type.GetProperty("Variance"))
            list.Add(type.GetProperty("VarianceMTD"))
            list.Add(type.GetProperty("OpeningReadingTime"))
            list.Add(type.GetProperty("LastReadingTime"))
            list.Add(type.GetProperty("Status"))
            list.Add(type.GetProperty("DipEventID"))
            Return list
        End Function

        ''' <summary>
        ''' Gives the same set and order as PropertyInformation;
        ''' EntityFuelTankReconList.CreateReader passes this to MxBusinessObjectDataReader.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class
#Region " Namespaces "
End Namespace
#End Region
