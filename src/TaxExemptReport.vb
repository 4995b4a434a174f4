' Models one tax-exempt sale as a reporting record and collects such records into a list. A record
' is filled from the current row of an IDataReader, from an IDictionary, from explicit values, or
' from another record, and the list builds one record per reader row. Every setter stores a value
' only when it really changes, then clears the cached Items dictionary and raises
' OnPropertyChanged, so the next Items read is rebuilt from the fields. PropertyInformation names
' the thirteen properties that CreateReader hands to MxBusinessObjectDataReader so the list can be
' read back as a data reader. Empty supplies one shared record filled with the same sentinel
' values the factories use as fallbacks.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports System.Collections
Imports System.Xml.Serialization

#Region " TaxExempt DTO object "


''' <summary>
''' One tax-exempt sale for reporting. A setter raises a change notice only when the value
''' really changes, after dropping the cached Items dictionary so it is rebuilt on the next
''' read.
''' </summary>
<Serializable()> _
Public Class TaxExemptReport
    Inherits EntityBase

#Region " Private Variables "

    ''' <summary>
    ''' The value constructor, the reader constructor and the dictionary constructor all write these
    ''' fields directly and skip the setters, so they raise no change notices and leave _items as
    ''' Nothing.
    ''' </summary>
    Private _transactionDate As DateTime
    Private _checkNumber As String
    Private _amount As Decimal
    Private _tax As Decimal
    Private _manager As String
    Private _entity As String
    Private _shiftNumber As String
    Private _customerInformationID As Int64
    Private _driver As String
    Private _phoneNumber As String
    Private _customerName As String
    Private _address As String
    Private _taxExemptNo As String
    ''' <summary>
    ''' Cache behind Items. Nothing means it must be rebuilt, and each setter resets it to Nothing
    ''' whenever a value really changes.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Public Properties "

    Public Overridable Property TransactionDate() As DateTime
        Get
            Return _transactionDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.Equals compares the stored value, so assigning the same date again leaves
            ' the cache in place and raises no notice.
            If Not _transactionDate.Equals(value) Then
                _transactionDate = value
                ' The cache is dropped before the notice is raised, so a handler that reads Items
                ' sees the new value rather than a stale dictionary.
                _items = Nothing
                Me.OnPropertyChanged("TransactionDate")
            End If
        End Set
    End Property

    Public Overridable Property CheckNumber() As String
        Get
            Return _checkNumber
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so this reads as (old not Nothing and not equal
            ' to new) or (old Nothing and new not Nothing). Old "A" and new Nothing counts as a
            ' change, and so does old Nothing and new "". Old Nothing and new Nothing does not.
            ' The comparison is case-sensitive.
            If Not _checkNumber Is Nothing AndAlso Not _checkNumber.Equals(value) OrElse _
               _checkNumber Is Nothing AndAlso Not value Is Nothing Then
                _checkNumber = value
                _items = Nothing
                Me.OnPropertyChanged("CheckNumber")
            End If
        End Set
    End Property

    Public Overridable Property Amount() As Decimal
        Get
            Return _amount
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, so 1.0 and 1.00 count as equal and no notice
            ' is raised.
            If Not _amount.Equals(value) Then
                _amount = value
                _items = Nothing
                Me.OnPropertyChanged("Amount")
            End If
        End Set
    End Property

    Public Overridable Property Tax() As Decimal
        Get
            Return _tax
        End Get
        Set(ByVal value As Decimal)
            If Not _tax.Equals(value) Then
                _tax = value
                _items = Nothing
                Me.OnPropertyChanged("Tax")
            End If
        End Set
    End Property

    Public Overridable Property Manager() As String
        Get
            Return _manager
        End Get
        Set(ByVal value As String)
            ' The change test is the same as CheckNumber's: a case-sensitive comparison that also
            ' treats Nothing to non-Nothing as a change.
            If Not _manager Is Nothing AndAlso Not _manager.Equals(value) OrElse _
               _manager Is Nothing AndAlso Not value Is Nothing Then
                _manager = value
                _items = Nothing
                Me.OnPropertyChanged("Manager")
            End If
        End Set
    End Property

    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            If Not _entity Is Nothing AndAlso Not _entity.Equals(value) OrElse _
               _entity Is Nothing AndAlso Not value Is Nothing Then
                _entity = value
                _items = Nothing
                Me.OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    Public Overridable Property ShiftNumber() As String
        Get
            Return _shiftNumber
        End Get
        Set(ByVal value As String)
            If Not _shiftNumber Is Nothing AndAlso Not _shiftNumber.Equals(value) OrElse _
               _shiftNumber Is Nothing AndAlso Not value Is Nothing Then
                _shiftNumber = value
                _items = Nothing
                Me.OnPropertyChanged("ShiftNumber")
            End If
        End Set
    End Property

    Public Overridable Property CustomerInformationID() As Int64
        Get
            Return _customerInformationID
        End Get
        Set(ByVal value As Int64)
            ' Int64.MinValue is the sentinel the reader, dictionary and Empty paths use for a
            ' missing ID. Assigning it compares like any other number.
            If Not _customerInformationID.Equals(value) Then
                _customerInformationID = value
                _items = Nothing
                Me.OnPropertyChanged("CustomerInformationID")
            End If
        End Set
    End Property

    Public Overridable Property Driver() As String
        Get
            Return _driver
        End Get
        Set(ByVal value As String)
            If Not _driver Is Nothing AndAlso Not _driver.Equals(value) OrElse _
               _driver Is Nothing AndAlso Not value Is Nothing Then
                _driver = value
                _items = Nothing
                Me.OnPropertyChanged("Driver")
            End If
        End Set
    End Property

    Public Overridable Property PhoneNumber() As String
        Get
            Return _phoneNumber
        End Get
        Set(ByVal value As String)
            ' The change test is the same case-sensitive, Nothing-aware one used by the other
            ' string setters.
            If Not _phoneNumber Is Nothing AndAlso Not _phoneNumber.Equals(value) OrElse _
               _phoneNumber Is Nothing AndAlso Not value Is Nothing Then
                _phoneNumber = value
                _items = Nothing
                Me.OnPropertyChanged("PhoneNumber")
            End If
        End Set
    End Property

    Public Overridable Property CustomerName() As String
        Get
            Return _customerName
        End Get
        Set(ByVal value As String)
            If Not _customerName Is Nothing AndAlso Not _customerName.Equals(value) OrElse _
               _customerName Is Nothing AndAlso Not value Is Nothing Then
                _customerName = value
                _items = Nothing
                Me.OnPropertyChanged("CustomerName")
            End If
        End Set
    End Property

    Public Overridable Property Address() As String
        Get
            Return _address
        End Get
        Set(ByVal value As String)
            If Not _address Is Nothing AndAlso Not _address.Equals(value) OrElse _
               _address Is Nothing AndAlso Not value Is Nothing Then
                _address = value
                _items = Nothing
                Me.OnPropertyChanged("Address")
            End If
        End Set
    End Property

    Public Overridable Property TaxExemptNo() As String
        Get
            Return _taxExemptNo
        End Get
        Set(ByVal value As String)
            If Not _taxExemptNo Is Nothing AndAlso Not _taxExemptNo.Equals(value) OrElse _
               _taxExemptNo Is Nothing AndAlso Not value Is Nothing Then
                _taxExemptNo = value
                _items = Nothing
                Me.OnPropertyChanged("TaxExemptNo")
            End If
        End Set
    End Property

#End Region

#Region " Factories "

#Region " Constructors "

    ''' <summary>
    ''' Create a new instance of the TaxExempt object.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Create a new instance of the TaxExempt object with all the properties set
    ''' </summary>
    Public Sub New(ByVal transactionDate As DateTime, ByVal checkNumber As String, ByVal amount As Decimal, ByVal tax As Decimal, ByVal manager As String, ByVal entity As String, ByVal shiftNumber As String, ByVal customerInformationID As Int64, ByVal driver As String, ByVal phoneNumber As String, ByVal customerName As String, ByVal address As String, ByVal taxExemptNo As String)
        ' The fields are assigned directly, so a freshly built record raises no notices. Its first
        ' Items read builds the dictionary from these values.
        _transactionDate = transactionDate
        _checkNumber = checkNumber
        _amount = amount
        _tax = tax
        _manager = manager
        _entity = entity
        _shiftNumber = shiftNumber
        _customerInformationID = customerInformationID
        _driver = driver
        _phoneNumber = phoneNumber
        _customerName = customerName
        _address = address
        _taxExemptNo = taxExemptNo
    End Sub

