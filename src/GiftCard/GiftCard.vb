' Holds one gift card record as a change-tracked entity. Its fourteen card fields can be filled
' from constructor arguments, from an IDataReader row or from an IDictionary, and each is exposed
' through an overridable property. Every card property setter acts only on a real change: it
' stores the value, clears the cached Items dictionary and then calls OnPropertyChanged with the
' property name. Items lazily rebuilds a name-to-value dictionary from the fields, so it reflects
' the latest values. A lazily built shared Empty instance and a reflection list from
' PropertyInformation use the same fourteen property names.
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports System.Data
Imports System.Reflection
Imports RENVATEC.Utilities

Namespace GiftCard
    <Serializable()> _
    Public Class GiftCard
        Inherits EntityBase

#Region "Member Variables"
        ''' <summary>
        ''' Kept apart from the card fields: no constructor here fills it, and it is left out of
        ''' Items and PropertyInformation.
        ''' </summary>
        Private _transactions As GiftCardTransactionList
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Leaves every field at its .NET default: Nothing for the nullable and string fields, zero
        ''' for the numbers and False for Active. Empty starts from this state and then applies its
        ''' own values through the setters.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Assigns the backing fields directly rather than through the properties, so no
        ''' OnPropertyChanged call is made. _items is still Nothing on a new object, so Items builds
        ''' from these values on its first read.
        ''' </summary>
        Public Sub New(ByVal giftCardID As Integer?, _
        ByVal giftCardSchemeID As Integer, _
        ByVal number As String, _
        ByVal entityID As Long, _
        ByVal entity As String, _
        ByVal cashValue As Decimal, _
        ByVal cashBalance As Decimal, _
        ByVal customerInformationID As Long?, _
        ByVal customerName As String, _
        ByVal dateIssued As Date, _
        ByVal message As String, _
        ByVal dateExpires As Date, _
        ByVal dateRedeemed As Date?, _
        ByVal active As Boolean)   
                
            _giftCardID = giftCardID
            _giftCardSchemeID = giftCardSchemeID
            _number = number
            _entityID = entityID
            _entity = entity
            _cashValue = cashValue
            _cashBalance = cashBalance
            _customerInformationID = customerInformationID
            _customerName = customerName
            _dateIssued = dateIssued
            _message = message
            _dateExpires = dateExpires
            _dateRedeemed = dateRedeemed
            _active = active
            
        End Sub
        
        ''' <summary>
        ''' Reads a single row and then closes the reader. Use the two-argument form with False when
        ''' the caller still needs the reader afterwards.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    
            ' Each column is read by the same name as its property, with the third argument
            ' supplying the default. That default is Nothing for the nullable IDs, nullable date
            ' and strings, MinValue for the non-nullable numbers, MxConstants.DATETIME_NULL for
            ' the two required dates and False for Active.
            _giftCardID = MxDataUtility.TryGetValueFromReader(Of Integer?)(reader, "GiftCardID", Nothing)
            _giftCardSchemeID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "GiftCardSchemeID", Int32.MinValue)
            ' The string defaults here are Nothing, whereas the dictionary constructor and Empty
            ' pass String.Empty. Code that tests for an unset Number, Entity, CustomerName or
            ' Message must allow for both.
            _number = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Number", Nothing)
            _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Int64.MinValue)
            _entity = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
            _cashValue = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "CashValue", Decimal.MinValue)
            _cashBalance = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "CashBalance", Decimal.MinValue)
            _customerInformationID = MxDataUtility.TryGetValueFromReader(Of Long?)(reader, "CustomerInformationID", Nothing)
            _customerName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CustomerName", Nothing)
            _dateIssued = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "DateIssued", MxConstants.DATETIME_NULL)
            _message = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Message", Nothing)
            _dateExpires = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "DateExpires", MxConstants.DATETIME_NULL)
            _dateRedeemed = MxDataUtility.TryGetValueFromReader(Of Date?)(reader, "DateRedeemed", Nothing)
            _active = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Active", False)

            ' When closeAfterRead is False the reader is left open, and closing it becomes the
            ' caller's job.
            If closeAfterRead Then
                reader.Close()
            End If
     
        End Sub
        
        Public Sub New(ByVal dictionary As IDictionary)
            
            ' Uses the same keys and defaults as the reader constructor, except that the four
            ' string fields default to String.Empty, the same values Empty assigns.
            _giftCardID = MxDataUtility.TryGetValueFromDictionary(Of Integer?)(dictionary, "GiftCardID", Nothing)
            _giftCardSchemeID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "GiftCardSchemeID", Int32.MinValue)
            _number = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Number", String.Empty)
            _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Int64.MinValue)
            _entity = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
            _cashValue = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashValue", Decimal.MinValue)
            _cashBalance = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashBalance", Decimal.MinValue)
            _customerInformationID = MxDataUtility.TryGetValueFromDictionary(Of Long?)(dictionary, "CustomerInformationID", Nothing)
            _customerName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CustomerName", String.Empty)
            _dateIssued = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "DateIssued", MxConstants.DATETIME_NULL)
            _message = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Message", String.Empty)
            _dateExpires = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "DateExpires", MxConstants.DATETIME_NULL)
            _dateRedeemed = MxDataUtility.TryGetValueFromDictionary(Of Date?)(dictionary, "DateRedeemed", Nothing)
            _active = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)

        End Sub
