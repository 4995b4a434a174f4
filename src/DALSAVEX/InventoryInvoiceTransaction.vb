' Defines one inventory invoice transaction line as a bindable entity with thirteen values: dates,
' document and party text, vendor, entity and item ids, quantity, costs, unit of measure and
' account number. An instance can be built from constructor arguments, from the current row of an
' IDataReader, or from a dictionary keyed by property name. Missing values fall back to Nothing
' for text and the date and 0 for numbers. Each property setter compares old and new values,
' clears the cached Items dictionary and raises PropertyChanged only on a real change.
' InventoryInvoiceTransactionList reads rows through the reader constructor and exposes the list
' again through ReaderPropertyInformation.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace DALSAVEX
    ''' <summary>
    ''' Instances are serializable, but Items is marked XmlIgnore, so XML serialization carries only
    ''' the thirteen public properties.
    ''' </summary>
    <Serializable()> _
    Public Class InventoryInvoiceTransaction
        Inherits EntityBase


#Region " Fields "
        ''' <summary>
        ''' None of the fields has an initializer, so a default-constructed instance holds Nothing
        ''' for strings, 0 for numbers and the default DateTime. The fields are hidden from the
        ''' debugger so that only the property values are shown.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transferDate As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _documentID As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _fromParty As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _toParty As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _quantity As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _totalCost As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _unitCost As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _uOM As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _accountNumber As String
        ''' <summary>
        ''' One instance shared by every caller, built on the first read of Empty and kept for the
        ''' life of the type.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As InventoryInvoiceTransaction
        ''' <summary>
        ''' Lazily built snapshot of the field values returned by Items; Nothing means it must be
        ''' rebuilt, and every setter resets it when a value really changes.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
#End Region

