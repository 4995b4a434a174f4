' Defines a bindable order detail line holding a detail ID, an order ID, an item ID, a quantity,
' an item code and a description, plus a list type that loads lines from a data reader. Each
' setter compares the new value, stores it, clears the cached Items dictionary and raises
' OnPropertyChanged. The constructors, which take field values, the current row of an IDataReader
' or an IDictionary, write the fields directly. PropertyInformation supplies the property set for
' the list's CreateReader. The order record's Details property holds a list of this type.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Mobile

	''' <summary>
	''' Represents a BLL MobileCreatedOrderDetailClient.
	''' </summary>
	<Serializable()> _
	Public Class MobileCreatedOrderDetailClient
        Inherits EntityBase

#Region "Members"

        ''' <summary>
        ''' The constructors write these fields directly, which bypasses the comparison, the cache
        ''' reset and the event in the setters.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _mobileCreatedOrderDetailsID As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _mobileCreatedOrderID As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _quantity As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _description As String

        ''' <summary>
        ''' Shared holder for the lazily created Empty instance; every caller receives the same
        ''' object.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As MobileCreatedOrderDetailClient
        ''' <summary>
        ''' Cached result of Items; it is set back to Nothing by every setter whose value changes.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

        Public Overridable Property MobileCreatedOrderDetailsID() As Int32
            Get
                Return _mobileCreatedOrderDetailsID
            End Get
            Set(ByVal value As Int32)
                ' A boxed Int32 is never Nothing, so only the Equals test can make this condition
                ' True; setting 7 over 7 does nothing at all.
                If (CObj(_mobileCreatedOrderDetailsID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _mobileCreatedOrderDetailsID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_mobileCreatedOrderDetailsID) Is Nothing) Then
                    _mobileCreatedOrderDetailsID = value

                    ' The cache is cleared before the event is raised, so a handler that reads Items
                    ' during the event sees the new value.
                    _items = Nothing
                    Me.OnPropertyChanged("MobileCreatedOrderDetailsID")
                End If
            End Set
        End Property

        Public Overridable Property MobileCreatedOrderID() As Int32
            Get
                Return _mobileCreatedOrderID
            End Get
            Set(ByVal value As Int32)
                ' The reader and dictionary constructors pass Int32.MinValue as the default here,
                ' so setting 0 on such an instance counts as a change and raises the event.
                If (CObj(_mobileCreatedOrderID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _mobileCreatedOrderID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_mobileCreatedOrderID) Is Nothing) Then
                    _mobileCreatedOrderID = value

                    _items = Nothing
                    Me.OnPropertyChanged("MobileCreatedOrderID")
                End If
            End Set
        End Property

        Public Overridable Property ItemID() As Int64
            Get
                Return _itemID
            End Get
            Set(ByVal value As Int64)
                ' The reader and dictionary constructors pass 0 as the default here, not the
                ' Int64.MinValue that the order record uses for VendorID and EntityID.
                If (CObj(_itemID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_itemID) Is Nothing) Then
                    _itemID = value

                    _items = Nothing
                    Me.OnPropertyChanged("ItemID")
                End If
            End Set
        End Property

        Public Overridable Property Quantity() As Decimal
            Get
                Return _quantity
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value and ignores scale, so 1.0 and 1.00 are
                ' equal, and setting one over the other raises no event.
                If (CObj(_quantity) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _quantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_quantity) Is Nothing) Then
                    _quantity = value

                    _items = Nothing
                    Me.OnPropertyChanged("Quantity")
                End If
            End Set
        End Property

        Public Overridable Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                ' The OrElse chain keeps _itemCode.Equals from running while _itemCode is Nothing,
                ' and the comparison is ordinal and case-sensitive.
                If (_itemCode Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso Not _itemCode Is Nothing) Then
                    _itemCode = value

                    _items = Nothing
                    Me.OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property

        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                ' Assigning Nothing over Nothing, or an equal string, leaves the cache and the
                ' listeners untouched, whereas String.Empty replacing Nothing counts as a change.
                If (_description Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso Not _description Is Nothing) Then
                    _description = value

                    _items = Nothing
                    Me.OnPropertyChanged("Description")
                End If
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Class constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Class constructor.
        ''' </summary>
        Public Sub New(ByVal mobileCreatedOrderDetailsID As Int32, _
                                ByVal mobileCreatedOrderID As Int32, _
                                ByVal itemID As Int64, _
                                ByVal quantity As Decimal, _
                                ByVal itemCode As String, _
                                ByVal description As String)
            ' Values are stored as given, with no range or null checks; for example, a negative
            ' quantity or a Nothing item code is kept as is.
            MyBase.New()
            _mobileCreatedOrderDetailsID = mobileCreatedOrderDetailsID
            _mobileCreatedOrderID = mobileCreatedOrderID
            _itemID = itemID
            _quantity = quantity
            _itemCode = itemCode
            _description = description
        End Sub

        ''' <summary>
        ''' Class constructor from <see cref="IDataReader" />.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after this one row; the list constructor passes False instead so
            ' that it can keep reading.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Class constructor from <see cref="IDataReader" />.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            ' The row must already be current. The defaults passed differ by field: 0 for the
            ' detail ID, Int32.MinValue for the order ID, 0L for ItemID, Decimal.Zero for Quantity
            ' and Nothing for both strings.
            _mobileCreatedOrderDetailsID = DataHelper.TryGetValueFromReader(reader, "MobileCreatedOrderDetailsID", 0)
            _mobileCreatedOrderID = DataHelper.TryGetValueFromReader(reader, "MobileCreatedOrderID", Int32.MinValue)
            _itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", 0L)
            _quantity = DataHelper.TryGetValueFromReader(reader, "Quantity", Decimal.Zero)
            _itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", DirectCast(Nothing, String))
            _description = DataHelper.TryGetValueFromReader(reader, "Description", DirectCast(Nothing, String))

            ' After this Close the same reader cannot be used for any further rows.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Class constructor from <see cref="IDictionary" />.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            ' Passes the same defaults as the reader constructor, including Nothing for both
            ' strings, unlike the order record, whose dictionary constructor uses String.Empty.
            _mobileCreatedOrderDetailsID = DataHelper.TryGetValueFromDictionary(dictionary, "MobileCreatedOrderDetailsID", 0)
            _mobileCreatedOrderID = DataHelper.TryGetValueFromDictionary(dictionary, "MobileCreatedOrderID", Int32.MinValue)
            _itemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", 0L)
            _quantity = DataHelper.TryGetValueFromDictionary(dictionary, "Quantity", Decimal.Zero)
            _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", DirectCast(Nothing, String))
            _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", DirectCast(Nothing, String))
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Gets the <see cref="Dictionary(Of String, Object)" /> containing 
        ''' the properties and values of this instance.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Rebuilt from the fields on the first read after a change; because it holds boxed
                ' copies, a later setter call does not alter a dictionary that was already
                ' returned, and only replaces the cache.
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("MobileCreatedOrderDetailsID", _mobileCreatedOrderDetailsID)
                    _items.Add("MobileCreatedOrderID", _mobileCreatedOrderID)
                    _items.Add("ItemID", _itemID)
                    _items.Add("Quantity", _quantity)
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("Description", _description)
                End If

                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Gets an empty <see cref="MobileCreatedOrderDetailClient" />.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As MobileCreatedOrderDetailClient
            Get
                ' The detail ID, ItemID and Quantity are set to their type defaults, and the
                ' strings to Nothing, which are the values the fields already hold, so those
                ' assignments raise no events; only MobileCreatedOrderID changes, from 0 to
                ' Int32.MinValue.
                If (_empty Is Nothing) Then
                    Dim emptyInstance As New MobileCreatedOrderDetailClient()
                    With emptyInstance
                        .MobileCreatedOrderDetailsID = 0
                        .MobileCreatedOrderID = Int32.MinValue
                        .ItemID = 0L
                        .Quantity = Decimal.Zero
                        .ItemCode = Nothing
                        .Description = Nothing
                    End With
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="PropertyInfoCollection" /> for the entity.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim retValue As New PropertyInfoCollection()
            Dim objectType As Type = GetType(MobileCreatedOrderDetailClient)

            ' Names are looked up as strings, and GetProperty returns Nothing for an unknown name,
            ' so this list must follow any rename of a property.
            retValue.Add(objectType.GetProperty("MobileCreatedOrderDetailsID"))
            retValue.Add(objectType.GetProperty("MobileCreatedOrderID"))
            retValue.Add(objectType.GetProperty("ItemID"))
            retValue.Add(objectType.GetProperty("Quantity"))
            retValue.Add(objectType.GetProperty("ItemCode"))
            retValue.Add(objectType.GetProperty("Description"))

            Return retValue
        End Function

#End Region

#Region "Data Reader"

        ''' <summary>
        ''' Used by the list's CreateReader to choose which properties the data reader exposes.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class

	''' <summary>
	''' List of detail lines; it is also the type of the order record's Details property.
	''' </summary>
	<Serializable()> _
    Public Class MobileCreatedOrderDetailClientList
        Inherits List(Of MobileCreatedOrderDetailClient)

