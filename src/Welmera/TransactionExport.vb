' Holds one transaction export row: the strings StoreNumber, PaymentType, DiscountType,
' PettySubType, ItemDepartment and RevenueCentre, plus a Decimal Amount and a Long
' TransactionCount. The entity can be built from explicit values, a DataRow or a dictionary. Each
' setter stores only a real change, drops the cached Items dictionary and raises
' OnPropertyChanged, so the next Items read rebuilds from the current fields. Empty,
' PropertyInformation and Items all use the same eight property names. TransactionExportList turns
' a DataTable into entities and hands them to a MxBusinessObjectDataReader together with that
' property list.
Imports System.Xml.Serialization
Imports System.Data
Imports RENVATEC.Utilities

Namespace Welmera
#Region "BusinessObject Class code"
 ''' <summary>
 ''' Decimal.MinValue and Long.MinValue are the numeric values Empty uses and the fallback arguments
 ''' the row and dictionary constructors pass; the string fields may hold Nothing.
 ''' </summary>
 <Serializable()> Public Class TransactionExport
    Inherits Brinofen.Common.Domain.EntityBase

#Region "Class Properties"
    ''' <summary>
    ''' The constructors write these backing fields directly, so no change notification is raised
    ''' for them; only the property setters raise OnPropertyChanged and clear _items.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNumber As String  
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _paymentType As String  
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discountType As String  
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pettySubType As String  
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemDepartment As String  
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _revenueCentre As String  
    ''' <summary>
    ''' These two are value types, so the default constructor leaves them at 0 rather than at the
    ''' MinValue that Empty assigns.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _amount As Decimal  
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionCount As Long  


	Public Overridable Property StoreNumber As String
    Get
        Return _storeNumber
    End Get
    Set(ByVal value As String)
        ' AndAlso binds tighter than OrElse, giving three clauses: Nothing to a value, a value to
        ' a different value, and a value to Nothing. Short-circuiting means _storeNumber.Equals is
        ' only reached when the first clause failed, and with a non-Nothing value that implies
        ' _storeNumber is not Nothing. Example: "A" to "A" does nothing, Nothing to "" fires, and
        ' "A" to Nothing fires. String.Equals is ordinal and case-sensitive, so "a" to "A" counts
        ' as a change.
        If _storeNumber Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso Not _storeNumber Is Nothing) Then
            _storeNumber = value
            ' Clearing the cache forces the next Items read to rebuild; without it, Items would
            ' keep returning the value held before this change.
            _items = Nothing
            OnPropertyChanged("StoreNumber")
        End If
    End Set
    End Property
    
	Public Overridable Property PaymentType As String
    Get
        Return _paymentType
    End Get
    Set(ByVal value As String)
        ' Uses the same three-clause change test as StoreNumber, so setting the value it already
        ' holds leaves the cache and listeners untouched.
        If _paymentType Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _paymentType.Equals(value)) OrElse (value Is Nothing AndAlso Not _paymentType Is Nothing) Then
            _paymentType = value
            _items = Nothing
            OnPropertyChanged("PaymentType")
        End If
    End Set
    End Property
    
	Public Overridable Property DiscountType As String
    Get
        Return _discountType
    End Get
    Set(ByVal value As String)
        ' Setting Nothing when the field is already Nothing fails all three clauses, so no event
        ' is raised.
        If _discountType Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _discountType.Equals(value)) OrElse (value Is Nothing AndAlso Not _discountType Is Nothing) Then
            _discountType = value
            _items = Nothing
            OnPropertyChanged("DiscountType")
        End If
    End Set
    End Property
    
	Public Overridable Property PettySubType As String
    Get
        Return _pettySubType
    End Get
    Set(ByVal value As String)
        ' The string passed to OnPropertyChanged is the property's own name, which is also the key
        ' used in Items.
        If _pettySubType Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _pettySubType.Equals(value)) OrElse (value Is Nothing AndAlso Not _pettySubType Is Nothing) Then
            _pettySubType = value
            _items = Nothing
            OnPropertyChanged("PettySubType")
        End If
    End Set
    End Property
    
	Public Overridable Property ItemDepartment As String
    Get
        Return _itemDepartment
    End Get
    Set(ByVal value As String)
        If _itemDepartment Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _itemDepartment.Equals(value)) OrElse (value Is Nothing AndAlso Not _itemDepartment Is Nothing) Then
            _itemDepartment = value
            _items = Nothing
            OnPropertyChanged("ItemDepartment")
        End If
    End Set
    End Property
    
	Public Overridable Property RevenueCentre As String
    Get
        Return _revenueCentre
    End Get
    Set(ByVal value As String)
        ' An empty string and Nothing are treated as different values here, so switching between
        ' them raises the event.
        If _revenueCentre Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _revenueCentre.Equals(value)) OrElse (value Is Nothing AndAlso Not _revenueCentre Is Nothing) Then
            _revenueCentre = value
            _items = Nothing
            OnPropertyChanged("RevenueCentre")
        End If
    End Set
    End Property
    
	Public Overridable Property Amount As Decimal
    Get
        Return _amount
    End Get
    Set(ByVal value As Decimal)
        ' CObj boxes the Decimal, and a boxed value type is never Nothing, so the first and third
        ' clauses are always False and only _amount.Equals(value) decides. Decimal equality
        ' ignores scale, so changing 1.0 to 1.00 raises no event.
        If CObj(_amount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _amount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_amount) Is Nothing) Then
            _amount = value
            _items = Nothing
            OnPropertyChanged("Amount")
        End If
    End Set
    End Property
    
	Public Overridable Property TransactionCount As Long
    Get
        Return _transactionCount
    End Get
    Set(ByVal value As Long)
        ' As with Amount, only Equals decides: setting 5 when the count is already 5 keeps _items
        ' and raises nothing, while 5 to 6 does both.
        If CObj(_transactionCount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _transactionCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transactionCount) Is Nothing) Then
            _transactionCount = value
            _items = Nothing
            OnPropertyChanged("TransactionCount")
        End If
    End Set
    End Property
