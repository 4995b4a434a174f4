' Models a per-entity time exception for one calendar day, with open and close time strings, a
' comment, an Int32 IsClosed value and two child lists of order-channel and delivery-channel
' exceptions. Every setter applies a change test that fires OnPropertyChanged only on a real
' change and resets the cached Items snapshot. The reader constructor fills only the scalar
' fields, so both child lists stay Nothing. The dictionary and explicit-value constructors can
' supply the lists. ReaderPropertyInformation matches this by listing only the seven scalar
' properties, while PropertyInformation lists all nine. The copy constructor duplicates scalars
' but assigns the child lists by reference, so a copy shares them with its source.
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class EntityTimeException
	Inherits EntityBase

#Region "PRIVATE MEMBERS"

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityTimeExceptionID As Int32
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _calendarDay As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _openTime As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _closeTime As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _comment As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _orderChannels As EntityOrderChannelTimeExceptionList
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _deliveryChannels As EntityDeliveryChannelTimeExceptionList
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isClosed As Int32 = 0

#End Region

#Region "PUBLIC OBJECT PROPERTIES"

    Public Overridable Property EntityTimeExceptionID() As Int32
        Get
            Return _entityTimeExceptionID
        End Get
        Set(ByVal value As Int32)
            ' AndAlso binds tighter than OrElse, so this is three cases that together mean the old
            ' and new values differ. For example, 0 to 9 matches the first case, 9 to 3 matches
            ' the second, and 3 to 3 matches none, which keeps both the event and the Items cache
            ' untouched.
            If Me._entityTimeExceptionID = Nothing AndAlso value <> Nothing OrElse (Not value = Nothing AndAlso Not Me._entityTimeExceptionID.Equals(value) OrElse value = Nothing AndAlso Not Me._entityTimeExceptionID = Nothing) Then
                Me._entityTimeExceptionID = value
                _items = Nothing
                OnPropertyChanged("EntityTimeExceptionID")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            ' This is the same test on Int64, where Nothing means 0.
            If Me._entityID = Nothing AndAlso value <> Nothing OrElse (Not value = Nothing AndAlso Not Me._entityID.Equals(value) OrElse value = Nothing AndAlso Not Me._entityID = Nothing) Then
                Me._entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property CalendarDay() As DateTime
        Get
            Return _calendarDay
        End Get
        Set(ByVal value As DateTime)
            ' For DateTime, Nothing compares as DateTime.MinValue, the default value. A change
            ' from the default to any other day matches the first case, and setting the same day
            ' and time again raises nothing.
            If Me._calendarDay = Nothing AndAlso value <> Nothing OrElse (Not value = Nothing AndAlso Not Me._calendarDay.Equals(value) OrElse value = Nothing AndAlso Not Me._calendarDay = Nothing) Then
                Me._calendarDay = value
                _items = Nothing
                OnPropertyChanged("CalendarDay")
            End If
        End Set
    End Property

    Public Overridable Property OpenTime() As String
        Get
            Return _openTime
        End Get
        Set(ByVal value As String)
            ' The null checks come first so Equals is never called on a null _openTime. For
            ' example, Nothing to a time string stops at the first case. Equals is ordinal, so
            ' strings differing only in case count as a change.
            If Me._openTime Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._openTime.Equals(value) OrElse value Is Nothing AndAlso Me._openTime IsNot Nothing) Then
                Me._openTime = value
                _items = Nothing
                OnPropertyChanged("OpenTime")
            End If
        End Set
    End Property

    Public Overridable Property CloseTime() As String
        Get
            Return _closeTime
        End Get
        Set(ByVal value As String)
            If Me._closeTime Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._closeTime.Equals(value) OrElse value Is Nothing AndAlso Me._closeTime IsNot Nothing) Then
                Me._closeTime = value
                _items = Nothing
                OnPropertyChanged("CloseTime")
            End If
        End Set
    End Property

    Public Overridable Property Comment() As String
        Get
            Return _comment
        End Get
        Set(ByVal value As String)
            If Me._comment Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._comment.Equals(value) OrElse value Is Nothing AndAlso Me._comment IsNot Nothing) Then
                Me._comment = value
                _items = Nothing
                OnPropertyChanged("Comment")
            End If
        End Set
    End Property

    Public Overridable Property OrderChannels() As EntityOrderChannelTimeExceptionList
        Get
            Return _orderChannels
        End Get
        Set(ByVal value As EntityOrderChannelTimeExceptionList)
            ' List(Of T) does not override Equals, so this compares references. Assigning the same
            ' list instance raises nothing, while a different list with identical contents raises
            ' PropertyChanged. Items added to the current list raise nothing here.
            If Me._orderChannels Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._orderChannels.Equals(value) OrElse value Is Nothing AndAlso Me._orderChannels IsNot Nothing) Then
                Me._orderChannels = value
                _items = Nothing
                OnPropertyChanged("OrderChannels")
            End If
        End Set
    End Property

    Public Overridable Property DeliveryChannels() As EntityDeliveryChannelTimeExceptionList
        Get
            Return _deliveryChannels
        End Get
        Set(ByVal value As EntityDeliveryChannelTimeExceptionList)
            If Me._deliveryChannels Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._deliveryChannels.Equals(value) OrElse value Is Nothing AndAlso Me._deliveryChannels IsNot Nothing) Then
                Me._deliveryChannels = value
                _items = Nothing
                OnPropertyChanged("DeliveryChannels")
            End If
        End Set
    End Property

    Public Overridable Property IsClosed() As Int32
        Get
            Return _isClosed
        End Get
        Set(ByVal value As Int32)
            ' For the Int32 IsClosed value, 0 to 1 matches the first case and 1 to 0 matches the
            ' last, so either direction raises PropertyChanged.
            If Me._isClosed = Nothing AndAlso value <> Nothing OrElse (Not value = Nothing AndAlso Not Me._isClosed.Equals(value) OrElse value = Nothing AndAlso Not Me._isClosed = Nothing) Then
                Me._isClosed = value
                _items = Nothing
                OnPropertyChanged("IsClosed")
            End If
        End Set
    End Property

