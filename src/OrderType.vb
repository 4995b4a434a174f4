' Represents one order type record with six stored fields, plus an OrderTypes enumeration that
' names the known ids 1 through 13. Each setter compares the new value with the current one and
' acts only when they differ: it stores the value, clears the lazily built Items cache and calls
' OnPropertyChanged with the property name. Instances can be filled from explicit arguments, a
' data reader row, a dictionary or another OrderType, and of these constructors only the copy
' constructor goes through the setters. Empty returns one shared instance holding MinValue
' numbers, empty strings and a Nothing flag.
Imports System.Reflection
Imports RENVATEC.Utilities

<Serializable()> _
Public Class OrderType
    Inherits Brinofen.Common.Domain.EntityBase

#Region "Enumerations"

    ''' <summary>
    ''' Declared As Long so its values share OrderTypeID's type; 0 and Long.MinValue are not
    ''' members.
    ''' </summary>
    Public Enum OrderTypes As Long

        EasyOrder = 1
        StandardOrder = 2
        BlankOrder = 3
        SuggestByLevel = 4
        OnceOff = 5
        BySalesLeadTimeLevels = 6
        ProjectedOrder = 7
        UsagePerThousand = 8
        PurchasingHistory = 9
        ForecastWithMinMaxLevels = 10
        BuildToLevel = 11
        AutoSelectOrder = 12
        ASNOrder = 13

    End Enum

#End Region

#Region "Private Members"

	' local copy of the properties
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _orderTypeID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _orderFunction As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _title As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _active As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _sortOrder As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _validForAutoOrder As Boolean?
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As OrderType
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Propertys Exposed - Getter/Setter"

    ''' <summary>
    ''' Gets the OrderTypeID as an OrderTypes enumeration value
    ''' </summary>
    Public ReadOnly Property OrderTypeEnum() As OrderTypes
        Get
            ' Converts without any range check: OrderTypeID 7 gives ProjectedOrder, while the
            ' Long.MinValue held by Empty gives a value that matches no named member.
            Return CType(OrderTypeID, OrderTypes)
        End Get
    End Property

	''' <summary>
	''' Gets or Sets the instance OrderTypeID
	''' </summary>
	''' <value>The type of OrderTypeID is Long</value>
	Public Overridable Property OrderTypeID() As Long
		Get
			Return _orderTypeID
		End Get
        Set(ByVal value As Long)
            ' Boxing a Long never yields Nothing, so the first and last clauses are always False
            ' and the test reduces to Not _orderTypeID.Equals(value). Setting 5 over 5 stores
            ' nothing, raises no event and keeps the cache, while setting 5 over 4 stores it,
            ' clears the cache and raises the event.
            If CObj(_orderTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso _
         Not _orderTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orderTypeID) IsNot Nothing) Then
                _orderTypeID = value

                _items = Nothing
                OnPropertyChanged("OrderTypeID")
            End If
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the instance OrderFunction
	''' </summary>
	''' <value>The type of OrderFunction is String</value>
	Public Overridable Property OrderFunction() As String
		Get
			Return _orderFunction
		End Get
        Set(ByVal value As String)
            ' Clause order matters here. When the old value is Nothing, the first clause
            ' short-circuits before Equals is called on it, and when both values are Nothing no
            ' clause is True. Equals is ordinal and case-sensitive, so "Cycle" replacing "cycle"
            ' counts as a change.
            If _orderFunction Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _
         Not _orderFunction.Equals(value)) OrElse (value Is Nothing AndAlso _orderFunction IsNot Nothing) Then
                _orderFunction = value

                _items = Nothing
                OnPropertyChanged("OrderFunction")
            End If
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the instance Title
	''' </summary>
	''' <value>The type of Title is String</value>
	Public Overridable Property Title() As String
		Get
			Return _title
		End Get
        Set(ByVal value As String)
            ' Uses the same null-safe change test as OrderFunction, so assigning the same text
            ' twice raises OnPropertyChanged only once.
            If _title Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _
         Not _title.Equals(value)) OrElse (value Is Nothing AndAlso _title IsNot Nothing) Then
                _title = value

                _items = Nothing
                OnPropertyChanged("Title")
            End If
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the instance Active
	''' </summary>
	''' <value>The type of Active is Integer</value>
	Public Overridable Property Active() As Integer
		Get
			Return _active
		End Get
        Set(ByVal value As Integer)
            ' As with OrderTypeID, the boxed Integer is never Nothing, so only the Equals clause
            ' decides.
            If CObj(_active) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso _
         Not _active.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_active) IsNot Nothing) Then
                _active = value

                _items = Nothing
                OnPropertyChanged("Active")
            End If
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the instance SortOrder
	''' </summary>
	''' <value>The type of SortOrder is Integer</value>
	Public Overridable Property SortOrder() As Integer
		Get
			Return _sortOrder
		End Get
        Set(ByVal value As Integer)
            If CObj(_sortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso _
         Not _sortOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sortOrder) IsNot Nothing) Then
                _sortOrder = value

                _items = Nothing
                OnPropertyChanged("SortOrder")
            End If
		End Set
	End Property

    ''' <summary>
    ''' Gets or Sets the instance ValidForAutoOrder
    ''' </summary>
    ''' <value>The type of ValidForAutoOrder is Boolean</value>
    Public Overridable Property ValidForAutoOrder() As Boolean?
        Get
            Return _validForAutoOrder
        End Get
        Set(ByVal value As Boolean?)
            ' On a nullable Boolean, Is Nothing tests for no value, so all three states are
            ' covered. Nothing to True, True to False and False to Nothing each count as a change,
            ' while Nothing to Nothing or repeating the same Boolean do not.
            If _validForAutoOrder Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso _
         Not _validForAutoOrder.Equals(value)) OrElse (value Is Nothing AndAlso _validForAutoOrder IsNot Nothing) Then
                _validForAutoOrder = value

                _items = Nothing
                OnPropertyChanged("ValidForAutoOrder")
            End If
        End Set
    End Property


#End Region

#Region "Constructors"

	''' <summary>
	''' Leaves the fields at their type defaults: 0, Nothing, and a Boolean? with no value.
	''' </summary>
	Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no OnPropertyChanged calls are made during construction.
    ''' </summary>
    Public Sub New(ByVal orderTypeID As Long, ByVal orderFunction As String, ByVal title As String, ByVal active As Integer, ByVal sortOrder As Integer, ByVal validForAutoOrder As Boolean? _
    )
		' set values
		_orderTypeID = orderTypeID
		_orderFunction = orderFunction
		_title = title
		_active = active
		_sortOrder = sortOrder
        _validForAutoOrder = validForAutoOrder

    End Sub


#Region "Serialization Constructor (Data Reader)"

    ''' <summary>
    ''' Initializes a new instance of the OrderType class.
    ''' <br />Use this constructor for SmartClient Serialization when reading from a DataReader
    ''' </summary>
    ''' <param name="reader">An initialized data reader from the sproc</param>
    Public Sub New(ByVal reader As IDataReader)
        ' Delegates with closeAfterRead set to True, so this overload always closes the reader.
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Initializes a new instance of the OrderType class.
    ''' <br />Use this constructor for SmartClient Serialization when reading from a DataReader
    ''' </summary>
    ''' <param name="reader">An initialized data reader from the sproc</param>
    ''' <param name="closeAfterRead">True if the data reader should be closed after reading from it. False otherwise</param>
    Public Sub New(ByVal reader As IDataReader, closeAfterRead As Boolean)
        ' Numeric columns fall back to MinValue, and text columns and the nullable flag fall back
        ' to Nothing. The dictionary constructor uses String.Empty for text instead.
        _orderTypeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "OrderTypeID", Long.MinValue)
        _orderFunction = MxDataUtility.TryGetValueFromReader(Of String)(reader, "OrderFunction", Nothing)
        _title = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
        _active = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Active", Integer.MinValue)
        _sortOrder = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SortOrder", Integer.MinValue)
        _validForAutoOrder = MxDataUtility.TryGetValueFromReader(Of Boolean?)(reader, "ValidForAutoOrder", Nothing)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