#End Region

#Region "Constructors"
	'''<summary>
    ''' Default constructor.
    '''</summary>
    Public Sub New()
    End Sub
    
    '''<summary>
    ''' Full constructor.
    '''</summary>
    Public Sub New(storeNumber As String ,paymentType As String ,discountType As String ,pettySubType As String ,itemDepartment As String ,revenueCentre As String ,amount As Decimal ,transactionCount As Long )
        ' Values are stored exactly as given, including Nothing strings and any numeric value,
        ' with no checks applied.
        _storeNumber = storeNumber
        _paymentType = paymentType
        _discountType = discountType
        _pettySubType = pettySubType
        _itemDepartment = itemDepartment
        _revenueCentre = revenueCentre
        _amount = amount
        _transactionCount = transactionCount
    End Sub
    
    '''<summary>
    ''' Construct from row.
    '''</summary>
    '''<param name="row">Row from table containing this element.</param>
    Public Sub New(row As DataRow)
        ' Each field is read by column name through DataHelper. The string fields pass Nothing as
        ' the third argument, while the dictionary constructor passes String.Empty, so the two
        ' construction paths are not interchangeable.
        _storeNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "StoreNumber", CType(Nothing,String))
        _paymentType = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "PaymentType", CType(Nothing,String))
        _discountType = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "DiscountType", CType(Nothing,String))
        _pettySubType = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "PettySubType", CType(Nothing,String))
        _itemDepartment = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ItemDepartment", CType(Nothing,String))
        _revenueCentre = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "RevenueCentre", CType(Nothing,String))
        ' The numeric fields pass Decimal.MinValue and Long.MinValue, the same values Empty
        ' assigns.
        _amount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Amount", Decimal.MinValue)
        _transactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "TransactionCount", Long.MinValue)
    End Sub
    
    '''<summary>
    ''' Construct from dictionary.
    '''</summary>
    '''<param name="dictionary">Dictionary containing keys for this object's properties.</param>
    Public Sub New(dictionary As IDictionary)
        ' Passes String.Empty for the strings, matching the values Empty uses, rather than the
        ' Nothing passed by the row constructor.
        _storeNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "StoreNumber", String.Empty)
        _paymentType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PaymentType", String.Empty)
        _discountType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DiscountType", String.Empty)
        _pettySubType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PettySubType", String.Empty)
        _itemDepartment = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ItemDepartment", String.Empty)
        _revenueCentre = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "RevenueCentre", String.Empty)
        _amount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Amount", Decimal.MinValue)
        _transactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransactionCount", Long.MinValue)
    End Sub
#End Region    

