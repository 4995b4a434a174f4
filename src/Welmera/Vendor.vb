' Holds one vendor record, a Long VendorID and eleven string fields, as a serializable entity. It
' can be built from explicit values, a DataRow, the current row of an IDataReader, or a
' dictionary. Setters store only a real change, clear the cached Items dictionary and raise
' OnPropertyChanged, so Items is rebuilt from the fields on its next read. VendorList reads a
' whole IDataReader by calling Read and passing the positioned reader to the Vendor reader
' constructor with closeAfterRead False, then closes the reader in a Finally block.
' PropertyInformation lists the twelve properties that VendorList.CreateReader hands to
' MxBusinessObjectDataReader.
Imports System.Xml.Serialization
Imports System.Data
Imports RENVATEC.Utilities

Namespace Welmera
#Region "BusinessObject Class code"
 ''' <summary>
 ''' Property names use mixed casing, such as VendorID beside vendorName, city and zipCode. The same
 ''' spelling appears in the column and dictionary keys, the Items keys, the OnPropertyChanged names
 ''' and PropertyInformation, so a rename has to change every one of them together.
 ''' </summary>
 <Serializable()> Public Class Vendor
    Inherits Brinofen.Common.Domain.EntityBase

#Region "Class Properties"
    ''' <summary>
    ''' VendorID is the only value-type field. The default constructor leaves it at 0, while Empty
    ''' and the row, reader and dictionary constructors use Long.MinValue as their value or fallback
    ''' argument.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As Long  ' table column 
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorName As String  ' table column 
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorType As String  ' table column 
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _phone1 As String  ' table column 
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attentionName As String  ' table column 
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderEmail As String  ' table column 
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accountsEmail As String  ' table column 
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _address1 As String  ' table column 
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _address2 As String  ' table column 
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _city As String  ' table column 
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _state As String  ' table column 
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zipCode As String  ' table column 


	Public Overridable Property VendorID As Long
    Get
        Return _vendorID
    End Get
    Set(ByVal value As Long)
        ' CObj boxes the Long, and a boxed value is never Nothing, so only _vendorID.Equals(value)
        ' decides. Setting 42 when the ID is already 42 keeps the cache and raises nothing, while
        ' 42 to 43 clears _items and raises the event.
        If CObj(_vendorID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_vendorID) Is Nothing) Then
            _vendorID = value
            _items = Nothing
            OnPropertyChanged("VendorID")
        End If
    End Set
    End Property
    
	Public Overridable Property vendorName As String
    Get
        Return _vendorName
    End Get
    Set(ByVal value As String)
        ' The three clauses cover Nothing to a value, a value to a different value, and a value to
        ' Nothing. Short-circuiting ensures _vendorName.Equals is never called while _vendorName
        ' is Nothing. Comparison is ordinal and case-sensitive, so "acme" to "Acme" fires, "Acme"
        ' to "Acme" does not, and Nothing to Nothing does not.
        If _vendorName Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _vendorName.Equals(value)) OrElse (value Is Nothing AndAlso Not _vendorName Is Nothing) Then
            _vendorName = value
            _items = Nothing
            ' The event carries the lowercase property name, vendorName, exactly as the property
            ' is declared.
            OnPropertyChanged("vendorName")
        End If
    End Set
    End Property
    
	Public Overridable Property vendorType As String
    Get
        Return _vendorType
    End Get
    Set(ByVal value As String)
        If _vendorType Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _vendorType.Equals(value)) OrElse (value Is Nothing AndAlso Not _vendorType Is Nothing) Then
            _vendorType = value
            _items = Nothing
            OnPropertyChanged("vendorType")
        End If
    End Set
    End Property
    
	Public Overridable Property Phone1 As String
    Get
        Return _phone1
    End Get
    Set(ByVal value As String)
        ' Uses the same change test as vendorName; an empty string and Nothing count as different
        ' values.
        If _phone1 Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _phone1.Equals(value)) OrElse (value Is Nothing AndAlso Not _phone1 Is Nothing) Then
            _phone1 = value
            _items = Nothing
            OnPropertyChanged("Phone1")
        End If
    End Set
    End Property
    
	Public Overridable Property AttentionName As String
    Get
        Return _attentionName
    End Get
    Set(ByVal value As String)
        If _attentionName Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _attentionName.Equals(value)) OrElse (value Is Nothing AndAlso Not _attentionName Is Nothing) Then
            _attentionName = value
            _items = Nothing
            OnPropertyChanged("AttentionName")
        End If
    End Set
    End Property
    
	Public Overridable Property orderEmail As String
    Get
        Return _orderEmail
    End Get
    Set(ByVal value As String)
        ' Only a real change clears _items, so repeatedly setting the same address keeps the
        ' cached dictionary.
        If _orderEmail Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _orderEmail.Equals(value)) OrElse (value Is Nothing AndAlso Not _orderEmail Is Nothing) Then
            _orderEmail = value
            _items = Nothing
            OnPropertyChanged("orderEmail")
        End If
    End Set
    End Property
    
	Public Overridable Property accountsEmail As String
    Get
        Return _accountsEmail
    End Get
    Set(ByVal value As String)
        If _accountsEmail Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _accountsEmail.Equals(value)) OrElse (value Is Nothing AndAlso Not _accountsEmail Is Nothing) Then
            _accountsEmail = value
            _items = Nothing
            OnPropertyChanged("accountsEmail")
        End If
    End Set
    End Property
    
	Public Overridable Property Address1 As String
    Get
        Return _address1
    End Get
    Set(ByVal value As String)
        ' The event name must match the property and Items key spelling, Address1, exactly.
        If _address1 Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _address1.Equals(value)) OrElse (value Is Nothing AndAlso Not _address1 Is Nothing) Then
            _address1 = value
            _items = Nothing
            OnPropertyChanged("Address1")
        End If
    End Set
    End Property
    
	Public Overridable Property Address2 As String
    Get
        Return _address2
    End Get
    Set(ByVal value As String)
        If _address2 Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _address2.Equals(value)) OrElse (value Is Nothing AndAlso Not _address2 Is Nothing) Then
            _address2 = value
            _items = Nothing
            OnPropertyChanged("Address2")
        End If
    End Set
    End Property
    
	Public Overridable Property city As String
    Get
        Return _city
    End Get
    Set(ByVal value As String)
        ' Any change to city resets the whole Items cache, not just this entry; the rebuild
        ' re-reads all twelve fields.
        If _city Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _city.Equals(value)) OrElse (value Is Nothing AndAlso Not _city Is Nothing) Then
            _city = value
            _items = Nothing
            OnPropertyChanged("city")
        End If
    End Set
    End Property
    
	Public Overridable Property state As String
    Get
        Return _state
    End Get
    Set(ByVal value As String)
        If _state Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _state.Equals(value)) OrElse (value Is Nothing AndAlso Not _state Is Nothing) Then
            _state = value
            _items = Nothing
            OnPropertyChanged("state")
        End If
    End Set
    End Property
    
	Public Overridable Property zipCode As String
    Get
        Return _zipCode
    End Get
    Set(ByVal value As String)
        ' Same three-clause test as the other string setters, so a new string instance with equal
        ' contents raises no event.
        If _zipCode Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _zipCode.Equals(value)) OrElse (value Is Nothing AndAlso Not _zipCode Is Nothing) Then
            _zipCode = value
            _items = Nothing
            OnPropertyChanged("zipCode")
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
    Public Sub New(vendorID As Long ,vendorName As String ,vendorType As String ,phone1 As String ,attentionName As String ,orderEmail As String ,accountsEmail As String ,address1 As String ,address2 As String ,city As String ,state As String ,zipCode As String )
        ' Arguments are stored exactly as given, with no checks, and no change events are raised
        ' for them.
        _vendorID = vendorID
        _vendorName = vendorName
        _vendorType = vendorType
        _phone1 = phone1
        _attentionName = attentionName
        _orderEmail = orderEmail
        _accountsEmail = accountsEmail
        _address1 = address1
        _address2 = address2
        _city = city
        _state = state
        _zipCode = zipCode
    End Sub
    
    '''<summary>
    ''' Construct from row.
    '''</summary>
    '''<param name="row">Row from table containing this element.</param>
    Public Sub New(row As DataRow)
        ' Each column is read by name through MxDataUtility. The string fields pass Nothing as the
        ' third argument, where the dictionary constructor passes String.Empty, so the two paths
        ' are not interchangeable.
        _vendorID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "VendorID", Long.MinValue)
        _vendorName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "vendorName", CType(Nothing,String))
        _vendorType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "vendorType", CType(Nothing,String))
        _phone1 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "Phone1", CType(Nothing,String))
        _attentionName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "AttentionName", CType(Nothing,String))
        _orderEmail = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "orderEmail", CType(Nothing,String))
        _accountsEmail = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "accountsEmail", CType(Nothing,String))
        _address1 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "Address1", CType(Nothing,String))
        _address2 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "Address2", CType(Nothing,String))
        _city = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "city", CType(Nothing,String))
        _state = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "state", CType(Nothing,String))
        _zipCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "zipCode", CType(Nothing,String))
    End Sub
    
    '''<summary>
    ''' Construct from reader.
    '''</summary>
    '''<param name="reader">Reader from table containing this element.</param>
    Public Sub New(reader As IDataReader,Optional closeAfterRead As Boolean = True)
        ' Reads only the reader's current row and never calls Read itself, so the caller must
        ' already have advanced the reader onto a row.
        _vendorID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "VendorID", Long.MinValue)
        _vendorName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "vendorName", CType(Nothing,String))
        _vendorType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "vendorType", CType(Nothing,String))
        _phone1 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Phone1", CType(Nothing,String))
        _attentionName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "AttentionName", CType(Nothing,String))
        _orderEmail = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "orderEmail", CType(Nothing,String))
        _accountsEmail = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "accountsEmail", CType(Nothing,String))
        _address1 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Address1", CType(Nothing,String))
        _address2 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Address2", CType(Nothing,String))
        _city = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "city", CType(Nothing,String))
        _state = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "state", CType(Nothing,String))
        _zipCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "zipCode", CType(Nothing,String))
        ' With the default closeAfterRead of True, the reader is closed after this single row, so
        ' a caller that goes on to read more rows must pass False, as VendorList does.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub    
    
    '''<summary>
    ''' Construct from dictionary.
    '''</summary>
    '''<param name="dictionary">Dictionary containing keys for this object's properties.</param>
    Public Sub New(dictionary As IDictionary)
        ' Passes String.Empty for the strings and Long.MinValue for the ID, matching the values
        ' Empty assigns.
        _vendorID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorID", Long.MinValue)
        _vendorName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "vendorName", String.Empty)
        _vendorType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "vendorType", String.Empty)
        _phone1 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Phone1", String.Empty)
        _attentionName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "AttentionName", String.Empty)
        _orderEmail = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "orderEmail", String.Empty)
        _accountsEmail = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "accountsEmail", String.Empty)
        _address1 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Address1", String.Empty)
        _address2 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Address2", String.Empty)
        _city = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "city", String.Empty)
        _state = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "state", String.Empty)
        _zipCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "zipCode", String.Empty)
    End Sub
#End Region    

#Region "Dictionary Pattern"
    ''' <summary>
    ''' Cache of property values keyed by property name. Nothing means it must be rebuilt; every
    ''' setter sets it to Nothing on a change.
    ''' </summary>
    Private _items As Dictionary(Of String,Object)
    
    <XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built lazily. Example: after city = "Springfield", the next read
            ' builds twelve entries with "city" set to "Springfield", and later reads return that
            ' same dictionary object until another property changes.
            If _items Is Nothing Then 
                _items = New Dictionary(Of String,Object)
                ' VendorID is boxed when added, so the entry is a copy and changing it does not
                ' change _vendorID.
                _items.Add("VendorID",_vendorID)  
                _items.Add("vendorName",_vendorName)  
                _items.Add("vendorType",_vendorType)  
                _items.Add("Phone1",_phone1)  
                _items.Add("AttentionName",_attentionName)  
                _items.Add("orderEmail",_orderEmail)  
                _items.Add("accountsEmail",_accountsEmail)  
                _items.Add("Address1",_address1)  
                _items.Add("Address2",_address2)  
                _items.Add("city",_city)  
                _items.Add("state",_state)  
                _items.Add("zipCode",_zipCode)  
            End If
            Return _items
        End Get
    End Property
#End Region

#Region "Empty Pattern"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As Vendor
    Public Shared ReadOnly Property [Empty]() As Vendor
        Get
            ' A single shared instance built on first access and returned to every caller
            ' afterward. Its setters stay public, so a change made through Empty is seen by all
            ' later callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New Vendor
                With emptyInstance
                    ' Values are assigned through the setters, so each raises OnPropertyChanged on
                    ' the new instance. VendorID moves from 0 to Long.MinValue, and each string
                    ' moves from Nothing to String.Empty, which the setters count as changes.
                    .VendorID = Long.MinValue
                    .vendorName = String.Empty
                    .vendorType = String.Empty
                    .Phone1 = String.Empty
                    .AttentionName = String.Empty
                    .orderEmail = String.Empty
                    .accountsEmail = String.Empty
                    .Address1 = String.Empty
                    .Address2 = String.Empty
                    .city = String.Empty
                    .state = String.Empty
                    .zipCode = String.Empty
                End With
                ' The instance is cached only after all twelve values have been assigned.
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
        ' A fresh collection is built on every call, so changes to one result do not affect
        ' another.
        Dim props As New RENVATEC.Utilities.PropertyInfoCollection
        Dim tp As Type = GetType(Vendor)
        ' GetProperty matches public properties by exact, case-sensitive name and returns Nothing
        ' when none matches, so these strings must keep the lowercase spelling of names such as
        ' vendorName. The order of these Add calls is the order of entries in the collection.
        props.Add(tp.GetProperty("VendorID"))  
        props.Add(tp.GetProperty("vendorName"))  
        props.Add(tp.GetProperty("vendorType"))  
        props.Add(tp.GetProperty("Phone1"))  
        props.Add(tp.GetProperty("AttentionName"))  
        props.Add(tp.GetProperty("orderEmail"))  
        props.Add(tp.GetProperty("accountsEmail"))  
        props.Add(tp.GetProperty("Address1"))  
        props.Add(tp.GetProperty("Address2"))  
        props.Add(tp.GetProperty("city"))  
        props.Add(tp.GetProperty("state"))  
        props.Add(tp.GetProperty("zipCode"))  
        Return props
    End Function
    
    ''' <summary>
    ''' Retrieve property information for the access mapped properties. This information is used to help
    ''' build the select clause that will map properly to these properties to populate the object.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Returns the same twelve properties, in the same order, as PropertyInformation.
        Return PropertyInformation()
    End Function
    