#End Region

#Region " IDataReader Factory "

    ''' <summary>
    ''' Create a new instance of the TaxExempt object based on the property values from the provided IDataReader implementation.
    ''' </summary>
    ''' <param name="reader">IDataReader to create a new instance from</param>
    Public Sub New(ByVal reader As IDataReader)
        ' When a single record is read on its own, the reader is closed by default. The list
        ' constructor calls the two-argument form with False instead.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Create a new instance of the TaxExempt object based on the property values from the provided IDataReader implementation.
    ''' </summary>
    ''' <param name="reader">IDataReader to create a new instance from</param>
    ''' <param name="closeAfterRead">Whether to close the reader after reading</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Read is not called here, so the caller must already have positioned the reader on a row.
        ' The third argument is the fallback passed to MxDataUtility. For strings this path passes
        ' Nothing, while the dictionary constructor passes String.Empty.
        _transactionDate = MxDataUtility.TryGetValueFromReader(reader, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _checkNumber = MxDataUtility.TryGetValueFromReader(reader, "CheckNumber", CType(Nothing, String))
        _amount = MxDataUtility.TryGetValueFromReader(reader, "Amount", Decimal.MinValue)
        _tax = MxDataUtility.TryGetValueFromReader(reader, "Tax", Decimal.MinValue)
        _manager = MxDataUtility.TryGetValueFromReader(reader, "Manager", CType(Nothing, String))
        _entity = MxDataUtility.TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
        _shiftNumber = MxDataUtility.TryGetValueFromReader(reader, "ShiftNumber", CType(Nothing, String))
        ' The numeric fallbacks (Decimal.MinValue, Int64.MinValue) match the values Empty stores,
        ' so a fallback row compares equal to Empty field by field.
        _customerInformationID = MxDataUtility.TryGetValueFromReader(reader, "CustomerInformationID", Int64.MinValue)
        _driver = MxDataUtility.TryGetValueFromReader(reader, "Driver", CType(Nothing, String))
        _phoneNumber = MxDataUtility.TryGetValueFromReader(reader, "PhoneNumber", CType(Nothing, String))
        _customerName = MxDataUtility.TryGetValueFromReader(reader, "CustomerName", CType(Nothing, String))
        _address = MxDataUtility.TryGetValueFromReader(reader, "Address", CType(Nothing, String))
        _taxExemptNo = MxDataUtility.TryGetValueFromReader(reader, "TaxExemptNo", CType(Nothing, String))
        ' The reader is closed without checking IsClosed. The list passes False here so the shared
        ' reader stays open for its next Read.
        If closeAfterRead Then reader.Close()
    End Sub

#End Region

#Region " Dictionary Factory "

    ''' <summary>
    ''' Create a new instance of the TaxExempt object based on the property values from the supplied dictionary.
    ''' </summary>
    ''' <param name="dictionary">IDictionary implementation containing the values to base the object values on.</param>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The dictionary path falls back to String.Empty for strings, unlike the reader path's
        ' Nothing. The same missing key can therefore give "" here but Nothing from a reader.
        _transactionDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _checkNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "CheckNumber", String.Empty)
        _amount = MxDataUtility.TryGetValueFromDictionary(dictionary, "Amount", Decimal.MinValue)
        _tax = MxDataUtility.TryGetValueFromDictionary(dictionary, "Tax", Decimal.MinValue)
        _manager = MxDataUtility.TryGetValueFromDictionary(dictionary, "Manager", String.Empty)
        _entity = MxDataUtility.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
        _shiftNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "ShiftNumber", String.Empty)
        _customerInformationID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerInformationID", Int64.MinValue)
        _driver = MxDataUtility.TryGetValueFromDictionary(dictionary, "Driver", String.Empty)
        _phoneNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "PhoneNumber", String.Empty)
        _customerName = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerName", String.Empty)
        _address = MxDataUtility.TryGetValueFromDictionary(dictionary, "Address", String.Empty)
        _taxExemptNo = MxDataUtility.TryGetValueFromDictionary(dictionary, "TaxExemptNo", String.Empty)
    End Sub

#End Region

#Region " Another Proxy Object Factory "

    ''' <summary>
    ''' Creates a copy of another TaxExemptReport
    ''' </summary>
    ''' <param name="source">Source TaxExemptReport to copy</param>
    Public Sub New(ByVal source As TaxExemptReport)
        ' These assignments go through the setters on a fresh instance. A notice is raised only
        ' where the source differs from the default field value. For example, a source Amount of 0
        ' or a source CheckNumber of Nothing raises none.
        Me.TransactionDate = source.TransactionDate
        Me.CheckNumber = source.CheckNumber
        Me.Amount = source.Amount
        Me.Tax = source.Tax
        Me.Manager = source.Manager
        Me.Entity = source.Entity
        Me.ShiftNumber = source.ShiftNumber
        Me.CustomerInformationID = source.CustomerInformationID
        Me.Driver = source.Driver
        Me.PhoneNumber = source.PhoneNumber
        Me.CustomerName = source.CustomerName
        Me.Address = source.Address
        Me.TaxExemptNo = source.TaxExemptNo
    End Sub

#End Region

#End Region

#Region " Method "

    ''' <summary>
    ''' Create a name/value pair collection of the objects properties (Readonly).
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built lazily and the same instance is returned until a setter
            ' clears it. Editing the returned dictionary changes only the cache and not the
            ' fields. The keys are distinct, so Add does not throw.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("CheckNumber", _checkNumber)
                _items.Add("Amount", _amount)
                _items.Add("Tax", _tax)
                _items.Add("Manager", _manager)
                _items.Add("Entity", _entity)
                _items.Add("ShiftNumber", _shiftNumber)
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("Driver", _driver)
                _items.Add("PhoneNumber", _phoneNumber)
                _items.Add("CustomerName", _customerName)
                _items.Add("Address", _address)
                _items.Add("TaxExemptNo", _taxExemptNo)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Empty "

    ''' <summary>
    ''' Shared backing field for Empty, created on the first read and reused after that.
    ''' </summary>
    Private Shared _empty As TaxExemptReport
    ''' <summary>
    ''' Create an Readonly Empty (such as null) implementation of the TaxExemptReport.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As TaxExemptReport
        Get
            ' The one shared instance is returned on every call. Calling a setter on it changes
            ' what every later caller of Empty sees.
            If _empty Is Nothing Then
                Dim emptyInstance As New TaxExemptReport
                With emptyInstance
                    ' The values match the fallbacks of the dictionary constructor: DATETIME_NULL,
                    ' MinValue for the numbers and String.Empty for the strings.
                    .TransactionDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .CheckNumber = String.Empty
                    .Amount = Decimal.MinValue
                    .Tax = Decimal.MinValue
                    .Manager = String.Empty
                    .Entity = String.Empty
                    .ShiftNumber = String.Empty
                    .CustomerInformationID = Int64.MinValue
                    .Driver = String.Empty
                    .PhoneNumber = String.Empty
                    .CustomerName = String.Empty
                    .Address = String.Empty
                    .TaxExemptNo = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Static Methods "

    ''' <summary>
    ''' Create a collection of PropertyInfo for this object.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Type.GetProperty returns Nothing for a name it does not find. A property renamed without
        ' updating its string here would add Nothing to the collection.
        Dim properties As PropertyInfoCollection = New PropertyInfoCollection
        Dim objType As Type = GetType(TaxExemptReport)
        properties.Add(objType.GetProperty("TransactionDate"))
        properties.Add(objType.GetProperty("CheckNumber"))
        properties.Add(objType.GetProperty("Amount"))
        properties.Add(objType.GetProperty("Tax"))
        properties.Add(objType.GetProperty("Manager"))
        properties.Add(objType.GetProperty("Entity"))
        properties.Add(objType.GetProperty("ShiftNumber"))
        properties.Add(objType.GetProperty("CustomerInformationID"))
        properties.Add(objType.GetProperty("Driver"))
        properties.Add(objType.GetProperty("PhoneNumber"))
        properties.Add(objType.GetProperty("CustomerName"))
        properties.Add(objType.GetProperty("Address"))
        properties.Add(objType.GetProperty("TaxExemptNo"))
        Return properties
    End Function

    ''' <summary>
    ''' Create a collection of PropertyInfo used to read this object.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The reader exposes exactly the same property set as PropertyInformation.
        Return PropertyInformation()
    End Function

