' Holds one forecasting adjustment record as a serializable business object: identifiers, a name,
' a position, an entity, a whole-day scale, two dates, and the original forecast amount and
' quantity, plus a separately assigned list of periods. Instances come from full arguments, from
' the current row of a data reader, from a dictionary, or by copying another instance. Each of the
' eleven data property setters clears the cached Items dictionary, so the next read of Items
' rebuilds it from the current fields. Missing values are marked with sentinels such as MinValue
' or MxConstants.DATETIME_NULL, matching the shared Empty instance. PropertyInformation exposes
' the same eleven properties through reflection.
Imports System.Collections.Generic
Imports Brinofen.BusinessObjects.Interfaces
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.ClientBusinessObjects
Imports Brinofen.BusinessObjects.Utility


Namespace Projections

    ''' <summary>
    ''' ForecastingAdjustmentType for projections
    ''' </summary>
    <Serializable()> _
    Public Class ForecastingAdjustmentType
        Inherits MxBusinessObject


        ''' <summary>
        ''' Periods is not part of Items or PropertyInformation, and no constructor sets it,
        ''' including the copy constructor, so a copy starts with Periods as Nothing. Its setter
        ''' does not clear the Items cache, unlike the other setters.
        ''' </summary>
        Private _periods As ForecastingAdjustmentTypePeriodList
        Public Property Periods() As ForecastingAdjustmentTypePeriodList
            Get
                Return _periods
            End Get
            Set(ByVal value As ForecastingAdjustmentTypePeriodList)
                _periods = value
            End Set
        End Property

        ''' <summary>
        ''' Convienece method to add this as a SpecialEvent to an Adjustment Info Container
        ''' </summary>
        ''' <param name="info"></param>
        ''' <remarks>This is one way to make it easy to hydrate the data structure.</remarks>
        Public Sub AddToAdjustmentInfo(ByVal info As ForecastingAdjustmentInfo)
            ' Adds this instance itself, not a copy, to info.SpecialEvents, so later property
            ' changes on this object are visible through the container; a Nothing info raises a
            ' NullReferenceException here.
            info.SpecialEvents.Add(Me)
        End Sub

#Region "Properties"

        Public Property ForecastAdjustmentTypeID() As Int32
            Get
                Return _forecastAdjustmentTypeID
            End Get
            Set(ByVal value As Int32)
                _forecastAdjustmentTypeID = value
                ' Discarding _items makes the next read of Items rebuild the dictionary with the
                ' new value; without this, Items would keep returning the values captured before
                ' the change. Every setter below repeats this step.
                _items = Nothing
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _forecastAdjustmentTypeID As Int32
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
                _items = Nothing
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _name As String

        Public Property Position() As Int32
            Get
                Return _position
            End Get
            Set(ByVal value As Int32)
                _position = value
                _items = Nothing
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _position As Int32

        Public Property EntityID() As Int64
            Get
                Return _entityID
            End Get
            Set(ByVal value As Int64)
                _entityID = value
                _items = Nothing
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _entityID As Int64

        Public Property WholeDayScale() As Double
            Get
                Return _wholeDayScale
            End Get
            Set(ByVal value As Double)
                _wholeDayScale = value
                _items = Nothing
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _wholeDayScale As Double = 0.0

        Public Property CreateOnDate() As DateTime
            Get
                Return _createOnDate
            End Get
            Set(ByVal value As DateTime)
                _createOnDate = value
                _items = Nothing
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _createOnDate As DateTime

        Public Property ActionItemID() As Int32
            Get
                Return _actionItemID
            End Get
            Set(ByVal value As Int32)
                _actionItemID = value
                _items = Nothing
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _actionItemID As Int32

        Public Property ActionItemInstanceID() As Int32
            Get
                Return _actionItemInstanceID
            End Get
            Set(ByVal value As Int32)
                _actionItemInstanceID = value
                _items = Nothing
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _actionItemInstanceID As Int32

        Public Property OriginalForecastAmount() As Decimal
            Get
                Return _originalForecastAmount
            End Get
            Set(ByVal value As Decimal)
                _originalForecastAmount = value
                _items = Nothing
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _originalForecastAmount As Decimal

        Public Property OriginalForecastQuantity() As Double
            Get
                Return _originalForecastQuantity
            End Get
            Set(ByVal value As Double)
                _originalForecastQuantity = value
                _items = Nothing
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _originalForecastQuantity As Double

        Public Property ApplyToDate() As DateTime
            Get
                Return _applyToDate
            End Get
            Set(ByVal value As DateTime)
                _applyToDate = value
                _items = Nothing
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _applyToDate As DateTime

#End Region

#Region "ctors"

        ''' <summary>
        ''' Leaves every field at its language default (0, Nothing, DateTime.MinValue) rather than
        ''' the sentinels that Empty uses, so a new blank instance and Empty differ in every field
        ''' except WholeDayScale.
        ''' </summary>
        Public Sub New()
        End Sub


        'new object completely popullated
        Public Sub New( _
            ByVal forecastAdjustmentTypeID As Int32, _
            ByVal name As String, _
            ByVal position As Int32, _
            ByVal entityID As Int64, _
            ByVal wholeDayScale As Double, _
            ByVal createOnDate As DateTime, _
            ByVal actionItemID As Int32, _
            ByVal actionItemInstanceID As Int32, _
            ByVal originalForecastAmount As Decimal, _
            ByVal originalForecastQuantity As Double, _
            ByVal applyToDate As DateTime)


            ' Fields are written directly rather than through the setters; this skips nothing,
            ' because _items is still Nothing while the object is being constructed.
            _forecastAdjustmentTypeID = forecastAdjustmentTypeID
            _name = name
            _position = position
            _entityID = entityID
            _wholeDayScale = wholeDayScale
            _createOnDate = createOnDate
            _actionItemID = actionItemID
            _actionItemInstanceID = actionItemInstanceID
            _originalForecastAmount = originalForecastAmount
            _originalForecastQuantity = originalForecastQuantity
            _applyToDate = applyToDate
        End Sub


        'new object from data reader
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' Each column is looked up by name with a fallback passed as the third argument; the
            ' fallbacks match the sentinels in Empty except Name, which falls back to Nothing here
            ' but to String.Empty in Empty and in the dictionary constructor.
            _forecastAdjustmentTypeID = MxDataUtility.TryGetValueFromReader(reader, "ForecastAdjustmentTypeID", System.Int32.MinValue)
            _name = MxDataUtility.TryGetValueFromReader(reader, "Name", CType(Nothing, String))
            _position = MxDataUtility.TryGetValueFromReader(reader, "Position", System.Int32.MinValue)
            _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", System.Int64.MinValue)
            _wholeDayScale = MxDataUtility.TryGetValueFromReader(reader, "WholeDayScale", CType(0.0, Double))
            _createOnDate = MxDataUtility.TryGetValueFromReader(reader, "CreateOnDate", MxConstants.DATETIME_NULL)
            _actionItemID = MxDataUtility.TryGetValueFromReader(reader, "ActionItemID", System.Int32.MinValue)
            _actionItemInstanceID = MxDataUtility.TryGetValueFromReader(reader, "ActionItemInstanceID", System.Int32.MinValue)
            _originalForecastAmount = MxDataUtility.TryGetValueFromReader(reader, "OriginalForecastAmount", Decimal.MinValue)
            _originalForecastQuantity = MxDataUtility.TryGetValueFromReader(reader, "OriginalForecastQuantity", Double.MinValue)
            _applyToDate = MxDataUtility.TryGetValueFromReader(reader, "ApplyToDate", MxConstants.DATETIME_NULL)

            ' Reader.Read is never called here, so the values come from whatever row the reader is
            ' already on and the caller must advance it first. Closing is the default, which
            ' allows one object per reader; pass False when building objects from several rows of
            ' the same reader.
            If closeAfterRead Then reader.Close()
        End Sub


        'new object from dictionary
        'used for fle exports and other conditions where we might not have the same datareader.
        Public Sub New(ByVal dictionary As IDictionary)
            _forecastAdjustmentTypeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastAdjustmentTypeID", System.Int32.MinValue)
            ' Name falls back to String.Empty here, not to Nothing as in the reader constructor,
            ' so the same missing name yields a different value depending on the source.
            _name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Name", String.Empty)
            _position = MxDataUtility.TryGetValueFromDictionary(dictionary, "Position", System.Int32.MinValue)
            _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", System.Int64.MinValue)
            _wholeDayScale = MxDataUtility.TryGetValueFromDictionary(dictionary, "WholeDayScale", CType(0.0, Double))
            _createOnDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "CreateOnDate", MxConstants.DATETIME_NULL)
            _actionItemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ActionItemID", System.Int32.MinValue)
            _actionItemInstanceID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ActionItemInstanceID", System.Int32.MinValue)
            _originalForecastAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "OriginalForecastAmount", Decimal.MinValue)
            _originalForecastQuantity = MxDataUtility.TryGetValueFromDictionary(dictionary, "OriginalForecastQuantity", Double.MinValue)
            _applyToDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "ApplyToDate", MxConstants.DATETIME_NULL)
        End Sub


        'new object copied from other
        Public Sub New(ByVal source As ForecastingAdjustmentType)
            ' A Nothing source raises a NullReferenceException. Copying goes through the setters,
            ' and each one clears _items, which is already Nothing at this point. Periods is not
            ' copied.
            Me.ForecastAdjustmentTypeID = source.ForecastAdjustmentTypeID
            Me.Name = source.Name
            Me.Position = source.Position
            Me.EntityID = source.EntityID
            Me.WholeDayScale = source.WholeDayScale
            Me.CreateOnDate = source.CreateOnDate
            Me.ActionItemID = source.ActionItemID
            Me.ActionItemInstanceID = source.ActionItemInstanceID
            Me.OriginalForecastAmount = source.OriginalForecastAmount
            Me.OriginalForecastQuantity = source.OriginalForecastQuantity
            Me.ApplyToDate = source.ApplyToDate
        End Sub


