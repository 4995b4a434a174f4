' Defines a bindable order record holding an order ID, a vendor, an invoice, a status, an order
' time, an entity ID and a list of detail lines, plus a list type that fills itself from a data
' reader. An order can be built from field values, from the current row of an IDataReader, or from
' an IDictionary, and each source passes its own default per field. Each property setter changes
' its field only when the value differs, then drops the cached Items dictionary and raises
' OnPropertyChanged, so Items is rebuilt lazily from the current fields. PropertyInformation lists
' the properties by reflection, and the list's CreateReader uses that set to expose the orders
' again through IDataReader.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Mobile

	''' <summary>
	''' Represents a BLL MobileCreatedOrderClient.
	''' </summary>
	<Serializable()> _
	Public Class MobileCreatedOrderClient
        Inherits EntityBase

#Region "Members"

        ''' <summary>
        ''' The constructors write these fields directly, which skips the comparison, the cache
        ''' reset and the change event that the property setters perform.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _mobileCreatedOrderID As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _details As MobileCreatedOrderDetailClientList
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _invoice As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _status As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _orderTime As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Int64

        ''' <summary>
        ''' Holds the lazily created instance returned by Empty; because it is Shared, one instance
        ''' serves every caller, and changes made to it are seen by all of them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As MobileCreatedOrderClient
        ''' <summary>
        ''' Cache behind Items; Nothing means it must be rebuilt from the fields, and every setter
        ''' that changes a value resets it, so the cache never lags behind a value set through a
        ''' property.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

        Public Overridable Property MobileCreatedOrderID() As Int32
            Get
                Return _mobileCreatedOrderID
            End Get
            Set(ByVal value As Int32)
                ' A boxed Int32 is never Nothing, so both Nothing clauses are always False and
                ' only the Equals test decides; for example, setting 5 over 5 skips the
                ' assignment, the cache reset and the event.
                If (CObj(_mobileCreatedOrderID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _mobileCreatedOrderID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_mobileCreatedOrderID) Is Nothing) Then
                    _mobileCreatedOrderID = value
                    ' The cache is cleared before the event is raised, so a handler that reads Items
                    ' during the event sees the new value.

                    _items = Nothing
                    Me.OnPropertyChanged("MobileCreatedOrderID")
                End If
            End Set
        End Property

        Public Overridable Property Details() As MobileCreatedOrderDetailClientList
            Get
                Return _details
            End Get
            Set(ByVal value As MobileCreatedOrderDetailClientList)
                ' The OrElse order matters for this reference type: when _details is Nothing the
                ' first clause is True, so the second clause never calls Equals on Nothing. The
                ' list type does not override Equals, so a different list with the same contents
                ' still counts as a change, while adding lines to the current list never reaches
                ' this setter.
                If (_details Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _details.Equals(value)) OrElse (value Is Nothing AndAlso Not _details Is Nothing) Then
                    _details = value

                    _items = Nothing
                    Me.OnPropertyChanged("Details")
                End If
            End Set
        End Property

        Public Overridable Property VendorID() As Int64
            Get
                Return _vendorID
            End Get
            Set(ByVal value As Int64)
                If (CObj(_vendorID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_vendorID) Is Nothing) Then
                    _vendorID = value

                    _items = Nothing
                    Me.OnPropertyChanged("VendorID")
                End If
            End Set
        End Property

        Public Overridable Property Invoice() As String
            Get
                Return _invoice
            End Get
            Set(ByVal value As String)
                ' String.Equals compares ordinally and is case-sensitive, so "abc" replacing "ABC"
                ' raises the event; Nothing replacing Nothing matches no clause, while
                ' String.Empty replacing Nothing matches the first.
                If (_invoice Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _invoice.Equals(value)) OrElse (value Is Nothing AndAlso Not _invoice Is Nothing) Then
                    _invoice = value

                    _items = Nothing
                    Me.OnPropertyChanged("Invoice")
                End If
            End Set
        End Property

        Public Overridable Property Status() As String
            Get
                Return _status
            End Get
            Set(ByVal value As String)
                If (_status Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _status.Equals(value)) OrElse (value Is Nothing AndAlso Not _status Is Nothing) Then
                    _status = value

                    _items = Nothing
                    Me.OnPropertyChanged("Status")
                End If
            End Set
        End Property

        Public Overridable Property OrderTime() As DateTime
            Get
                Return _orderTime
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks only, so a value that differs from the current
                ' one only in Kind is not treated as a change.
                If (CObj(_orderTime) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _orderTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_orderTime) Is Nothing) Then
                    _orderTime = value

                    _items = Nothing
                    Me.OnPropertyChanged("OrderTime")
                End If
            End Set
        End Property

        Public Overridable Property EntityID() As Int64
            Get
                Return _entityID
            End Get
            Set(ByVal value As Int64)
                If (CObj(_entityID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing) Then
                    _entityID = value

                    _items = Nothing
                    Me.OnPropertyChanged("EntityID")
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
        Public Sub New(ByVal mobileCreatedOrderID As Int32, _
                                ByVal details As MobileCreatedOrderDetailClientList, _
                                ByVal vendorID As Int64, _
                                ByVal invoice As String, _
                                ByVal status As String, _
                                ByVal orderTime As DateTime, _
                                ByVal entityID As Int64)
            ' Fields are assigned directly, so no PropertyChanged events fire, and Details keeps
            ' the same list reference that the caller passed.
            MyBase.New()
            _mobileCreatedOrderID = mobileCreatedOrderID
            _details = details
            _vendorID = vendorID
            _invoice = invoice
            _status = status
            _orderTime = orderTime
            _entityID = entityID
        End Sub

        ''' <summary>
        ''' Class constructor from <see cref="IDataReader" />.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            ' Delegates with closeAfterRead True, so the reader is closed after this single row;
            ' use the two-argument form when more rows must be read.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Class constructor from <see cref="IDataReader" />.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            ' Reads only the row the reader is already on, so the caller must have called Read
            ' first. The defaults passed are Int32.MinValue and Int64.MinValue for the IDs,
            ' Nothing for Invoice and Status, and MxConstants.DATETIME_NULL for OrderTime.
            _mobileCreatedOrderID = DataHelper.TryGetValueFromReader(reader, "MobileCreatedOrderID", Int32.MinValue)
            _details = DataHelper.TryGetValueFromReader(reader, "Details", CType(Nothing, MobileCreatedOrderDetailClientList))
            _vendorID = DataHelper.TryGetValueFromReader(reader, "VendorID", Int64.MinValue)
            _invoice = DataHelper.TryGetValueFromReader(reader, "Invoice", DirectCast(Nothing, String))
            _status = DataHelper.TryGetValueFromReader(reader, "Status", DirectCast(Nothing, String))
            _orderTime = DataHelper.TryGetValueFromReader(reader, "OrderTime", MxConstants.DATETIME_NULL)
            _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)

            ' After this Close the reader yields no further rows; for that reason the list
            ' constructor passes False and closes the reader itself.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Class constructor from <see cref="IDictionary" />.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            ' Unlike the reader constructor, this one passes String.Empty rather than Nothing as
            ' the default for Invoice and Status, which matches the values that Empty uses.
            _mobileCreatedOrderID = DataHelper.TryGetValueFromDictionary(dictionary, "MobileCreatedOrderID", Int32.MinValue)
            _details = DataHelper.TryGetValueFromDictionary(dictionary, "Details", CType(Nothing, MobileCreatedOrderDetailClientList))
            _vendorID = DataHelper.TryGetValueFromDictionary(dictionary, "VendorID", Int64.MinValue)
            _invoice = DataHelper.TryGetValueFromDictionary(dictionary, "Invoice", String.Empty)
            _status = DataHelper.TryGetValueFromDictionary(dictionary, "Status", String.Empty)
            _orderTime = DataHelper.TryGetValueFromDictionary(dictionary, "OrderTime", MxConstants.DATETIME_NULL)
            _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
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
                ' Rebuilt on the first read after construction or after any setter cleared it. The
                ' keys match the property names, and value-type fields are boxed copies taken at
                ' build time, while Details is the same list object the field holds.
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("MobileCreatedOrderID", _mobileCreatedOrderID)
                    _items.Add("Details", _details)
                    _items.Add("VendorID", _vendorID)
                    _items.Add("Invoice", _invoice)
                    _items.Add("Status", _status)
                    _items.Add("OrderTime", _orderTime)
                    _items.Add("EntityID", _entityID)
                End If

                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Gets an empty <see cref="MobileCreatedOrderClient" />.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As MobileCreatedOrderClient
            Get
                ' The instance is filled through the properties, so each assignment that changes a
                ' value raises PropertyChanged. For example, MobileCreatedOrderID goes from 0 to
                ' Int32.MinValue and raises the event, while Details = Nothing equals the field's
                ' default and raises nothing.
                If (_empty Is Nothing) Then
                    Dim emptyInstance As New MobileCreatedOrderClient()
                    With emptyInstance
                        .MobileCreatedOrderID = Int32.MinValue
                        .Details = Nothing
                        .VendorID = Int64.MinValue
                        .Invoice = String.Empty
                        .Status = String.Empty
                        .OrderTime = MxConstants.DATETIME_NULL
                        .EntityID = Int64.MinValue
                    End With
                    ' Stored only after every property is set, so the cached instance carries all
                    ' the marker values: Int32.MinValue, Int64.MinValue, String.Empty and
                    ' MxConstants.DATETIME_NULL.
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Gets the <see cref="PropertyInfoCollection" /> for the entity.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' Properties are found by their string names, and Type.GetProperty returns Nothing for
            ' a name that does not exist, so a renamed property must be renamed here too, or a
            ' Nothing entry is added.
            Dim retValue As New PropertyInfoCollection()
            Dim objectType As Type = GetType(MobileCreatedOrderClient)

            retValue.Add(objectType.GetProperty("MobileCreatedOrderID"))
            retValue.Add(objectType.GetProperty("Details"))
            retValue.Add(objectType.GetProperty("VendorID"))
            retValue.Add(objectType.GetProperty("Invoice"))
            retValue.Add(objectType.GetProperty("Status"))
            retValue.Add(objectType.GetProperty("OrderTime"))
            retValue.Add(objectType.GetProperty("EntityID"))

            Return retValue
        End Function

#End Region

#Region "Data Reader"

        ''' <summary>
        ''' Supplies the property set that the list's CreateReader passes to
        ''' MxBusinessObjectDataReader; it has the same members in the same order as
        ''' PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class

	''' <summary>
	''' A list of orders that can be filled from every remaining row of an IDataReader and exposed
	''' again as a reader.
	''' </summary>
	<Serializable()> _
       Public Class MobileCreatedOrderClientList
           Inherits List(Of MobileCreatedOrderClient)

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
                   ' Each pass advances the reader one row and builds an order with closeAfterRead
                   ' False, so the reader stays open for the whole loop; an empty result set gives
                   ' an empty list.
                   While (reader.Read())
                       Me.Add(New MobileCreatedOrderClient(reader, False))
                   End While
               Finally
                   ' This runs even if building a row throws, so with closeAfterRead True the
                   ' reader is closed on failure as well; the IsClosed check means a reader that
                   ' is already closed is not closed again.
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
               ' ToArray copies the element references, so the new list is separate from this one
               ' but holds the same order objects.
               Return New List(Of EntityBase)(Me.ToArray())
           End Function

           ''' <summary>
           ''' Creates a MxBusinessObjectDataReader to allow for reading data from the 
           ''' MobileCreatedOrderClient properties through the IDataReader interface.
           ''' </summary>
           Public Function CreateReader() As MxBusinessObjectDataReader(Of MobileCreatedOrderClient)
               ' The reader is built over this list instance, using the property set taken from
               ' ReaderPropertyInformation.
               Return New MxBusinessObjectDataReader(Of MobileCreatedOrderClient)(Me, MobileCreatedOrderClient.ReaderPropertyInformation())
           End Function

#End Region

       End Class

End Namespace