#End Region

End Class

#End Region

''' <summary>
''' List of TaxExemptReport records with the same reader-loading, conversion and copy helpers as the
''' other report lists.
''' </summary>
<Serializable()> _
Public Class TaxExemptReportList
    Inherits List(Of TaxExemptReport)

#Region " Factories "

#Region " Create From IDataReader "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Create a new collection based on the values in the IDataReader
    ''' </summary>
    ''' <param name="reader">IDataReader to create a new collection from</param>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        ' Closes the reader by default once every row has been read.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Create a new collection based on the values in the IDataReader
    ''' </summary>
    ''' <param name="reader">IDataReader to create a new collection from</param>
    ''' <param name="closeAfterRead">Whether to close the reader after reading</param>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        ' Try/Finally closes the reader even if a record constructor throws partway through. The
        ' exception still propagates, so the partly filled list is never returned.
        Try
            Do While reader.Read()
                ' False keeps each record from closing the shared reader. Otherwise the second
                ' Read would run against a closed reader.
                Me.Add(New TaxExemptReport(reader, False))
            Loop
        Finally
            ' IsClosed is checked first, so a reader that is already closed is not closed again.
            ' With closeAfterRead False the reader is left open, positioned past the last row.
            If (Not reader.IsClosed) Then
                If (closeAfterRead) Then reader.Close()
            End If
        End Try
    End Sub
#End Region

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns a new list of business objects cast to EntityBase
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        ' ToArray gives a TaxExemptReport array, which array covariance lets List(Of EntityBase)
        ' accept. The new list holds the same record objects, not copies.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Create an MxBusinessObjectReader for the current collection of BusinessObjects
    ''' </summary>
    ''' <returns>MxBusinessObjectDataReader for the current collection</returns>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TaxExemptReport)
        ' Me is passed rather than a snapshot, so the reader is built over this live list together
        ' with the property set from ReaderPropertyInformation.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TaxExemptReport)(Me, TaxExemptReport.ReaderPropertyInformation)
    End Function

    Public Function Copy() As TaxExemptReportList
        ' Each record is rebuilt through the copy constructor, so edits to a copied record do not
        ' affect the original list.
        Dim col As New TaxExemptReportList
        For Each item As TaxExemptReport In Me
            col.Add(New TaxExemptReport(item))
        Next
        Return col
    End Function

#End Region

End Class
