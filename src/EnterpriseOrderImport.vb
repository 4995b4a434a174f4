' Holds one imported enterprise order record: a vendor, order and delivery dates, a cut-off time,
' a list of store numbers, a list of item codes, and one quantity list per store whose entries
' line up with the item codes by position. Validation runs the first time IsValid is read.
' Existence checks run first, field checks run only if every required field is present, and an
' optional external validator runs only if the built-in checks passed. Each failed check adds an
' error event to ValidationErrors. Every property setter raises change notification and drops the
' cached Items dictionary so it is rebuilt from the current fields. Instances are filled from
' explicit values, a data reader, a dictionary or another instance.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EnterpriseOrderImport
    Inherits EntityBase
    Implements IImportable

    ''' <summary>
    ''' Outcome of the validation run: Validate sets it to True, and any failed check sets it to
    ''' False.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Failed checks add one error event each, and the list is exposed through ValidationErrors;
    ''' nothing in this class removes entries from it.
    ''' </summary>
    Private _validationErrors As New MxEventList
    ''' <summary>
    ''' Optional extra validator, consulted only after all built-in checks have passed.
    ''' </summary>
    Private _validator As IValidator
    ''' <summary>
    ''' Guards IsValid so that Validate runs at most once per instance.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    Private _recordNumber As Integer
    Private _recordImported As Boolean = False
    Private _fieldCountCorrect As Boolean = True
    ''' <summary>
    ''' Defaults to 0, which lies inside the 0 to 240 range that FieldValidation accepts.
    ''' </summary>
    Private _cutoffTime As Integer = 0
    ''' <summary>
    ''' Cache behind Items; every property setter resets it to Nothing so the next read rebuilds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#Region "Validation Functions"
    ''' <summary>
    ''' Field checks loop over StoreNumber, Quantity and ItemCode, so they run only when
    ''' CheckExistence has confirmed that none of those lists is Nothing.
    ''' </summary>
    Private Sub Validate()
        _isValid = True
        CheckExistence()
        If _isValid Then
            FieldValidation()
        End If
    End Sub
    ''' <summary>
    ''' Check that required fields exist
    ''' </summary>
    Private Sub CheckExistence()
        ' For a Long, "= Nothing" compares with 0. The vendor is missing when the code is
        ' null or empty and VendorID is 0 or the Long.MinValue default.
        If String.IsNullOrEmpty(VendorCode) AndAlso (VendorID = Nothing OrElse VendorID = Long.MinValue) Then
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Vendor Number", RecordNumber)))
            _isValid = False
        End If
        ' DATETIME_NULL is the default that the reader and dictionary constructors store for an
        ' absent date, so a date never supplied fails here.
        If OrderDate = MxConstants.DATETIME_NULL Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing order date", RecordNumber)))
        End If
        If DeliveryDate = MxConstants.DATETIME_NULL Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing delivery date", RecordNumber)))
        End If
        ' Only Integer.MinValue counts as missing; the constructors and Empty default to 0, which
        ' passes this check.
        If CutoffTime = Integer.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing cut-off time", RecordNumber)))
        End If
        ' Only Nothing counts as missing; an empty list passes here and then goes through the
        ' loops in FieldValidation, which run zero times.
        If StoreNumber Is Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing store numbers", RecordNumber)))
        End If
        If ItemCode Is Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing item codes", RecordNumber)))
        End If
        If Quantity Is Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing quantities", RecordNumber)))
        End If
    End Sub
    ''' <summary>
    ''' Various misc validation on fields.
    ''' </summary>
    Private Sub FieldValidation()
        ' Each null or empty store number adds its own error, so two blanks give two errors.
        For Each tmpStoreNumber As String In StoreNumber
            If String.IsNullOrEmpty(tmpStoreNumber) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing store number", RecordNumber)))
            End If
        Next
        ' Quantity holds one inner list per store, and each inner list is indexed like ItemCode.
        ' For example, 2 stores and 3 item codes need 2 inner lists of 3 entries each.
        For Each itemList As List(Of String) In Quantity
            If itemList Is Nothing OrElse itemList.Count = 0 Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing quantities", RecordNumber)))
            Else
                ' A non-empty inner list whose length differs from ItemCode is reported but still
                ' has its entries checked below.
                If Not itemList.Count = ItemCode.Count Then
                    _isValid = False
                    _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: quantity/item cardinality error", RecordNumber)))
                End If
                ' Each entry must parse as a Decimal and must not be negative; zero is accepted.
                ' For example, "abc" fails the parse, "-1.5" parses but fails the sign test, and
                ' "0" passes.
                For Each tmpQuantity As String In itemList
                    If String.IsNullOrEmpty(tmpQuantity) Then
                        _isValid = False
                        _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing a quantity", RecordNumber)))
                    Else
                        Dim parsedQuantity As Decimal
                        ' Decimal.TryParse without a culture argument uses the current thread
                        ' culture, so whether a value such as "1,5" parses depends on that
                        ' setting.
                        If Not Decimal.TryParse(tmpQuantity, parsedQuantity) Then
                            _isValid = False
                            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Quantity '{1}' not valid Decimal", RecordNumber, tmpQuantity)))
                        Else
                            ' CDec parses the same string again; this line is reached only after
                            ' TryParse succeeded on it.
                            If CDec(tmpQuantity) < 0 Then
                                _isValid = False
                                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Negative quantities are disallowed (found {1}) ", RecordNumber, tmpQuantity)))
                            End If
                        End If
                    End If
                Next
            End If
        Next
        ' Requires exactly one quantity list per store, so 3 stores need 3 inner lists.
        If Not Quantity.Count = StoreNumber.Count Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: quantity/store cardinality error", RecordNumber)))
        End If
        ' Item codes must be non-empty and unique. A duplicate is found when the first and last
        ' positions differ: in {"A","B","A"}, "A" has IndexOf 0 and LastIndexOf 2, so one error is
        ' added for each of its two occurrences.
        For Each tmpItemCode As String In ItemCode
            If String.IsNullOrEmpty(tmpItemCode) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing item code", RecordNumber)))
            ElseIf ItemCode.LastIndexOf(tmpItemCode) <> ItemCode.IndexOf(tmpItemCode) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Item {1} appears more than once", RecordNumber, tmpItemCode)))
            End If
        Next
        ' Only a delivery date strictly earlier than the order date fails; the same date on both
        ' passes.
        If DeliveryDate < OrderDate Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Order date must be before delivery date ", RecordNumber)))
        End If
        ' Both ends are inclusive, so 0 and 240 are accepted and -1 or 241 is rejected.
        If CutoffTime < 0 Or CutoffTime > 240 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Receiving Cut-off Time must be between 0 and 240", RecordNumber)))
        End If

        ' The external result replaces _isValid, and any messages for it must come from the
        ' validator itself, since nothing is added to _validationErrors here.
        If _isValid AndAlso Not _validator Is Nothing Then
            _isValid = _validator.Validate(Me)
        End If
    End Sub
#End Region

#Region "IImportable Interface Implementation"
    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing in every case.
    ''' </summary>
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds one bracketed group per entity. With one entity 5, items A and B, and quantities 3
    ''' and 4, the result is "Entity 5 : [ Item A =&gt; Quantity 3, Item B =&gt; Quantity 4 ] ".
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim orderInfo As New System.Text.StringBuilder
            Dim quantityIndex As Integer = 0
            Dim itemIndex As Integer = 0
            ' Without both dictionaries the identifier is an empty string.
            If EntityID Is Nothing OrElse ItemID Is Nothing Then
                Return orderInfo.ToString
            End If
            ' Follows the dictionary's enumeration order, and quantityIndex advances once per
            ' entity, so the nth entity value is paired with the nth quantity list.
            For Each entityValue As Long In EntityID.Values
                orderInfo.Append(String.Format("Entity {0} : [ ", entityValue))
                itemIndex = 0
                ' The count comes from ItemID, while the printed values are read by index from
                ' ItemCode and the current Quantity list, so those lists need at least
                ' ItemID.Count entries.
                Do While (itemIndex < ItemID.Count)
                    orderInfo.Append(String.Format("Item {0} => Quantity {1}, ", ItemCode.Item(itemIndex), Quantity.Item(quantityIndex).Item(itemIndex)))
                    itemIndex += 1
                Loop
                ' Removes only the comma of the trailing ", ", leaving the space before the
                ' closing bracket.
                orderInfo.Remove(orderInfo.Length - 2, 1)
                orderInfo.Append("], ")
                quantityIndex += 1
            Next
            ' Removes the comma after the last group in the same way, leaving a trailing space.
            orderInfo.Remove(orderInfo.Length - 2, 1)
            Return orderInfo.ToString
        End Get
    End Property

    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    ''' <summary>
    ''' Always hands out a new empty dictionary and discards any value assigned; XmlIgnore keeps it
    ''' out of XML serialization.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As System.Collections.Generic.Dictionary(Of String, String))
        End Set
    End Property

    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    ''' <summary>
    ''' The first read runs Validate, and later reads return that stored result even if properties
    ''' have changed since then.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            If Not _hasBeenValidated Then
                Validate()
                _hasBeenValidated = True
            End If
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' The list stays empty until IsValid has been read at least once.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property
#End Region

#Region "Database Fields"
    ''' <summary>
    ''' Required for checks of similar criteria for creation of text record ID for errors and if this record will be dropped.
    ''' </summary>
    Public Overridable Property VendorCode() As String
        Get
            Return _vendorCode
        End Get
        Set(ByVal value As String)
            ' VB binds AndAlso tighter than OrElse, so this is true when the value goes from
            ' Nothing to a string, from one string to a different one, or from a string to
            ' Nothing. Assigning an equal value raises no notification and keeps the Items cache.
            If Me._vendorCode Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not Me._vendorCode.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._vendorCode Is Nothing) Then
                Me._vendorCode = value
                ' Clears the cache so that the next read of Items holds the new value.
                _items = Nothing
                OnPropertyChanged("VendorCode")
            End If
        End Set
    End Property
    Private _vendorCode As String
    ''' <summary>
    ''' Required for checks of similar criteria for creation of text record ID for errors and if this record will be dropped.
    ''' </summary>
    Public Overridable Property OrderDate() As Date
        Get
            Return _orderDate
        End Get
        Set(ByVal value As Date)
            ' CObj boxes the Date, and a boxed value is never Nothing, so in practice only the
            ' Equals comparison decides whether the value changed.
            If CObj(Me._orderDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._orderDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._orderDate) Is Nothing) Then
                Me._orderDate = value
                _items = Nothing
                OnPropertyChanged("OrderDate")
            End If
        End Set
    End Property
    Private _orderDate As Date
    ''' <summary>
    ''' Required for checks of similar criteria for creation of text record ID for errors and if this record will be dropped.
    ''' </summary>
    Public Overridable Property DeliveryDate() As Date
        Get
            Return _deliveryDate
        End Get
        Set(ByVal value As Date)
            If CObj(Me._deliveryDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._deliveryDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._deliveryDate) Is Nothing) Then
                Me._deliveryDate = value
                _items = Nothing
                OnPropertyChanged("DeliveryDate")
            End If
        End Set
    End Property
    Private _deliveryDate As Date
    ''' <summary>
    ''' Required for checks of similar criteria for creation of text record ID for errors and if this record will be dropped.
    ''' </summary>
    Public Overridable Property CutoffTime() As Integer
        Get
            Return _cutoffTime
        End Get
        Set(ByVal value As Integer)
            ' The same boxing rule applies here, so assigning the current cut-off time again does
            ' nothing.
            If CObj(Me._cutoffTime) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._cutoffTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._cutoffTime) Is Nothing) Then
                Me._cutoffTime = value
                _items = Nothing
                OnPropertyChanged("CutoffTime")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Required for checks of similar criteria for creation of text record ID for errors and if this record will be dropped.
    ''' </summary>
    Public Overridable Property StoreNumber() As List(Of String)
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As List(Of String))
            ' For a list, Equals compares references. Assigning a different list with the same
            ' contents counts as a change, while adding to or removing from the current list
            ' raises no notification and leaves the Items cache untouched.
            If Me._storeNumber Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not Me._storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._storeNumber Is Nothing) Then
                Me._storeNumber = value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property
    Private _storeNumber As List(Of String)
    ''' <summary>
    ''' Required for checks of similar criteria for creation of text record ID for errors and if this record will be dropped.
    ''' </summary>
    Public Overridable Property Quantity() As List(Of List(Of String))
        Get
            Return _quantity
        End Get
        Set(ByVal value As List(Of List(Of String)))
            ' The same reference comparison applies to the outer quantity list; edits to the inner
            ' lists go unnoticed by this setter.
            If Me._quantity Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not Me._quantity.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._quantity Is Nothing) Then
                Me._quantity = value
                _items = Nothing
                OnPropertyChanged("Quantity")
            End If
        End Set
    End Property
    Private _quantity As List(Of List(Of String))
    ''' <summary>
    ''' Required for checks of similar criteria for creation of text record ID for errors and if this record will be dropped.
    ''' </summary>
    Public Overridable Property ItemCode() As List(Of String)
        Get
            Return _itemCode
        End Get
        Set(ByVal value As List(Of String))
            If Me._itemCode Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not Me._itemCode.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._itemCode Is Nothing) Then
                Me._itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    Private _itemCode As List(Of String)
    ''' <summary>
    ''' This is not required when going by store and vendor numbers.
    ''' </summary>
    Public Overridable Property EntityID() As Dictionary(Of String, Long)
        Get
            Return _entityID
        End Get
        Set(ByVal value As Dictionary(Of String, Long))
            ' Dictionaries are also compared by reference, so changing the current dictionary in
            ' place raises no notification.
            If Me._entityID Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not Me._entityID.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._entityID Is Nothing) Then
                Me._entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Private _entityID As Dictionary(Of String, Long)
    ''' <summary>
    ''' This is not required when going by store and vendor numbers.
    ''' </summary>
    Public Overridable Property ItemID() As Dictionary(Of String, Long)
        Get
            Return _itemID
        End Get
        Set(ByVal value As Dictionary(Of String, Long))
            If Me._itemID Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not Me._itemID.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._itemID Is Nothing) Then
                Me._itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property
    Private _itemID As Dictionary(Of String, Long)
    ''' <summary>
    ''' This is not required when going by store and vendor numbers.
    ''' </summary>
    Public Overridable Property VendorID() As Long
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Long)
            ' Long.MinValue is the default used by the reader and dictionary constructors and by
            ' Empty; together with 0, CheckExistence treats it as no vendor ID.
            If CObj(Me._vendorID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._vendorID) Is Nothing) Then
                Me._vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property
    Private _vendorID As Long
    ''' <summary>
    ''' Keep in EnterpriseOrderDetail or contruct as scope for a transaction. 
    ''' </summary>
    Public Overridable Property EntityItemQuantity() As Dictionary(Of KeyValuePair(Of Long, Long), String)
        Get
            Return _entityItemQuantity
        End Get
        Set(ByVal value As Dictionary(Of KeyValuePair(Of Long, Long), String))
            ' The key pairs two Long values, and any change of dictionary instance clears the
            ' Items cache like the other setters.
            If Me._entityItemQuantity Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not Me._entityItemQuantity.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._entityItemQuantity Is Nothing) Then
                Me._entityItemQuantity = value
                _items = Nothing
                OnPropertyChanged("EntityItemQuantity")
            End If
        End Set
    End Property
    Private _entityItemQuantity As Dictionary(Of KeyValuePair(Of Long, Long), String)