#End Region

#Region "Properties Dictionary"

        ''' <summary>
        ''' Lazily built cache mapping each property name to its value. The keys are the property
        ''' names in the same order as PropertyInformation, and any setter resets it to Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' XmlIgnore keeps this derived, read-only cache out of XML serialization; it can always be
        ''' rebuilt from the fields.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built only when absent. It holds the field values as they are at build time,
                ' with value types boxed as copies, so editing the returned dictionary does not
                ' change the fields. For example, after reading Items, setting Position = 5 clears
                ' the cache, and the next read returns a new dictionary holding 5 under
                ' "Position".
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)

                    _items.Add("ForecastAdjustmentTypeID", _forecastAdjustmentTypeID)
                    _items.Add("Name", _name)
                    _items.Add("Position", _position)
                    _items.Add("EntityID", _entityID)
                    _items.Add("WholeDayScale", _wholeDayScale)
                    _items.Add("CreateOnDate", _createOnDate)
                    _items.Add("ActionItemID", _actionItemID)
                    _items.Add("ActionItemInstanceID", _actionItemInstanceID)
                    _items.Add("OriginalForecastAmount", _originalForecastAmount)
                    _items.Add("OriginalForecastQuantity", _originalForecastQuantity)
                    _items.Add("ApplyToDate", _applyToDate)
                End If

                Return _items
            End Get
        End Property


