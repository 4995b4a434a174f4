' Holds one row of a loyalty-customer item sales export: customer details, one transaction, one
' item and its quantity, sales and points totals. Instances are filled from a data reader, a
' dictionary, another instance or explicit values, and every property setter discards the cached
' name-to-value map that Items rebuilds on demand. The list class at the end reads every row of a
' reader into instances. It can also expose itself again as a reader through the property set from
' PropertyInformation, or copy itself item by item.
Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports System.Collections
Imports System.Collections.Generic
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Reflection
''' <summary>
''' Sixteen fields, each with a matching property, an entry in Items and an entry in
''' PropertyInformation; adding a field means updating all the constructors, Items, Empty and
''' PropertyInformation in the same order.
''' </summary>
<Serializable()> Public Class CustomerLoyaltySalesItemExportClass
    Inherits EntityBase
#Region "Variable Declarations"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cardNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerStatus As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateJoined As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _gender As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerEmail As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerZip As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionNumber As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalQuantitySold As Double = 0D
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalSalesIncGST As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pointsEarned As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _obletia_ID As Long
    ''' <summary>
    ''' Shared cache behind the Empty property; it stays Nothing until Empty is first read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As CustomerLoyaltySalesItemExportClass
#End Region

#Region "Property Methods"

    Public Overridable Property CardNumber() As String
            Get
            Return _cardNumber
        End Get
        Set(ByVal value As [String])
            ' Null-aware change test shared by every string setter: it passes when exactly one
            ' side is Nothing or both are set and differ. Equals is only reached when value is not
            ' Nothing, and the first clause has already caught a Nothing field, so the call cannot
            ' run on a null field. Setting "A" over "A", or Nothing over Nothing, does nothing and
            ' raises no event.
            If (_cardNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _cardNumber.Equals(value))) OrElse (value Is Nothing AndAlso _cardNumber IsNot Nothing) Then
                _cardNumber = value
                ' Clears the cached Items map so its next read reflects the new value; every
                ' setter does this before raising OnPropertyChanged.
                _items = Nothing
            OnPropertyChanged("CardNumber")
            End If
        End Set
    End Property
    Public Overridable Property CustomerStatus() As String
            Get
            Return _customerStatus
        End Get
        Set(ByVal value As [String])
            If (_customerStatus Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _customerStatus.Equals(value))) OrElse (value Is Nothing AndAlso _customerStatus IsNot Nothing) Then
                _customerStatus = value
                _items = Nothing
            OnPropertyChanged("CustomerStatus")
            End If
        End Set
    End Property
    Public Overridable Property CustomerName() As String
            Get
            Return _customerName
        End Get
        Set(ByVal value As [String])
            If (_customerName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _customerName.Equals(value))) OrElse (value Is Nothing AndAlso _customerName IsNot Nothing) Then
                _customerName = value
                _items = Nothing
            OnPropertyChanged("CustomerName")
            End If
        End Set
    End Property
    Public Overridable Property DateJoined() As String
            Get
            Return _dateJoined
        End Get
        Set(ByVal value As [String])
            If (_dateJoined Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _dateJoined.Equals(value))) OrElse (value Is Nothing AndAlso _dateJoined IsNot Nothing) Then
                _dateJoined = value
                _items = Nothing
            OnPropertyChanged("DateJoined")
            End If
        End Set
    End Property
    Public Overridable Property Gender() As String
            Get
            Return _gender
        End Get
        Set(ByVal value As [String])
            If (_gender Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _gender.Equals(value))) OrElse (value Is Nothing AndAlso _gender IsNot Nothing) Then
                _gender = value
                _items = Nothing
            OnPropertyChanged("Gender")
            End If
        End Set
    End Property
    Public Overridable Property CustomerEmail() As String
            Get
            Return _customerEmail
        End Get
        Set(ByVal value As [String])
            If (_customerEmail Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _customerEmail.Equals(value))) OrElse (value Is Nothing AndAlso _customerEmail IsNot Nothing) Then
                _customerEmail = value
                _items = Nothing
            OnPropertyChanged("CustomerEmail")
            End If
        End Set
    End Property
    Public Overridable Property CustomerZip() As String
            Get
            Return _customerZip
        End Get
        Set(ByVal value As [String])
            If (_customerZip Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _customerZip.Equals(value))) OrElse (value Is Nothing AndAlso _customerZip IsNot Nothing) Then
                _customerZip = value
                _items = Nothing
            OnPropertyChanged("CustomerZip")
            End If
        End Set
    End Property
    Public Overridable Property TransactionDate() As DateTime
            Get
            Return _transactionDate
        End Get
        Set(ByVal value As DateTime)
            ' Boxing a DateTime with CObj never gives Nothing, so the three clauses reduce to Not
            ' _transactionDate.Equals(value). The numeric setters below behave the same way.
            If (CObj(_transactionDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _transactionDate.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionDate) IsNot Nothing) Then
                _transactionDate = value
                _items = Nothing
            OnPropertyChanged("TransactionDate")
            End If
        End Set
    End Property
    Public Overridable Property TransactionNumber() As Long
            Get
            Return _transactionNumber
        End Get
        Set(ByVal value As Long)
            ' For a Long the test is plain equality: setting 5 over 5 changes nothing and raises
            ' no event, while 5 over 0 stores the value, clears Items and notifies.
            If (CObj(_transactionNumber) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _transactionNumber.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionNumber) IsNot Nothing) Then
                _transactionNumber = value
                _items = Nothing
            OnPropertyChanged("TransactionNumber")
            End If
        End Set
    End Property
    Public Overridable Property StoreName() As String
            Get
            Return _storeName
        End Get
        Set(ByVal value As [String])
            If (_storeName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _storeName.Equals(value))) OrElse (value Is Nothing AndAlso _storeName IsNot Nothing) Then
                _storeName = value
                _items = Nothing
            OnPropertyChanged("StoreName")
            End If
        End Set
    End Property
    Public Overridable Property ItemCode() As String
            Get
            Return _itemCode
        End Get
        Set(ByVal value As [String])
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _itemCode.Equals(value))) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
            OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    Public Overridable Property Description() As String
            Get
            Return _description
        End Get
        Set(ByVal value As [String])
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _description.Equals(value))) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
            OnPropertyChanged("Description")
            End If
        End Set
    End Property
    Public Overridable Property TotalQuantitySold() As Double
            Get
            Return _totalQuantitySold
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises the event
            ' only the first time.
            If (CObj(_totalQuantitySold) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _totalQuantitySold.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalQuantitySold) IsNot Nothing) Then
                _totalQuantitySold = value
                _items = Nothing
            OnPropertyChanged("TotalQuantitySold")
            End If
        End Set
    End Property
    Public Overridable Property TotalSalesIncGST() As Decimal
            Get
            Return _totalSalesIncGST
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_totalSalesIncGST) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _totalSalesIncGST.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalSalesIncGST) IsNot Nothing) Then
                _totalSalesIncGST = value
                _items = Nothing
            OnPropertyChanged("TotalSalesIncGST")
            End If
        End Set
    End Property
    Public Overridable Property PointsEarned() As Double
            Get
            Return _pointsEarned
        End Get
        Set(ByVal value As Double)
            If (CObj(_pointsEarned) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _pointsEarned.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_pointsEarned) IsNot Nothing) Then
                _pointsEarned = value
                _items = Nothing
            OnPropertyChanged("PointsEarned")
            End If
        End Set
    End Property
    Public Overridable Property Obletia_ID() As Long
            Get
            Return _obletia_ID
        End Get
        Set(ByVal value As Long)
            If (CObj(_obletia_ID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _obletia_ID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_obletia_ID) IsNot Nothing) Then
                _obletia_ID = value
                _items = Nothing
            OnPropertyChanged("Obletia_ID")
            End If
        End Set
    End Property
#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at its default: Nothing for the strings, 0 for the numbers and
    ''' DateTime.MinValue for TransactionDate.
    ''' </summary>
    Public Sub New( _
    )
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Assigns the fields directly rather than through the properties, so no OnPropertyChanged is
    ''' raised while the object is built.
    ''' </summary>
    Public Sub New( _
            ByVal cardNumber As [String], _
            ByVal customerStatus As [String], _
            ByVal customerName As [String], _
            ByVal dateJoined As [String], _
            ByVal gender As [String], _
            ByVal customerEmail As [String], _
            ByVal customerZip As [String], _
            ByVal transactionDate As DateTime, _
            ByVal transactionNumber As Long, _
            ByVal storeName As [String], _
            ByVal itemCode As [String], _
            ByVal description As [String], _
            ByVal totalQuantitySold As Double, _
            ByVal totalSalesIncGST As Decimal, _
            ByVal pointsEarned As Double, _
            ByVal obletia_ID As Long _
        )
        MyBase.New()
        _cardNumber = cardNumber
        _customerStatus = customerStatus
        _customerName = customerName
        _dateJoined = dateJoined
        _gender = gender
        _customerEmail = customerEmail
        _customerZip = customerZip
        _transactionDate = transactionDate
        _transactionNumber = transactionNumber
        _storeName = storeName
        _itemCode = itemCode
        _description = description
        _totalQuantitySold = totalQuantitySold
        _totalSalesIncGST = totalSalesIncGST
        _pointsEarned = pointsEarned
        _obletia_ID = obletia_ID
    End Sub

    ''' <summary>
    ''' Single-row convenience form; it closes the reader once the current row has been read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the reader's current row and does not call Read itself, so the caller must already
    ''' have moved the reader onto a row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The third argument is the fallback value handed to DataHelper for each column, keyed by
        ' the same names the properties use.
        _cardNumber = DataHelper.TryGetValueFromReader(Of [String])(reader, "CardNumber", Nothing)
        _customerStatus = DataHelper.TryGetValueFromReader(Of [String])(reader, "CustomerStatus", Nothing)
        _customerName = DataHelper.TryGetValueFromReader(Of [String])(reader, "CustomerName", Nothing)
        _dateJoined = DataHelper.TryGetValueFromReader(Of [String])(reader, "DateJoined", Nothing)
        _gender = DataHelper.TryGetValueFromReader(Of [String])(reader, "Gender", Nothing)
        _customerEmail = DataHelper.TryGetValueFromReader(Of [String])(reader, "CustomerEmail", Nothing)
        _customerZip = DataHelper.TryGetValueFromReader(Of [String])(reader, "CustomerZip", Nothing)
        ' Nothing passed where a DateTime, Long, Decimal or Double is expected becomes that type's
        ' default, so these fallbacks are DateTime.MinValue or 0, not null.
        _transactionDate = DataHelper.TryGetValueFromReader(Of [DateTime])(reader, "TransactionDate", Nothing)
        _transactionNumber = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionNumber", Nothing)
        _storeName = DataHelper.TryGetValueFromReader(Of [String])(reader, "StoreName", Nothing)
        _itemCode = DataHelper.TryGetValueFromReader(Of [String])(reader, "ItemCode", Nothing)
        _description = DataHelper.TryGetValueFromReader(Of [String])(reader, "Description", Nothing)
        _totalQuantitySold = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalQuantitySold", 0D)
        _totalSalesIncGST = DataHelper.TryGetValueFromReader(Of [Decimal])(reader, "TotalSalesIncGST", Nothing)
        _pointsEarned = DataHelper.TryGetValueFromReader(Of Double)(reader, "PointsEarned", Nothing)
        _obletia_ID = DataHelper.TryGetValueFromReader(Of Long)(reader, "Obletia_ID", Nothing)
        ' The list constructor passes False here so the reader stays open for the rows after this
        ' one.
        If (closeAfterRead)
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same field mapping as the reader constructor, except that ItemCode and Description fall back
    ''' to String.Empty instead of Nothing. This matches the Empty instance.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _cardNumber = DataHelper.TryGetValueFromDictionary(Of [String])(dictionary, "CardNumber", Nothing)
        _customerStatus = DataHelper.TryGetValueFromDictionary(Of [String])(dictionary, "CustomerStatus", Nothing)
        _customerName = DataHelper.TryGetValueFromDictionary(Of [String])(dictionary, "CustomerName", Nothing)
        _dateJoined = DataHelper.TryGetValueFromDictionary(Of [String])(dictionary, "DateJoined", Nothing)
        _gender = DataHelper.TryGetValueFromDictionary(Of [String])(dictionary, "Gender", Nothing)
        _customerEmail = DataHelper.TryGetValueFromDictionary(Of [String])(dictionary, "CustomerEmail", Nothing)
        _customerZip = DataHelper.TryGetValueFromDictionary(Of [String])(dictionary, "CustomerZip", Nothing)
        _transactionDate = DataHelper.TryGetValueFromDictionary(Of [DateTime])(dictionary, "TransactionDate", Nothing)
        _transactionNumber = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionNumber", Nothing)
        _storeName = DataHelper.TryGetValueFromDictionary(Of [String])(dictionary, "StoreName", Nothing)
        ' A dictionary without ItemCode therefore gives "" here, whereas a reader without that
        ' column gives Nothing.
        _itemCode = DataHelper.TryGetValueFromDictionary(Of [String])(dictionary, "ItemCode", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(Of [String])(dictionary, "Description", String.Empty)
        _totalQuantitySold = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalQuantitySold", 0D)
        _totalSalesIncGST = DataHelper.TryGetValueFromDictionary(Of [Decimal])(dictionary, "TotalSalesIncGST", Nothing)
        _pointsEarned = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PointsEarned", Nothing)
        _obletia_ID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "Obletia_ID", Nothing)
    End Sub

    ''' <summary>
    ''' Copies through the property setters, so each value goes through the change test. A source
    ''' CardNumber of Nothing or a TransactionNumber of 0 matches the new object's default and
    ''' raises no event, while any other value raises OnPropertyChanged. Strings are shared by
    ''' reference, which is harmless because .NET strings are immutable.
    ''' </summary>
    Public Sub New(source As CustomerLoyaltySalesItemExportClass)
        CardNumber = source.CardNumber
        CustomerStatus = source.CustomerStatus
        CustomerName = source.CustomerName
        DateJoined = source.DateJoined
        Gender = source.Gender
        CustomerEmail = source.CustomerEmail
        CustomerZip = source.CustomerZip
        TransactionDate = source.TransactionDate
        TransactionNumber = source.TransactionNumber
        StoreName = source.StoreName
        ItemCode = source.ItemCode
        Description = source.Description
        TotalQuantitySold = source.TotalQuantitySold
        TotalSalesIncGST = source.TotalSalesIncGST
        PointsEarned = source.PointsEarned
        Obletia_ID = source.Obletia_ID
    End Sub
#End Region

#Region "Equality Methods"

    ''' <summary>
    ''' Lazily built snapshot of the field values; Nothing means it must be rebuilt, and every
    ''' setter resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
     Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The map is built only on first read after a change. Repeated reads return the same
            ' Dictionary instance, so a caller holding it sees stale values after a later setter
            ' call rather than updated ones.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)
                ' Keys equal the property names and are added in declaration order. Numeric and
                ' date fields are stored boxed, so a TransactionNumber of 42 appears as a boxed
                ' Long 42.
                _items.Add("CardNumber", _cardNumber)
                _items.Add("CustomerStatus", _customerStatus)
                _items.Add("CustomerName", _customerName)
                _items.Add("DateJoined", _dateJoined)
                _items.Add("Gender", _gender)
                _items.Add("CustomerEmail", _customerEmail)
                _items.Add("CustomerZip", _customerZip)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("TransactionNumber", _transactionNumber)
                _items.Add("StoreName", _storeName)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("TotalQuantitySold", _totalQuantitySold)
                _items.Add("TotalSalesIncGST", _totalSalesIncGST)
                _items.Add("PointsEarned", _pointsEarned)
                _items.Add("Obletia_ID", _obletia_ID)


            End If
            Return _items
        End Get
    End Property