#End Region


#Region " Public Methods "
    ''' <summary>
    ''' Leaves every field at its type default, with lists and dictionaries Nothing and VendorID 0;
    ''' callers fill it through the setters.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Assigns the fields directly, bypassing the setters, so no change notification is raised and
    ''' the caller's list and dictionary references are stored as given.
    ''' </summary>
    Public Sub New(ByVal vendorCode As String, ByVal orderDate As Date, ByVal deliveryDate As Date, ByVal cutoffTime As Integer, ByVal storeNumber As List(Of String), ByVal quantity As List(Of List(Of String)), ByVal itemCode As List(Of String), ByVal entityID As Dictionary(Of String, Long), ByVal itemID As Dictionary(Of String, Long), ByVal vendorID As Long, ByVal entityItemQuantity As Dictionary(Of KeyValuePair(Of Long, Long), String))
        Me._vendorCode = vendorCode
        Me._orderDate = orderDate
        Me._deliveryDate = deliveryDate
        Me._cutoffTime = cutoffTime
        Me._storeNumber = storeNumber
        Me._quantity = quantity
        Me._itemCode = itemCode
        Me._entityID = entityID
        Me._itemID = itemID
        Me._vendorID = vendorID
        Me._entityItemQuantity = entityItemQuantity
    End Sub
    ''' <summary>
    ''' Absent columns get defaults: Nothing for reference types, DATETIME_NULL for dates, 0 for the
    ''' cut-off time and Long.MinValue for VendorID. The reader is closed unless closeAfterRead is
    ''' False, so pass False to keep using it.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me._vendorCode = MxDataUtility.TryGetValueFromReader(reader, "VendorCode", CType(Nothing, String))
        Me._orderDate = MxDataUtility.TryGetValueFromReader(reader, "OrderDate", MxConstants.DATETIME_NULL)
        Me._deliveryDate = MxDataUtility.TryGetValueFromReader(reader, "DeliveryDate", MxConstants.DATETIME_NULL)
        Me._cutoffTime = MxDataUtility.TryGetValueFromReader(reader, "CutoffTime", 0)
        Me._storeNumber = MxDataUtility.TryGetValueFromReader(reader, "StoreNumber", CType(Nothing, List(Of String)))
        Me._quantity = MxDataUtility.TryGetValueFromReader(reader, "Quantity", CType(Nothing, List(Of List(Of String))))
        Me._itemCode = MxDataUtility.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, List(Of String)))
        Me._entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", CType(Nothing, Dictionary(Of String, Long)))
        Me._itemID = MxDataUtility.TryGetValueFromReader(reader, "ItemID", CType(Nothing, Dictionary(Of String, Long)))
        Me._vendorID = MxDataUtility.TryGetValueFromReader(reader, "VendorID", Long.MinValue)
        Me._entityItemQuantity = MxDataUtility.TryGetValueFromReader(reader, "EntityItemQuantity", CType(Nothing, Dictionary(Of KeyValuePair(Of Long, Long), String)))

        If closeAfterRead Then reader.Close()
    End Sub
    ''' <summary>
    ''' Uses the same defaults as the reader constructor except VendorCode, which becomes
    ''' String.Empty instead of Nothing; CheckExistence treats both as missing.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        Me._vendorCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorCode", String.Empty)
        Me._orderDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "OrderDate", MxConstants.DATETIME_NULL)
        Me._deliveryDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "DeliveryDate", MxConstants.DATETIME_NULL)
        Me._cutoffTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "CutoffTime", 0)
        Me._storeNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreNumber", CType(Nothing, List(Of String)))
        Me._quantity = MxDataUtility.TryGetValueFromDictionary(dictionary, "Quantity", CType(Nothing, List(Of List(Of String))))
        Me._itemCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemCode", CType(Nothing, List(Of String)))
        Me._entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", CType(Nothing, Dictionary(Of String, Long)))
        Me._itemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemID", CType(Nothing, Dictionary(Of String, Long)))
        Me._vendorID = MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorID", Long.MinValue)
        Me._entityItemQuantity = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityItemQuantity", CType(Nothing, Dictionary(Of KeyValuePair(Of Long, Long), String)))

    End Sub
    ''' <summary>
    ''' Goes through the setters, so notification fires for each value that differs from this new
    ''' instance's defaults, and lists and dictionaries are shared with the source, not cloned.
    ''' </summary>
    Public Sub New(ByVal source As EnterpriseOrderImport)
        VendorCode = source.VendorCode
        OrderDate = source.OrderDate
        DeliveryDate = source.DeliveryDate
        CutoffTime = source.CutoffTime
        StoreNumber = source.StoreNumber
        Quantity = source.Quantity
        ItemCode = source.ItemCode
        EntityID = source.EntityID
        ItemID = source.ItemID
        VendorID = source.VendorID
        EntityItemQuantity = source.EntityItemQuantity
    End Sub

    ''' <summary>
    ''' Built on first read from the current fields, using keys that match the property names.
    ''' Value-type fields are boxed when the dictionary is built, while lists and dictionaries are
    ''' shared by reference. XmlIgnore keeps it out of XML serialization.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("VendorCode", Me._vendorCode)
                _items.Add("OrderDate", Me._orderDate)
                _items.Add("DeliveryDate", Me._deliveryDate)
                _items.Add("CutoffTime", Me._cutoffTime)
                _items.Add("StoreNumber", Me._storeNumber)
                _items.Add("Quantity", Me._quantity)
                _items.Add("ItemCode", Me._itemCode)
                _items.Add("EntityID", Me._entityID)
                _items.Add("ItemID", Me._itemID)
                _items.Add("VendorID", Me._vendorID)
                _items.Add("EntityItemQuantity", Me._entityItemQuantity)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Created once on first access and then shared by every caller, so changing a property on
    ''' Empty changes it for all of them.
    ''' </summary>
    Private Shared _empty As EnterpriseOrderImport
    Public Shared ReadOnly Property Empty() As EnterpriseOrderImport
        Get
            If _empty Is Nothing Then
                _empty = New EnterpriseOrderImport
                With _empty
                    .VendorCode = String.Empty
                    .OrderDate = MxConstants.DATETIME_NULL
                    .DeliveryDate = MxConstants.DATETIME_NULL
                    ' Assigning Nothing to an Integer stores 0, so Empty's cut-off time passes the
                    ' range check.
                    .CutoffTime = Nothing
                    .StoreNumber = Nothing
                    .Quantity = Nothing
                    .ItemCode = Nothing
                    .EntityID = Nothing
                    .ItemID = Nothing
                    .VendorID = Long.MinValue
                    .EntityItemQuantity = Nothing
                End With
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Lists the eleven properties in the same order as the Items keys and the constructor
    ''' parameters.
    ''' </summary>
    Public Overloads Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

        Dim propertyInfoList As New RENVATEC.Utilities.PropertyInfoCollection
        Dim tp As Type = GetType(EnterpriseOrderImport)

        propertyInfoList.Add(tp.GetProperty("VendorCode"))
        propertyInfoList.Add(tp.GetProperty("OrderDate"))
        propertyInfoList.Add(tp.GetProperty("DeliveryDate"))
        propertyInfoList.Add(tp.GetProperty("CutoffTime"))
        propertyInfoList.Add(tp.GetProperty("StoreNumber"))
        propertyInfoList.Add(tp.GetProperty("Quantity"))
        propertyInfoList.Add(tp.GetProperty("ItemCode"))
        propertyInfoList.Add(tp.GetProperty("EntityID"))
        propertyInfoList.Add(tp.GetProperty("ItemID"))
        propertyInfoList.Add(tp.GetProperty("VendorID"))
        propertyInfoList.Add(tp.GetProperty("EntityItemQuantity"))

        Return propertyInfoList
    End Function
    ''' <summary>
    ''' Returns the same property list as PropertyInformation, built afresh on each call.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return EnterpriseOrderImport.PropertyInformation
    End Function

#End Region

End Class