#End Region

#Region "Properties"
		''' <summary>
		''' A plain get and set with no equality check, so replacing the list neither clears _items
		''' nor calls OnPropertyChanged.
		''' </summary>
		Public Property Transactions() As GiftCardTransactionList
			Get
				Return _transactions
			End Get
			Set(ByVal value As GiftCardTransactionList)
				_transactions = value
			End Set
		End Property
		
        Public Overridable Property GiftCardID() As Integer? 
            Get
                Return _giftCardID
            End Get
            Set(ByVal value As Integer?)
                ' With Integer? operands, VB's <> yields Nothing when either side has no value,
                ' and If treats that as False. The two HasValue clauses are therefore needed to
                ' catch a change between Nothing and a number. For example, old Nothing and new 7
                ' passes the first clause, while old 7 and new 7 fails all three and nothing
                ' happens.
                If (Not _giftCardID.HasValue AndAlso value.HasValue) OrElse (_giftCardID.HasValue AndAlso Not value.HasValue) OrElse _giftCardID <> value Then
                    _giftCardID = value
                    ' Clearing the cache forces Items to rebuild on its next read. Because this
                    ' happens before OnPropertyChanged, a handler that reads Items sees the new
                    ' value.
                    _items = Nothing
                    OnPropertyChanged("GiftCardID")
                End If
            End Set
        End Property
        Private _giftCardID As Integer?
        
        Public Overridable Property GiftCardSchemeID() As Integer 
            Get
                Return _giftCardSchemeID
            End Get
            Set(ByVal value As Integer)
                ' Assigning the current value again is a no-op and calls no event.
                If _giftCardSchemeID <> value Then
                    _giftCardSchemeID = value
                    _items = Nothing
                    OnPropertyChanged("GiftCardSchemeID")
                End If
            End Set
        End Property
        Private _giftCardSchemeID As Integer
        
        Public Overridable Property Number() As String 
            Get
                Return _number
            End Get
            Set(ByVal value As String)
                ' The clauses rely on OrElse and AndAlso short-circuiting. When _number is Nothing
                ' and value is not, the first clause succeeds before _number.Equals could be
                ' called on Nothing, and when both are Nothing all three fail. String.Equals is
                ' ordinal and case-sensitive, so changing "ab" to "AB" counts as a change.
                If (_number Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _number.Equals(value)) OrElse (value Is Nothing AndAlso _number IsNot Nothing) Then
                    _number = value
                    _items = Nothing
                    OnPropertyChanged("Number")
                End If
            End Set
        End Property
        Private _number As String
        
        Public Overridable Property EntityID() As Long 
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                If _entityID <> value Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property
        Private _entityID As Long
        
        Public Overridable Property Entity() As String 
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                ' The same null-safe clause order as Number, so Equals is only reached when both
                ' strings are non-Nothing.
                If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                    _entity = value
                    _items = Nothing
                    OnPropertyChanged("Entity")
                End If
            End Set
        End Property
        Private _entity As String
        
        Public Overridable Property CashValue() As Decimal 
            Get
                Return _cashValue
            End Get
            Set(ByVal value As Decimal)
                ' Decimal equality compares numeric value and ignores scale, so setting 10.00 over
                ' 10.0 is not treated as a change and raises no event.
                If _cashValue <> value Then
                    _cashValue = value
                    _items = Nothing
                    OnPropertyChanged("CashValue")
                End If
            End Set
        End Property
        Private _cashValue As Decimal
        
        Public Overridable Property CashBalance() As Decimal 
            Get
                Return _cashBalance
            End Get
            Set(ByVal value As Decimal)
                ' Same value comparison as CashValue. Any real change to the balance also clears
                ' the cached Items snapshot.
                If _cashBalance <> value Then
                    _cashBalance = value
                    _items = Nothing
                    OnPropertyChanged("CashBalance")
                End If
            End Set
        End Property
        Private _cashBalance As Decimal
        
        Public Overridable Property CustomerInformationID() As Long? 
            Get
                Return _customerInformationID
            End Get
            Set(ByVal value As Long?)
                ' The same three-clause nullable test as GiftCardID, needed because Long?
                ' inequality with a missing side yields Nothing.
                If (Not _customerInformationID.HasValue AndAlso value.HasValue) OrElse (_customerInformationID.HasValue AndAlso Not value.HasValue) OrElse _customerInformationID <> value Then
                    _customerInformationID = value
                    _items = Nothing
                    OnPropertyChanged("CustomerInformationID")
                End If
            End Set
        End Property
        Private _customerInformationID As Long?
        
        Public Overridable Property CustomerName() As String 
            Get
                Return _customerName
            End Get
            Set(ByVal value As String)
                ' The same null-safe ordering as Number, so a Nothing name can be replaced without
                ' a null reference.
                If (_customerName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerName.Equals(value)) OrElse (value Is Nothing AndAlso _customerName IsNot Nothing) Then
                    _customerName = value
                    _items = Nothing
                    OnPropertyChanged("CustomerName")
                End If
            End Set
        End Property
        Private _customerName As String
        
        Public Overridable Property DateIssued() As Date 
            Get
                Return _dateIssued
            End Get
            Set(ByVal value As Date)
                ' Date comparison uses ticks only, so a value that differs from the current one
                ' only in its Kind is not detected as a change.
                If _dateIssued <> value Then
                    _dateIssued = value
                    _items = Nothing
                    OnPropertyChanged("DateIssued")
                End If
            End Set
        End Property
        Private _dateIssued As Date
        
        Public Overridable Property Message() As String 
            Get
                Return _message
            End Get
            Set(ByVal value As String)
                ' The same null-safe ordering as Number. An empty message and Nothing count as
                ' different values.
                If (_message Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _message.Equals(value)) OrElse (value Is Nothing AndAlso _message IsNot Nothing) Then
                    _message = value
                    _items = Nothing
                    OnPropertyChanged("Message")
                End If
            End Set
        End Property
        Private _message As String
        
        Public Overridable Property DateExpires() As Date 
            Get
                Return _dateExpires
            End Get
            Set(ByVal value As Date)
                If _dateExpires <> value Then
                    _dateExpires = value
                    _items = Nothing
                    OnPropertyChanged("DateExpires")
                End If
            End Set
        End Property
        Private _dateExpires As Date
        
        Public Overridable Property DateRedeemed() As Date? 
            Get
                Return _dateRedeemed
            End Get
            Set(ByVal value As Date?)
                ' The explicit HasValue clauses catch a change between Nothing and a date, which a
                ' bare Date? comparison would miss because it yields Nothing.
                If (Not _dateRedeemed.HasValue AndAlso value.HasValue) OrElse (_dateRedeemed.HasValue AndAlso Not value.HasValue) OrElse _dateRedeemed <> value Then
                    _dateRedeemed = value
                    _items = Nothing
                    OnPropertyChanged("DateRedeemed")
                End If
            End Set
        End Property
        Private _dateRedeemed As Date?
        
        Public Overridable Property Active() As Boolean 
            Get
                Return _active
            End Get
            Set(ByVal value As Boolean)
                If _active <> value Then
                    _active = value
                    _items = Nothing
                    OnPropertyChanged("Active")
                End If
            End Set
        End Property
        Private _active As Boolean
        