#End Region

End Class

'''<summary>
'''  Generic list of Vendors.
'''</summary>
<Serializable()> Public Class VendorList
    Inherits System.Collections.Generic.List(Of Vendor)

#Region "Constructors"
    Public Sub New()
    End Sub
    
    ''' <summary>
    ''' Each Read advances to the next row and builds one Vendor from it; a reader with no rows
    ''' yields an empty list.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        Try
            Do While reader.Read()
                ' False keeps the Vendor constructor from closing the reader after the first row,
                ' which would end the loop early.
                Me.Add(New Vendor(reader, False))
            Loop
        Finally
            ' The Finally block runs whether the loop finishes or throws. It closes the reader
            ' only when it is still open and closeAfterRead is True, and any exception from Read
            ' or the Vendor constructor still propagates afterward.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
    
    ''' <summary>
    ''' Each DataRow becomes one Vendor through the row constructor, in table order.
    ''' </summary>
    Public Sub New(table As DataTable)
        For Each row As DataRow In table.Rows
            Me.Add(New Vendor(row))
        Next
    End Sub
#End Region

#Region "Methods"
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' ToArray copies the references, so the returned list is separate from this one but holds
        ' the same Vendor objects.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function
#End Region

#Region "Data Reader"
    ''' <summary>
    ''' Create a data reader for the list of Vendor.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of Vendor)
        ' The reader is handed this list itself, not a copy, along with the collection from
        ' ReaderPropertyInformation.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of Vendor)(Me, Vendor.ReaderPropertyInformation())
    End Function
#End Region

End Class
#End Region
End Namespace