#Region " Properties "

        Public Overridable Property TransferDate() As DateTime
            Get
                Return _transferDate
            End Get
            Set(ByVal value As DateTime)
                ' For a value type, CObj boxes the value and never yields Nothing, so this test
                ' reduces to Not Equals: setting the same date again raises no event and keeps the
                ' cache.
                If (CObj(_transferDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transferDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferDate) IsNot Nothing)) Then
                    _transferDate = value
                    ' The cache is cleared before the event is raised, so a PropertyChanged handler
                    ' that reads Items sees the new value.
                    _items = Nothing
                    OnPropertyChanged("TransferDate")
                End If
            End Set
        End Property

        Public Overridable Property DocumentID() As String
            Get
                Return _documentID
            End Get
            Set(ByVal value As String)
                ' The clauses cover every null case before Equals is reached, so Equals only runs
                ' on a non-null current value. Nothing to Nothing is no change, and the comparison
                ' is ordinal and case-sensitive, so "abc" to "ABC" counts as a change.
                If (_documentID Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _documentID.Equals(value)) OrElse (value Is Nothing AndAlso _documentID IsNot Nothing)) Then
                    _documentID = value
                    _items = Nothing
                    OnPropertyChanged("DocumentID")
                End If
            End Set
        End Property

        Public Overridable Property FromParty() As String
            Get
                Return _fromParty
            End Get
            Set(ByVal value As String)
                If (_fromParty Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _fromParty.Equals(value)) OrElse (value Is Nothing AndAlso _fromParty IsNot Nothing)) Then
                    _fromParty = value
                    _items = Nothing
                    OnPropertyChanged("FromParty")
                End If
            End Set
        End Property

        Public Overridable Property ToParty() As String
            Get
                Return _toParty
            End Get
            Set(ByVal value As String)
                If (_toParty Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _toParty.Equals(value)) OrElse (value Is Nothing AndAlso _toParty IsNot Nothing)) Then
                    _toParty = value
                    _items = Nothing
                    OnPropertyChanged("ToParty")
                End If
            End Set
        End Property

        Public Overridable Property VendorID() As Long
            Get
                Return _vendorID
            End Get
            Set(ByVal value As Long)
                ' Same change test as the other numeric properties; assigning the current id again
                ' leaves the cache and listeners untouched.
                If (CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing)) Then
                    _vendorID = value
                    _items = Nothing
                    OnPropertyChanged("VendorID")
                End If
            End Set
        End Property

        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property ItemID() As Long
            Get
                Return _itemID
            End Get
            Set(ByVal value As Long)
                If (CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing)) Then
                    _itemID = value
                    _items = Nothing
                    OnPropertyChanged("ItemID")
                End If
            End Set
        End Property

        Public Overridable Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing)) Then
                    _itemCode = value
                    _items = Nothing
                    OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property

        Public Overridable Property Quantity() As Double
            Get
                Return _quantity
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so neither
                ' case raises a change.
                If (CObj(_quantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _quantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_quantity) IsNot Nothing)) Then
                    _quantity = value
                    _items = Nothing
                    OnPropertyChanged("Quantity")
                End If
            End Set
        End Property

        Public Overridable Property TotalCost() As Decimal
            Get
                Return _totalCost
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value and ignores scale, so replacing 1.0D with
                ' 1.00D raises no event and keeps the old boxed value in Items.
                If (CObj(_totalCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _totalCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalCost) IsNot Nothing)) Then
                    _totalCost = value
                    _items = Nothing
                    OnPropertyChanged("TotalCost")
                End If
            End Set
        End Property

        Public Overridable Property UnitCost() As Decimal
            Get
                Return _unitCost
            End Get
            Set(ByVal value As Decimal)
                ' UnitCost is stored on its own and is never derived from TotalCost and Quantity,
                ' so a caller changing one must set the others itself if they should stay
                ' consistent.
                If (CObj(_unitCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _unitCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_unitCost) IsNot Nothing)) Then
                    _unitCost = value
                    _items = Nothing
                    OnPropertyChanged("UnitCost")
                End If
            End Set
        End Property

        Public Overridable Property UOM() As String
            Get
                Return _uOM
            End Get
            Set(ByVal value As String)
                If (_uOM Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _uOM.Equals(value)) OrElse (value Is Nothing AndAlso _uOM IsNot Nothing)) Then
                    _uOM = value
                    _items = Nothing
                    OnPropertyChanged("UOM")
                End If
            End Set
        End Property

        Public Overridable Property AccountNumber() As String
            Get
                Return _accountNumber
            End Get
            Set(ByVal value As String)
                If (_accountNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _accountNumber.Equals(value)) OrElse (value Is Nothing AndAlso _accountNumber IsNot Nothing)) Then
                    _accountNumber = value
                    _items = Nothing
                    OnPropertyChanged("AccountNumber")
                End If
            End Set
        End Property

#End Region