#End Region

#Region "Methods"
   
        ''' <summary>
        ''' XmlIgnore keeps this derived dictionary out of XML serialization, leaving the individual
        ''' properties as the serialized form.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items As Generic.Dictionary(Of String, Object)
            Get
                ' Built once and cached until a setter clears it. Values are boxed copies of the
                ' fields at build time, so a later change produces a new dictionary rather than
                ' altering one a caller already holds.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' A GiftCardID with no value is boxed as Nothing, so the key is present with a
                    ' Nothing value rather than being left out.
                    _items.Add("GiftCardID", _giftCardID)
                    _items.Add("GiftCardSchemeID", _giftCardSchemeID)
                    _items.Add("Number", _number)
                    _items.Add("EntityID", _entityID)
                    _items.Add("Entity", _entity)
                    _items.Add("CashValue", _cashValue)
                    _items.Add("CashBalance", _cashBalance)
                    _items.Add("CustomerInformationID", _customerInformationID)
                    _items.Add("CustomerName", _customerName)
                    _items.Add("DateIssued", _dateIssued)
                    _items.Add("Message", _message)
                    _items.Add("DateExpires", _dateExpires)
                    _items.Add("DateRedeemed", _dateRedeemed)
                    _items.Add("Active", _active)
                End If
                Return _items
            End Get
        End Property
        
        ''' <summary>
        ''' Cache behind Items. Nothing means it has not been built since the last property change.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
    
        Public Shared ReadOnly Property Empty() As GiftCard
            Get
                ' Created on first access and then shared, so every call returns the same
                ' instance. Values go through the setters, so only fields that differ from the
                ' parameterless defaults call OnPropertyChanged during setup. For example, Number
                ' moves from Nothing to String.Empty, whereas GiftCardID stays Nothing and calls
                ' nothing.
                If _empty Is Nothing Then
                    _empty = New GiftCard()
                    With _empty
                        .GiftCardID = Nothing
                        ' These values are the same ones the dictionary constructor passes as
                        ' defaults for the corresponding keys.
                        .GiftCardSchemeID = Int32.MinValue
                        .Number = String.Empty
                        .EntityID = Int64.MinValue
                        .Entity = String.Empty
                        .CashValue = Decimal.MinValue
                        .CashBalance = Decimal.MinValue
                        .CustomerInformationID = Nothing
                        .CustomerName = String.Empty
                        .DateIssued = MxConstants.DATETIME_NULL
                        .Message = String.Empty
                        .DateExpires = MxConstants.DATETIME_NULL
                        .DateRedeemed = Nothing
                        .Active = False
                    End With
                End If
                Return _empty
            End Get
        End Property

        Private Shared _empty As GiftCard
        
        ''' <summary>
        ''' Builds a new collection on every call, listing the fourteen card properties in the same
        ''' order as Items and omitting Transactions. Type.GetProperty returns Nothing for a name
        ''' that does not exist, so renaming a property without updating its string here yields a
        ''' Nothing lookup for that entry.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim propertyInfos As New PropertyInfoCollection()
            Dim type As Type = GetType(GiftCard)
            propertyInfos.Add(type.GetProperty("GiftCardID"))
            propertyInfos.Add(type.GetProperty("GiftCardSchemeID"))
            propertyInfos.Add(type.GetProperty("Number"))
            propertyInfos.Add(type.GetProperty("EntityID"))
            propertyInfos.Add(type.GetProperty("Entity"))
            propertyInfos.Add(type.GetProperty("CashValue"))
            propertyInfos.Add(type.GetProperty("CashBalance"))
            propertyInfos.Add(type.GetProperty("CustomerInformationID"))
            propertyInfos.Add(type.GetProperty("CustomerName"))
            propertyInfos.Add(type.GetProperty("DateIssued"))
            propertyInfos.Add(type.GetProperty("Message"))
            propertyInfos.Add(type.GetProperty("DateExpires"))
            propertyInfos.Add(type.GetProperty("DateRedeemed"))
            propertyInfos.Add(type.GetProperty("Active"))
            
            Return propertyInfos
        End Function
        
        ''' <summary>
        ''' Returns the same list as PropertyInformation, since the reader constructor reads one
        ''' column per property under the property's own name.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()

        End Function
#End Region

    End Class
    
End Namespace