#Region "Dictionary Pattern"
    ''' <summary>
    ''' Cache of property values keyed by property name. Nothing means it must be rebuilt; every
    ''' setter resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String,Object)
    
    <XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built lazily on the first read after construction or after any
            ' change. Example: after Amount = 12.5D the cache is Nothing, so the next read adds
            ' all eight entries with Amount as 12.5, and later reads return that same dictionary
            ' object until another property changes.
            If _items Is Nothing Then 
                _items = New Dictionary(Of String,Object)
                _items.Add("StoreNumber",_storeNumber)  
                _items.Add("PaymentType",_paymentType)  
                _items.Add("DiscountType",_discountType)  
                _items.Add("PettySubType",_pettySubType)  
                _items.Add("ItemDepartment",_itemDepartment)  
                _items.Add("RevenueCentre",_revenueCentre)  
                ' Decimal and Long are boxed when added, so the dictionary holds copies; replacing
                ' an entry in it does not change _amount or _transactionCount.
                _items.Add("Amount",_amount)  
                _items.Add("TransactionCount",_transactionCount)  
            End If
            Return _items
        End Get
    End Property
#End Region

#Region "Empty Pattern"
    ''' <summary>
    ''' A single shared instance built on first access. Every later caller receives the same object,
    ''' and because its setters are public, a change made through Empty is seen by all later
    ''' callers.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TransactionExport
    Public Shared ReadOnly Property [Empty]() As TransactionExport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionExport
                With emptyInstance
                    ' Values are assigned through the setters, so each one raises
                    ' OnPropertyChanged on the new instance. Amount and TransactionCount move from
                    ' 0 to their MinValue, which Equals treats as a change.
                    .StoreNumber = String.Empty
                    .PaymentType = String.Empty
                    .DiscountType = String.Empty
                    .PettySubType = String.Empty
                    .ItemDepartment = String.Empty
                    .RevenueCentre = String.Empty
                    .Amount = Decimal.MinValue
                    .TransactionCount = Long.MinValue
                End With
                ' The instance is cached only after all eight values have been assigned.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region
    
#Region "Reader Property Information"
    ''' <summary>
    ''' Retrieve property information for the access mapped properties. This information is used to help
    ''' build the select clause that will map properly to these properties to populate the object.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' A new collection is built on each call, so callers may change their copy without
        ' affecting others.
        Dim props As New RENVATEC.Utilities.PropertyInfoCollection
        Dim tp As Type = GetType(TransactionExport)
        ' Type.GetProperty matches public properties by exact, case-sensitive name and returns
        ' Nothing when none matches, so renaming a property without updating this string adds
        ' Nothing to the collection. The order of these Add calls is the order of entries in the
        ' collection.
        props.Add(tp.GetProperty("StoreNumber"))  
        props.Add(tp.GetProperty("PaymentType"))  
        props.Add(tp.GetProperty("DiscountType"))  
        props.Add(tp.GetProperty("PettySubType"))  
        props.Add(tp.GetProperty("ItemDepartment"))  
        props.Add(tp.GetProperty("RevenueCentre"))  
        props.Add(tp.GetProperty("Amount"))  
        props.Add(tp.GetProperty("TransactionCount"))  
        Return props
    End Function
    
    ''' <summary>
    ''' Retrieve property information for the access mapped properties. This information is used to help
    ''' build the select clause that will map properly to these properties to populate the object.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Returns the same eight properties, in the same order, as PropertyInformation.
        Return PropertyInformation()
    End Function
    
    
#End Region

End Class

'''<summary>
'''  Generic list of TransactionExports.
'''</summary>
<Serializable()> Public Class TransactionExportList
    Inherits System.Collections.Generic.List(Of TransactionExport)

#Region "Constructors"
    Public Sub New()
    End Sub
    
    Public Sub New(collection As System.Collections.Generic.IEnumerable(Of TransactionExport))
         ' The list copies the elements of the sequence into its own storage, so later changes to
         ' the source sequence are not reflected here.
         MyBase.New(collection)
    End Sub
    
    ''' <summary>
    ''' Each row becomes one TransactionExport through the DataRow constructor, in table order; an
    ''' empty table yields an empty list.
    ''' </summary>
    Public Sub New(table As DataTable)
        For Each row As DataRow In table.Rows
            Me.Add(New TransactionExport(row))
        Next
    End Sub
#End Region

#Region "Methods"
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' ToArray copies the references into a new array, so the returned list is a separate list
        ' holding the same TransactionExport objects; adding to or removing from it does not
        ' change this list.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function
#End Region

#Region "Data Reader"
    ''' <summary>
    ''' Create a data reader for the list of TransactionExport.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionExport)
        ' The reader is handed this list itself, not a copy, along with the collection from
        ' ReaderPropertyInformation.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionExport)(Me, TransactionExport.ReaderPropertyInformation())
    End Function
#End Region

End Class
#End Region
End Namespace