#Region " Constructor(s) "

        ''' <summary>
        ''' The default constructor.  
        ''' </summary>
        ''' <remarks>
        ''' This constructor should not be used when creating a new instance of InventoryInvoiceTransaction.
        ''' The New method should be used instead which creates an instance with the appropriate
        ''' default values.
        ''' </remarks>
        Public Sub New()
            ' Leaves every field at its type default; the result matches the values Empty holds.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' A constructor used when creating a new instance of InventoryInvoiceTransaction.  
        ''' </summary>
        ''' <remarks>
        ''' This constructor is prefered over calling the default constructor 
        ''' without any nitial object values.
        ''' </remarks>
        Public Sub New(ByVal transferDate As Date, ByVal documentID As String, ByVal fromParty As String, ByVal toParty As String, _
            ByVal vendorID As Long, ByVal entityID As Long, ByVal itemID As Long, ByVal itemCode As String, _
            ByVal quantity As Double, ByVal totalCost As Decimal, ByVal unitCost As Decimal, _
            ByVal uOM As String, ByVal accountNumber As String)

            ' The fields are written directly rather than through the setters, so construction
            ' raises no PropertyChanged. Items is still Nothing and will be built from these
            ' values on first read.
            MyBase.New()

            'initialize fields
            Me._transferDate = transferDate
            Me._documentID = documentID
            Me._fromParty = fromParty
            Me._toParty = toParty
            Me._vendorID = vendorID
            Me._entityID = entityID
            Me._itemID = itemID
            Me._itemCode = itemCode
            Me._quantity = quantity
            Me._totalCost = totalCost
            Me._unitCost = unitCost
            Me._uOM = uOM
            Me._accountNumber = accountNumber

        End Sub

        ''' <summary>
        ''' Constructor that takes in a IDataReader.  Calls the other 
        ''' constructor with a IDataReader and set closeAfterRead Boolean
        ''' to True.
        ''' </summary>
        ''' <param name="reader"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after taking one row, which suits a reader expected to yield a
            ' single record.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Constructor that takes in a IDataReader and closeAfterRead.
        ''' </summary>
        ''' <param name="reader">IDataReader</param>
        ''' <param name="closeAfterRead">closed after read indicator</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            'initialize fields with data from reader

            'safely try to get value from reader, returns default 
            'if there is issue getting it
            Me._transferDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TransferDate", Nothing)
            ' Reads only the row the reader is already on; this constructor never calls Read, so
            ' the caller must advance the reader first. Of String is given explicitly because a
            ' bare Nothing default gives the helper no type to infer.
            Me._documentID = DataHelper.TryGetValueFromReader(Of String)(reader, "DocumentID", Nothing)
            Me._fromParty = DataHelper.TryGetValueFromReader(Of String)(reader, "FromParty", Nothing)
            Me._toParty = DataHelper.TryGetValueFromReader(Of String)(reader, "ToParty", Nothing)
            ' The literal suffixes fix the helper's type argument to the field type: L for Long, R
            ' for Double, D for Decimal.
            Me._vendorID = DataHelper.TryGetValueFromReader(reader, "VendorID", 0L)
            Me._entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", 0L)
            Me._itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", 0L)
            Me._itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
            Me._quantity = DataHelper.TryGetValueFromReader(reader, "Quantity", 0.0R)
            Me._totalCost = DataHelper.TryGetValueFromReader(reader, "TotalCost", 0D)
            Me._unitCost = DataHelper.TryGetValueFromReader(reader, "UnitCost", 0D)
            Me._uOM = DataHelper.TryGetValueFromReader(Of String)(reader, "UOM", Nothing)
            Me._accountNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "AccountNumber", Nothing)
            ' InventoryInvoiceTransactionList passes False here so the reader stays open while it
            ' loops over the remaining rows.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub


        ''' <summary>
        ''' Constructor that takes in a IDictionary object wich has members
        ''' and values for all the properties in a InventoryInvoiceTransaction.
        ''' </summary>
        ''' <param name="dictionary">IDictionary</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal dictionary As IDictionary)

            'safely try to get value from dictionary using key, returns default 
            'if there is issue getting it
            Me._transferDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TransferDate", Nothing)
            ' The keys looked up here are the same names Items writes, so a dictionary taken from
            ' Items supplies every value this constructor reads.
            Me._documentID = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DocumentID", Nothing)
            Me._fromParty = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FromParty", Nothing)
            Me._toParty = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ToParty", Nothing)
            Me._vendorID = DataHelper.TryGetValueFromDictionary(dictionary, "VendorID", 0L)
            Me._entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", 0L)
            Me._itemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", 0L)
            Me._itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", Nothing)
            Me._quantity = DataHelper.TryGetValueFromDictionary(dictionary, "Quantity", 0.0R)
            Me._totalCost = DataHelper.TryGetValueFromDictionary(dictionary, "TotalCost", 0D)
            Me._unitCost = DataHelper.TryGetValueFromDictionary(dictionary, "UnitCost", 0D)
            Me._uOM = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UOM", Nothing)
            Me._accountNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AccountNumber", Nothing)
        End Sub
#End Region

#Region " Methods "
        ''' <summary>
        ''' Returns a dictionary of key/value pairs representing the members and 
        ''' values for all the properties in the class.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Dictionary(Of [String], Object)</returns>
        ''' <remarks></remarks>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The dictionary is built once and reused until a setter clears it. Callers
                ' receive the cached instance itself, so editing the returned dictionary changes
                ' what later readers of Items see but never the fields.
                If (_items Is Nothing) Then
                    Me._items = New Dictionary(Of String, Object)

                    'load the dictionary
                    Me._items.Add("TransferDate", Me._transferDate)
                    ' Keys are added in the same order as PropertyInformation lists the
                    ' properties.
                    Me._items.Add("DocumentID", Me._documentID)
                    Me._items.Add("FromParty", Me._fromParty)
                    Me._items.Add("ToParty", Me._toParty)
                    Me._items.Add("VendorID", Me._vendorID)
                    Me._items.Add("EntityID", Me._entityID)
                    Me._items.Add("ItemID", Me._itemID)
                    Me._items.Add("ItemCode", Me._itemCode)
                    Me._items.Add("Quantity", Me._quantity)
                    Me._items.Add("TotalCost", Me._totalCost)
                    Me._items.Add("UnitCost", Me._unitCost)
                    Me._items.Add("UOM", Me._uOM)
                    Me._items.Add("AccountNumber", Me._accountNumber)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Returns an instance of InventoryInvoiceTransaction in which all the properties
        ''' are set to their default values.  This can be helpful when needing to 
        ''' compare values of property to the default value for the property.
        ''' </summary>
        ''' <value></value>
        ''' <returns>InventoryInvoiceTransaction</returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property Empty() As InventoryInvoiceTransaction
            Get
                ' Assigning through the setters on a fresh instance changes nothing, since each
                ' value equals the type default; for example, VendorID = 0 on a 0 field raises no
                ' event. Empty therefore equals a default-constructed instance and matches the
                ' fallbacks used by the reader and dictionary constructors.
                If (_empty Is Nothing) Then
                    _empty = New InventoryInvoiceTransaction()
                    _empty.TransferDate = Nothing
                    _empty.DocumentID = Nothing
                    _empty.FromParty = Nothing
                    _empty.ToParty = Nothing
                    _empty.VendorID = 0
                    _empty.EntityID = 0
                    _empty.ItemID = 0
                    _empty.ItemCode = Nothing
                    _empty.Quantity = 0
                    _empty.TotalCost = 0
                    _empty.UnitCost = 0
                    _empty.UOM = Nothing
                    _empty.AccountNumber = Nothing
                End If
                ' The shared instance is mutable, so setting a property on the returned object
                ' changes it for every later caller that compares against Empty.
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Returns a collecton of PropertyInfo objects which represent 
        ''' the properites for the current business object. 
        ''' </summary>
        ''' <returns>PropertyInfoCollection</returns>
        ''' <remarks></remarks>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' A new collection is built on each call. Type.GetProperty returns Nothing for an
            ' unknown name, so renaming a property means updating its string here as well.
            Dim result As New PropertyInfoCollection
            With GetType(InventoryInvoiceTransaction)
                result.Add(.GetProperty("TransferDate"))
                result.Add(.GetProperty("DocumentID"))
                result.Add(.GetProperty("FromParty"))
                result.Add(.GetProperty("ToParty"))
                result.Add(.GetProperty("VendorID"))
                result.Add(.GetProperty("EntityID"))
                result.Add(.GetProperty("ItemID"))
                result.Add(.GetProperty("ItemCode"))
                result.Add(.GetProperty("Quantity"))
                result.Add(.GetProperty("TotalCost"))
                result.Add(.GetProperty("UnitCost"))
                result.Add(.GetProperty("UOM"))
                result.Add(.GetProperty("AccountNumber"))
            End With
            Return result
        End Function

        ''' <summary>
        ''' Returns the property info for the class represented 
        ''' through a reader wrapper.
        ''' </summary>
        ''' <returns>PropertyInfoCollection</returns>
        ''' <remarks></remarks>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' The reader wrapper created by InventoryInvoiceTransactionList.CreateReader receives
            ' exactly the same property set as PropertyInformation, in the same order.
            Return PropertyInformation()
        End Function

#End Region

    End Class
End Namespace