#End Region

#Region "CONSTRUCTOR(S) AND FINALIZER(s)"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Fields are written directly, so no events are raised. The two lists are stored as the given
    ''' references, not copied.
    ''' </summary>
    Public Sub New(ByVal entityTimeExceptionID As Int32, ByVal entityID As Int64, ByVal calendarDay As DateTime, ByVal openTime As String, ByVal closeTime As String, ByVal comment As String, ByVal orderChannels As EntityOrderChannelTimeExceptionList, ByVal deliveryChannels As EntityDeliveryChannelTimeExceptionList, ByVal isClosed As Int32)
        MyBase.New()
        Me._entityTimeExceptionID = entityTimeExceptionID
        Me._entityID = entityID
        Me._calendarDay = calendarDay
        Me._openTime = openTime
        Me._closeTime = closeTime
        Me._comment = comment
        Me._orderChannels = orderChannels
        Me._deliveryChannels = deliveryChannels
        Me._isClosed = isClosed
    End Sub

    Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	'''     Creates a new object from a data reader. If closeAfterRead is sent as false,
	'''     then the caller is responsible for closing the reader after calling this constructor.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		MyBase.New()

        ' Reads the current row only, so the caller must have positioned the reader first.
        ' OrderChannels and DeliveryChannels are never read here and keep their default of
        ' Nothing.
        Me._entityTimeExceptionID = DataHelper.TryGetValueFromReader(reader, "EntityTimeExceptionID", Int32.MinValue)
        Me._entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
        ' MxConstants.DATETIME_NULL is the fallback passed for CalendarDay, the same value that
        ' Empty assigns.
        Me._calendarDay = DataHelper.TryGetValueFromReader(reader, "CalendarDay", MxConstants.DATETIME_NULL)
        ' The reader path passes Nothing as the fallback for the three strings, while the
        ' dictionary path below passes String.Empty.
        Me._openTime = DataHelper.TryGetValueFromReader(reader, "OpenTime", DirectCast(Nothing, String))
        Me._closeTime = DataHelper.TryGetValueFromReader(reader, "CloseTime", DirectCast(Nothing, String))
        Me._comment = DataHelper.TryGetValueFromReader(reader, "Comment", DirectCast(Nothing, String))
        Me._isClosed = DataHelper.TryGetValueFromReader(reader, "IsClosed", 0)

        If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	Public Sub New(ByVal dictionary As IDictionary)
		MyBase.New()

        Me._entityTimeExceptionID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityTimeExceptionID", Int32.MinValue)
        Me._entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
        Me._calendarDay = DataHelper.TryGetValueFromDictionary(dictionary, "CalendarDay", MxConstants.DATETIME_NULL)
        Me._openTime = DataHelper.TryGetValueFromDictionary(dictionary, "OpenTime", String.Empty)
        Me._closeTime = DataHelper.TryGetValueFromDictionary(dictionary, "CloseTime", String.Empty)
        Me._comment = DataHelper.TryGetValueFromDictionary(dictionary, "Comment", String.Empty)
        ' Only the dictionary path can fill the child lists. The fallback is Nothing, matching
        ' what the reader path leaves behind.
        Me._orderChannels = DataHelper.TryGetValueFromDictionary(dictionary, "OrderChannels", DirectCast(Nothing, EntityOrderChannelTimeExceptionList))
        Me._deliveryChannels = DataHelper.TryGetValueFromDictionary(dictionary, "DeliveryChannels", DirectCast(Nothing, EntityDeliveryChannelTimeExceptionList))
        Me._isClosed = DataHelper.TryGetValueFromDictionary(dictionary, "IsClosed", 0)
    End Sub

    Public Sub New(ByVal source As EntityTimeException)
        MyBase.New()

        ' Copying through the setters raises PropertyChanged on this fresh object for every value
        ' that differs from its type default.
        Me.EntityTimeExceptionID = source.EntityTimeExceptionID
        Me.EntityID = source.EntityID
        Me.CalendarDay = source.CalendarDay
        Me.OpenTime = source.OpenTime
        Me.CloseTime = source.CloseTime
        Me.Comment = source.Comment
        ' Both child lists are assigned by reference, so the copy and source hold the same list
        ' objects, and adding an item through one shows in the other.
        Me.OrderChannels = source.OrderChannels
        Me.DeliveryChannels = source.DeliveryChannels
        Me.IsClosed = source.IsClosed
    End Sub