#End Region

#Region "Common Brinofen Methods"

    ''' <summary>
    ''' Shadows any Empty on the base by name and returns one shared instance per application
    ''' domain; setting a property on it changes the object every other caller of Empty receives.
    ''' </summary>
    Public Overloads Shared ReadOnly Property [Empty]() As CustomerLoyaltySalesItemExportClass
        Get
            ' The first read builds and stores the instance; every later read returns the stored
            ' one without checking its values.
            If (_empty Is Nothing) Then
                Dim emptyInstance As New CustomerLoyaltySalesItemExportClass
                With emptyInstance
                    ' Most of these assignments match the fresh object's defaults and so leave the
                    ' fields unchanged without raising events. ItemCode and Description are the
                    ' exceptions: they move from Nothing to String.Empty and raise
                    ' OnPropertyChanged.
                    .CardNumber = Nothing
                    .CustomerStatus = Nothing
                    .CustomerName = Nothing
                    .DateJoined = Nothing
                    .Gender = Nothing
                    .CustomerEmail = Nothing
                    .CustomerZip = Nothing
                    ' Nothing converts to DateTime.MinValue here and to 0 for TransactionNumber,
                    ' PointsEarned and Obletia_ID, matching the defaults already held.
                    .TransactionDate = Nothing
                    .TransactionNumber = Nothing
                    .StoreName = Nothing
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .TotalQuantitySold = 0D
                    .TotalSalesIncGST = 0
                    .PointsEarned = Nothing
                    .Obletia_ID = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh collection on every call, in the same column order as Items, by looking up
    ''' each public property by name through reflection. A renamed property would make GetProperty
    ''' return Nothing for its old name, and that Nothing would be added to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim collection As PropertyInfoCollection = New PropertyInfoCollection()
        Dim type As Type = GetType(CustomerLoyaltySalesItemExportClass)

        collection.Add(type.GetProperty("CardNumber"))
        collection.Add(type.GetProperty("CustomerStatus"))
        collection.Add(type.GetProperty("CustomerName"))
        collection.Add(type.GetProperty("DateJoined"))
        collection.Add(type.GetProperty("Gender"))
        collection.Add(type.GetProperty("CustomerEmail"))
        collection.Add(type.GetProperty("CustomerZip"))
        collection.Add(type.GetProperty("TransactionDate"))
        collection.Add(type.GetProperty("TransactionNumber"))
        collection.Add(type.GetProperty("StoreName"))
        collection.Add(type.GetProperty("ItemCode"))
        collection.Add(type.GetProperty("Description"))
        collection.Add(type.GetProperty("TotalQuantitySold"))
        collection.Add(type.GetProperty("TotalSalesIncGST"))
        collection.Add(type.GetProperty("PointsEarned"))
        collection.Add(type.GetProperty("Obletia_ID"))
        Return collection
    End Function

    ''' <summary>
    ''' Returns the same property set as PropertyInformation; CreateReader on the list uses it to
    ''' decide which columns the produced reader exposes.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' Typed list of export rows that can be loaded from a data reader and turned back into one.
''' </summary>
<Serializable()> _
Public Class CustomerLoyaltySalesItemExportClassList
    Inherits List(Of CustomerLoyaltySalesItemExportClass)