#End Region

#Region "Empty Object"

        Public Shared ReadOnly Property Empty() As ForecastingAdjustmentType
            Get
                ' Created on first use and then shared by every caller for the life of the
                ' process. Its properties have public setters, so any change made through them is
                ' seen by every later caller of Empty.
                If _empty Is Nothing Then
                    Dim emptyInstance As New ForecastingAdjustmentType
                    With emptyInstance
                        ' Set through the setters, using the same sentinels that the dictionary
                        ' constructor uses for missing keys. A caller can therefore test for a
                        ' missing value by comparing a field with the matching field of Empty.
                        .ForecastAdjustmentTypeID = System.Int32.MinValue
                        .Name = String.Empty
                        .Position = System.Int32.MinValue
                        .EntityID = System.Int64.MinValue
                        .WholeDayScale = CType(0.0, Double)
                        .CreateOnDate = MxConstants.DATETIME_NULL
                        .ActionItemID = System.Int32.MinValue
                        .ActionItemInstanceID = System.Int32.MinValue
                        .OriginalForecastAmount = Decimal.MinValue
                        .OriginalForecastQuantity = Double.MinValue
                        .ApplyToDate = MxConstants.DATETIME_NULL
                    End With
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private Shared _empty As ForecastingAdjustmentType

#End Region

#Region "Static Methods"


        ''' <summary>
        ''' Builds a new collection on every call. Each name is resolved with Type.GetProperty,
        ''' which returns Nothing for a name that matches no public property, so renaming a property
        ''' without updating its string here would add Nothing to the collection. The order matches
        ''' the keys of Items, and Periods is left out.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim info As New PropertyInfoCollection

            Dim objectType As Type = GetType(ForecastingAdjustmentType)

            info.Add(objectType.GetProperty("ForecastAdjustmentTypeID"))
            info.Add(objectType.GetProperty("Name"))
            info.Add(objectType.GetProperty("Position"))
            info.Add(objectType.GetProperty("EntityID"))
            info.Add(objectType.GetProperty("WholeDayScale"))
            info.Add(objectType.GetProperty("CreateOnDate"))
            info.Add(objectType.GetProperty("ActionItemID"))
            info.Add(objectType.GetProperty("ActionItemInstanceID"))
            info.Add(objectType.GetProperty("OriginalForecastAmount"))
            info.Add(objectType.GetProperty("OriginalForecastQuantity"))
            info.Add(objectType.GetProperty("ApplyToDate"))
            Return info
        End Function


#End Region

    End Class


End Namespace