#End Region

#Region "IDENTITY"

	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' If our internal state has been reset, then recompile the items
			If _items Is Nothing Then
				' Rebuilt lazily after any setter clears it. The two list entries hold references,
				' so later edits inside those lists show through a cached snapshot without a
				' rebuild.
				_items = New Dictionary(Of String, Object)
				_items.Add("EntityTimeExceptionID", _entityTimeExceptionID)
				_items.Add("EntityID", _entityID)
                _items.Add("CalendarDay", _calendarDay)
                _items.Add("OpenTime", _openTime)
                _items.Add("CloseTime", _closeTime)
                _items.Add("Comment", _comment)
                _items.Add("OrderChannels", _orderChannels)
                _items.Add("DeliveryChannels", _deliveryChannels)
                _items.Add("IsClosed", _isClosed)
            End If

			' Return the items collection now...
			Return _items
		End Get
	End Property

#End Region

#Region "NULL OBJECT SUPPORT"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntityTimeException
	Public Shared ReadOnly Property [Empty]() As EntityTimeException
		Get
			' Lazy-load our empty object instance.
			If _empty Is Nothing Then
				Dim emptyInstance As New EntityTimeException()

				' Set the default properties to be null on the empty instance
                emptyInstance.EntityTimeExceptionID = Int32.MinValue
                emptyInstance.EntityID = Int64.MinValue
                emptyInstance.CalendarDay = MxConstants.DATETIME_NULL
                emptyInstance.OpenTime = String.Empty
                emptyInstance.CloseTime = String.Empty
                emptyInstance.Comment = String.Empty
                emptyInstance.OrderChannels = Nothing
                emptyInstance.DeliveryChannels = Nothing
                emptyInstance.IsClosed = 0
				_empty = emptyInstance
            End If

			' Return the instance
			Return _empty
		End Get
	End Property

#End Region

#Region "SUPPORTING METHODS AND FUNCTIONS"

	''' <summary>
	'''     Creates a dynamic collection of property information using Reflection indicating
	'''     the Serializable Public Instance properties for this object.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		' Lists all nine properties in this order, including both child lists. Each name string
		' must match a property exactly, or GetProperty returns Nothing.
		Dim coll As New PropertyInfoCollection()
		With GetType(EntityTimeException)
            coll.Add(.GetProperty("EntityTimeExceptionID"))
            coll.Add(.GetProperty("EntityID"))
            coll.Add(.GetProperty("CalendarDay"))
            coll.Add(.GetProperty("OpenTime"))
            coll.Add(.GetProperty("CloseTime"))
            coll.Add(.GetProperty("Comment"))
            coll.Add(.GetProperty("OrderChannels"))
            coll.Add(.GetProperty("DeliveryChannels"))
            coll.Add(.GetProperty("IsClosed"))
        End With
		Return coll
	End Function

	''' <summary>
	'''     Creates a dynamic collection of property information using Reflection indicating
	'''     the Serializable Public Instance properties for this object, for use by data readers.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Set up our collection outside of the with statement, so that types are not converted from Object
        Dim coll As New PropertyInfoCollection()
        ' Leaves out OrderChannels and DeliveryChannels, so CreateReader on the list exposes seven
        ' scalar columns, the same set the reader constructor fills.
        With GetType(EntityTimeException)
            coll.Add(.GetProperty("EntityTimeExceptionID"))
            coll.Add(.GetProperty("EntityID"))
            coll.Add(.GetProperty("CalendarDay"))
            coll.Add(.GetProperty("OpenTime"))
            coll.Add(.GetProperty("CloseTime"))
            coll.Add(.GetProperty("Comment"))
            coll.Add(.GetProperty("IsClosed"))
        End With
        Return coll
    End Function

#End Region

End Class