#Region "Constructors"

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="reader">The <see cref="IDataReader" /> from which to load the list.</param>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="reader">The <see cref="IDataReader" /> from which to load the list.</param>
        ''' <param name="closeAfterRead">
        ''' A value indicating whether to close the reader 
        ''' after the list has been created.
        ''' </param>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            Try
                ' Each Read moves to the next row, and each line is built with closeAfterRead
                ' False, so the reader stays open until the loop ends.
                While (reader.Read())
                    Me.Add(New MobileCreatedOrderDetailClient(reader, False))
                End While
            Finally
                ' Placed in Finally so the reader is closed even when a row fails to load, but
                ' only when the caller asked for it and the reader is still open.
                If (reader.IsClosed = False AndAlso closeAfterRead) Then
                    reader.Close()
                End If
            End Try
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Converts to a <see cref="List(Of EntityBase)" />.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            ' The new list holds the same detail objects, so editing a line through either list
            ' affects both, while adding or removing a line does not.
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        ''' <summary>
        ''' Creates a MxBusinessObjectDataReader to allow for reading data from the 
        ''' MobileCreatedOrderDetailClient properties through the IDataReader interface.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of MobileCreatedOrderDetailClient)
            Return New MxBusinessObjectDataReader(Of MobileCreatedOrderDetailClient)(Me, MobileCreatedOrderDetailClient.ReaderPropertyInformation())
        End Function

#End Region

    End Class

End Namespace