#Region "Constructors"

    Public Sub New( _
    )
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reads all rows and then closes the reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Consumes the reader from its current position to the end. Each row becomes one item in
    ''' reader order, and an empty result set leaves the list empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While (reader.Read())
                ' Passes False so the per-row constructor does not close the reader mid-loop.
                Me.Add(New CustomerLoyaltySalesItemExportClass(reader, False))
            Loop
        Finally
            ' Runs even if reading a row throws, so with closeAfterRead True the reader is closed
            ' on both success and failure. The IsClosed check skips readers that are already
            ' closed.
            If (Not reader.IsClosed AndAlso closeAfterRead)
                reader.Close()
            End If
        End Try
    End Sub


#End Region

#Region "Common Brinofen Methods"

    ''' <summary>
    ''' ToArray copies references, so the new list holds the same item objects typed as EntityBase;
    ''' changes made through either list affect the same objects.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function
    ''' <summary>
    ''' Wraps this list and the ReaderPropertyInformation set in a reader over the items, so the
    ''' rows can go to code that expects an IDataReader-style source.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of CustomerLoyaltySalesItemExportClass)
        Return New MxBusinessObjectDataReader(Of CustomerLoyaltySalesItemExportClass)(Me, CustomerLoyaltySalesItemExportClass.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Unlike ToBaseList, this makes new item objects through the copy constructor. Later setter
    ''' calls on the copy do not touch the originals, and the order of items is kept.
    ''' </summary>
    Public Function Copy() As CustomerLoyaltySalesItemExportClassList
        Dim list As New CustomerLoyaltySalesItemExportClassList
        For Each item As CustomerLoyaltySalesItemExportClass In Me
            list.Add(New CustomerLoyaltySalesItemExportClass(item))
        Next
        Return (list)
    End Function
#End Region
End Class