#End Region

#Region "Serialization Constructor (Dictionary)"

	Public Sub New(ByVal dictionary As IDictionary)
		_orderTypeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "OrderTypeID", Long.MinValue)
        _orderFunction = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "OrderFunction", String.Empty)
        _title = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
		_active = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Active", Integer.MinValue)
		_sortOrder = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SortOrder", Integer.MinValue)
        _validForAutoOrder = MxDataUtility.TryGetValueFromDictionary(Of Boolean?)(dictionary, "ValidForAutoOrder", Nothing)
    End Sub

#End Region

#Region "Copy Constructor"

    ''' <summary>
    ''' Copies through the setters, so each value that differs from the new instance's defaults
    ''' raises OnPropertyChanged. For example, a source with SortOrder 0 and ValidForAutoOrder
    ''' Nothing raises no event for those two. A Nothing source throws on the first line.
    ''' </summary>
    Public Sub New(ByVal source As OrderType)
        OrderTypeID = source.OrderTypeID
        OrderFunction = source.OrderFunction
        Title = source.Title
        Active = source.Active
        SortOrder = source.SortOrder
        ValidForAutoOrder = source.ValidForAutoOrder
    End Sub

#End Region

#End Region

#Region "Items Property"

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
            ' The cache is rebuilt only after a setter has cleared it; an assignment that the
            ' setter's test rejects leaves the existing dictionary in place.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("OrderTypeID", _orderTypeID)
                _items.Add("OrderFunction", _orderFunction)
                _items.Add("Title", _title)
                _items.Add("Active", _active)
                _items.Add("SortOrder", _sortOrder)
                ' The nullable flag is boxed here, so a missing value is stored as Nothing and a
                ' set one as a plain Boolean.
                _items.Add("ValidForAutoOrder", _validForAutoOrder)
            End If

			Return _items
		End Get
	End Property


#End Region

#Region "Static Properties"

    Public Shared ReadOnly Property Empty() As OrderType
        Get
            ' The instance is created once on the first read and shared afterwards. Setting
            ' ValidForAutoOrder to Nothing below does nothing, because the new instance already
            ' holds no value, so it raises no event.
            If _empty Is Nothing Then
                Dim emptyInstance As New OrderType()

                With emptyInstance
                    .OrderTypeID = Long.MinValue
                    .OrderFunction = String.Empty
                    .Title = String.Empty
                    .Active = Integer.MinValue
                    .SortOrder = Integer.MinValue
                    .ValidForAutoOrder = Nothing
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

#End Region

#Region "Property Information Methods"

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfoCol As New PropertyInfoCollection

        ' Lists the six stored properties by name in the same order as Items, leaving out
        ' OrderTypeEnum. GetProperty returns Nothing for a name that no longer matches a property.
        With GetType(OrderType)
            propertyInfoCol.Add(.GetProperty("OrderTypeID"))
            propertyInfoCol.Add(.GetProperty("OrderFunction"))
            propertyInfoCol.Add(.GetProperty("Title"))
            propertyInfoCol.Add(.GetProperty("Active"))
            propertyInfoCol.Add(.GetProperty("SortOrder"))
            propertyInfoCol.Add(.GetProperty("ValidForAutoOrder"))
        End With

        Return propertyInfoCol
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns the same six properties as PropertyInformation, in a new collection on each
        ' call.
        Return PropertyInformation()
    End Function

#End Region

End Class
