' Holds one credit-note reporting row as a flat set of 24 values, filled from constructor
' arguments, from the current row of an IDataReader, or from a dictionary keyed by the same column
' names. Each property setter writes its field only when the value really changes, then drops the
' cached Items dictionary and raises a change notification, so Items is rebuilt from the current
' fields on its next read. PropertyInformation lists the same 24 properties by reflection in the
' same order as Items. CreditNoteList builds one CreditNote per reader row and hands that property
' list to a business-object reader in CreateReader.
Imports Brinofen.Common.Data
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports System.ComponentModel
Imports System.Reflection
Imports Brinofen.Common.Domain

Namespace Inventory.Reporting
''' <summary>
''' Serializable, so the private fields travel with the object under binary serialization.
''' EntityBase declares the Items member overridden below, and OnPropertyChanged is inherited rather
''' than defined here.
''' </summary>
<Serializable()> _
Public Class CreditNote
    Inherits EntityBase

#Region "Private Properties"
#Region "Key Property"
    ''' <summary>
    ''' Each field backs the property of matching name, and hiding the fields from the debugger
    ''' leaves only the properties visible. Strings start as Nothing, numbers as 0 and the DateTime
    ''' as its default, which equals DateTime.MinValue; these are the same values Empty assigns.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityAccountCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reason As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSupplyOrderCreditNoteID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _creditQty As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sItem_cd As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mUnitPrice_amt As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sUnit_cd As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mExtended_amt As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _iEntry_dt As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _iTransaction_num As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSalesOrderID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mTaxable_amt As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mNonTaxable_amt As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mTax_amt As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sOrderNote As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _iStatus_tye As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _closing_Amt As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reference As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemGroup As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemSubGroup As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sYourReference As String
#End Region
#End Region

#Region "Init"
    ''' <summary>
    ''' Leaves every field at its type default, which Empty relies on so that its assignments find
    ''' nothing to change.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies each argument straight into its field without going through the setters, so no change
    ''' notification fires and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal vendorName As String, _
                   ByVal entityAccountCode As String, _
                   ByVal vendorCode As String, _
                   ByVal reason As String, _
                   ByVal transactionSupplyOrderCreditNoteID As Long, _
                   ByVal creditQty As Decimal, _
                   ByVal sDescription As String, _
                   ByVal sItem_cd As String, _
                   ByVal mUnitPrice_amt As Double, _
                   ByVal sUnit_cd As String, _
                   ByVal mExtended_amt As Double, _
                   ByVal iEntry_dt As DateTime, _
                   ByVal iTransaction_num As Long, _
                   ByVal transactionSalesOrderID As Long, _
                   ByVal mTaxable_amt As Double, _
                   ByVal mNonTaxable_amt As Double, _
                   ByVal mTax_amt As Double, _
                   ByVal sOrderNote As String, _
                   ByVal iStatus_tye As Integer, _
                   ByVal closing_Amt As Double, _
                   ByVal reference As String, _
                   ByVal itemGroup As String, _
                   ByVal itemSubGroup As String, _
                   ByVal sYourReference As String)

        _vendorName = vendorName
        _entityAccountCode = entityAccountCode
        _vendorCode = vendorCode
        _reason = reason
        _transactionSupplyOrderCreditNoteID = transactionSupplyOrderCreditNoteID
        _creditQty = creditQty
        _sDescription = sDescription
        _sItem_cd = sItem_cd
        _mUnitPrice_amt = mUnitPrice_amt
        _sUnit_cd = sUnit_cd
        _mExtended_amt = mExtended_amt
        _iEntry_dt = iEntry_dt
        _iTransaction_num = iTransaction_num
        _transactionSalesOrderID = transactionSalesOrderID
        _mTaxable_amt = mTaxable_amt
        _mNonTaxable_amt = mNonTaxable_amt
        _mTax_amt = mTax_amt
        _sOrderNote = sOrderNote
        _iStatus_tye = iStatus_tye
        _closing_Amt = closing_Amt
        _reference = reference
        _itemGroup = itemGroup
        _itemSubGroup = itemSubGroup
        _sYourReference = sYourReference

    End Sub


    ''' <summary>
    ''' Takes only the row the reader is already positioned on, since no Read call is made here, and
    ''' then closes the reader. Use the two-argument form when more rows must follow.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each column is fetched by name with a fallback handed to the helper: Nothing for strings, 0
    ''' for numbers and DateTime.MinValue for the entry date. The names must stay identical to those
    ''' used by the dictionary constructor, Items and PropertyInformation, including the lower-case
    ''' creditQty and the mixed-case Closing_Amt.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _vendorName = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
        _entityAccountCode = DataHelper.TryGetValueFromReader(Of String)(reader, "EntityAccountCode", Nothing)
        _vendorCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorCode", Nothing)
        _reason = DataHelper.TryGetValueFromReader(Of String)(reader, "Reason", Nothing)
        _transactionSupplyOrderCreditNoteID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionSupplyOrderCreditNoteID", 0)
        _creditQty = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "creditQty", 0D)
        _sDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "sDescription", Nothing)
        _sItem_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sItem_cd", Nothing)
        _mUnitPrice_amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "mUnitPrice_amt", 0)
        _sUnit_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sUnit_cd", Nothing)
        _mExtended_amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "mExtended_amt", 0)
        ' A missing entry date comes back as DateTime.MinValue, the same value Empty uses, so
        ' callers can compare against it to spot an unset date.
        _iEntry_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "iEntry_dt", DateTime.MinValue)
        _iTransaction_num = DataHelper.TryGetValueFromReader(Of Long)(reader, "iTransaction_num", 0)
        _transactionSalesOrderID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionSalesOrderID", 0)
        _mTaxable_amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "mTaxable_amt", 0)
        _mNonTaxable_amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "mNonTaxable_amt", 0)
        _mTax_amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "mTax_amt", 0)
        _sOrderNote = DataHelper.TryGetValueFromReader(Of String)(reader, "sOrderNote", Nothing)
        _iStatus_tye = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iStatus_tye", 0)
        _closing_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "Closing_Amt", 0)
        _reference = DataHelper.TryGetValueFromReader(Of String)(reader, "Reference", Nothing)
        _itemGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemGroup", Nothing)
        _itemSubGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemSubGroup", Nothing)
        _sYourReference = DataHelper.TryGetValueFromReader(Of String)(reader, "sYourReference", Nothing)

        ' Closing here would end a multi-row loop after its first row, which is why CreditNoteList
        ' passes False and closes the reader itself.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same key names and the same fallback values as the reader constructor, and Items
    ''' writes exactly these keys. A dictionary taken from Items therefore lines up key for key with
    ''' what this constructor looks for.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _vendorName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", Nothing)
        _entityAccountCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityAccountCode", Nothing)
        _vendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", Nothing)
        _reason = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Reason", Nothing)
        _transactionSupplyOrderCreditNoteID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSupplyOrderCreditNoteID", 0)
        _creditQty = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "creditQty", 0D)
        _sDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sDescription", Nothing)
        _sItem_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sItem_cd", Nothing)
        _mUnitPrice_amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "mUnitPrice_amt", 0)
        _sUnit_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sUnit_cd", Nothing)
        _mExtended_amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "mExtended_amt", 0)
        _iEntry_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "iEntry_dt", DateTime.MinValue)
        _iTransaction_num = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "iTransaction_num", 0)
        _transactionSalesOrderID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSalesOrderID", 0)
        _mTaxable_amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "mTaxable_amt", 0)
        _mNonTaxable_amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "mNonTaxable_amt", 0)
        _mTax_amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "mTax_amt", 0)
        _sOrderNote = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sOrderNote", Nothing)
        _iStatus_tye = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iStatus_tye", 0)
        _closing_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Closing_Amt", 0)
        _reference = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Reference", Nothing)
        _itemGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemGroup", Nothing)
        _itemSubGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemSubGroup", Nothing)
        _sYourReference = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sYourReference", Nothing)

    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Overridable, so a subclass can replace this getter or setter, but the constructors and Items
    ''' read and write _vendorName directly and bypass any override.
    ''' </summary>
    Public Overridable Property VendorName() As String
        Get
            Return _vendorName
        End Get
        Set(ByVal value As String)
            ' The three clauses cover Nothing to a value, a value to a different value, and a
            ' value to Nothing. .Equals is reached only when clause one is false and value is
            ' non-null, which means _vendorName is non-null too, so it never runs on Nothing.
            ' Example: old Nothing, new "A" matches clause one; old "A", new "A" matches none and
            ' nothing is raised; old "A", new "a" matches clause two because String.Equals is
            ' ordinal and case-sensitive.
            If (_vendorName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorName.Equals(value)) OrElse (value Is Nothing AndAlso _vendorName IsNot Nothing) Then
                _vendorName = value
                ' Clearing the cache before notifying means a handler that reads Items during the
                ' notification rebuilds it and sees the new value.
                _items = Nothing
                OnPropertyChanged("VendorName")
            End If
        End Set
    End Property

    Public Overridable Property EntityAccountCode() As String
        Get
            Return _entityAccountCode
        End Get
        Set(ByVal value As String)
            If (_entityAccountCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entityAccountCode.Equals(value)) OrElse (value Is Nothing AndAlso _entityAccountCode IsNot Nothing) Then
                _entityAccountCode = value
                _items = Nothing
                ' The string passed to OnPropertyChanged is tied to the property name only by
                ' hand, so renaming the property needs this literal changed as well.
                OnPropertyChanged("EntityAccountCode")
            End If
        End Set
    End Property

    Public Overridable Property VendorCode() As String
        Get
            Return _vendorCode
        End Get
        Set(ByVal value As String)
            If (_vendorCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorCode.Equals(value)) OrElse (value Is Nothing AndAlso _vendorCode IsNot Nothing) Then
                _vendorCode = value
                _items = Nothing
                OnPropertyChanged("VendorCode")
            End If
        End Set
    End Property

    Public Overridable Property Reason() As String
        Get
            Return _reason
        End Get
        Set(ByVal value As String)
            If (_reason Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _reason.Equals(value)) OrElse (value Is Nothing AndAlso _reason IsNot Nothing) Then
                _reason = value
                _items = Nothing
                OnPropertyChanged("Reason")
            End If
        End Set
    End Property

    Public Overridable Property TransactionSupplyOrderCreditNoteID() As Long
        Get
            Return _transactionSupplyOrderCreditNoteID
        End Get
        Set(ByVal value As Long)
            ' Value-type properties compare with Equals, so assigning the number already held
            ' raises no notification and keeps the cached Items.
            If Not _transactionSupplyOrderCreditNoteID.Equals(value) Then
                _transactionSupplyOrderCreditNoteID = value
                _items = Nothing
                OnPropertyChanged("TransactionSupplyOrderCreditNoteID")
            End If
        End Set
    End Property

    Public Overridable Property creditQty() As Decimal
        Get
            Return _creditQty
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale, so setting 1.00D over 1.0D
            ' counts as no change and the stored scale stays as it was.
            If Not _creditQty.Equals(value) Then
                _creditQty = value
                _items = Nothing
                OnPropertyChanged("creditQty")
            End If
        End Set
    End Property

    Public Overridable Property sDescription() As String
        Get
            Return _sDescription
        End Get
        Set(ByVal value As String)
            If (_sDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sDescription.Equals(value)) OrElse (value Is Nothing AndAlso _sDescription IsNot Nothing) Then
                _sDescription = value
                _items = Nothing
                OnPropertyChanged("sDescription")
            End If
        End Set
    End Property

    Public Overridable Property sItem_cd() As String
        Get
            Return _sItem_cd
        End Get
        Set(ByVal value As String)
            If (_sItem_cd Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sItem_cd.Equals(value)) OrElse (value Is Nothing AndAlso _sItem_cd IsNot Nothing) Then
                _sItem_cd = value
                _items = Nothing
                OnPropertyChanged("sItem_cd")
            End If
        End Set
    End Property

    Public Overridable Property mUnitPrice_amt() As Double
        Get
            Return _mUnitPrice_amt
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, unlike the = operator, so reassigning NaN
            ' raises nothing. 0.0 and -0.0 also compare equal, so switching between them is
            ' ignored.
            If Not _mUnitPrice_amt.Equals(value) Then
                _mUnitPrice_amt = value
                _items = Nothing
                OnPropertyChanged("mUnitPrice_amt")
            End If
        End Set
    End Property

    Public Overridable Property sUnit_cd() As String
        Get
            Return _sUnit_cd
        End Get
        Set(ByVal value As String)
            If (_sUnit_cd Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sUnit_cd.Equals(value)) OrElse (value Is Nothing AndAlso _sUnit_cd IsNot Nothing) Then
                _sUnit_cd = value
                _items = Nothing
                OnPropertyChanged("sUnit_cd")
            End If
        End Set
    End Property

    Public Overridable Property mExtended_amt() As Double
        Get
            Return _mExtended_amt
        End Get
        Set(ByVal value As Double)
            If Not _mExtended_amt.Equals(value) Then
                _mExtended_amt = value
                _items = Nothing
                OnPropertyChanged("mExtended_amt")
            End If
        End Set
    End Property

    Public Overridable Property iEntry_dt() As DateTime
        Get
            Return _iEntry_dt
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.Equals compares ticks only, so a new value with the same ticks but a
            ' different Kind counts as unchanged and the old Kind is kept.
            If Not _iEntry_dt.Equals(value) Then
                _iEntry_dt = value
                _items = Nothing
                OnPropertyChanged("iEntry_dt")
            End If
        End Set
    End Property

    Public Overridable Property iTransaction_num() As Long
        Get
            Return _iTransaction_num
        End Get
        Set(ByVal value As Long)
            If Not _iTransaction_num.Equals(value) Then
                _iTransaction_num = value
                _items = Nothing
                OnPropertyChanged("iTransaction_num")
            End If
        End Set
    End Property

    Public Overridable Property TransactionSalesOrderID() As Long
        Get
            Return _transactionSalesOrderID
        End Get
        Set(ByVal value As Long)
            If Not _transactionSalesOrderID.Equals(value) Then
                _transactionSalesOrderID = value
                _items = Nothing
                OnPropertyChanged("TransactionSalesOrderID")
            End If
        End Set
    End Property

    Public Overridable Property mTaxable_amt() As Double
        Get
            Return _mTaxable_amt
        End Get
        Set(ByVal value As Double)
            If Not _mTaxable_amt.Equals(value) Then
                _mTaxable_amt = value
                _items = Nothing
                OnPropertyChanged("mTaxable_amt")
            End If
        End Set
    End Property

    Public Overridable Property mNonTaxable_amt() As Double
        Get
            Return _mNonTaxable_amt
        End Get
        Set(ByVal value As Double)
            If Not _mNonTaxable_amt.Equals(value) Then
                _mNonTaxable_amt = value
                _items = Nothing
                OnPropertyChanged("mNonTaxable_amt")
            End If
        End Set
    End Property

    Public Overridable Property mTax_amt() As Double
        Get
            Return _mTax_amt
        End Get
        Set(ByVal value As Double)
            If Not _mTax_amt.Equals(value) Then
                _mTax_amt = value
                _items = Nothing
                OnPropertyChanged("mTax_amt")
            End If
        End Set
    End Property

    Public Overridable Property sOrderNote() As String
        Get
            Return _sOrderNote
        End Get
        Set(ByVal value As String)
            If (_sOrderNote Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sOrderNote.Equals(value)) OrElse (value Is Nothing AndAlso _sOrderNote IsNot Nothing) Then
                _sOrderNote = value
                _items = Nothing
                OnPropertyChanged("sOrderNote")
            End If
        End Set
    End Property

    Public Overridable Property iStatus_tye() As Integer
        Get
            Return _iStatus_tye
        End Get
        Set(ByVal value As Integer)
            ' No range is enforced on the status value; any Integer is stored as given.
            If Not _iStatus_tye.Equals(value) Then
                _iStatus_tye = value
                _items = Nothing
                OnPropertyChanged("iStatus_tye")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The public name Closing_Amt matches the column and dictionary key, while the backing field
    ''' is spelled _closing_Amt.
    ''' </summary>
    Public Overridable Property Closing_Amt() As Double
        Get
            Return _closing_Amt
        End Get
        Set(ByVal value As Double)
            If Not _closing_Amt.Equals(value) Then
                _closing_Amt = value
                _items = Nothing
                OnPropertyChanged("Closing_Amt")
            End If
        End Set
    End Property

    Public Overridable Property Reference() As String
        Get
            Return _reference
        End Get
        Set(ByVal value As String)
            If (_reference Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _reference.Equals(value)) OrElse (value Is Nothing AndAlso _reference IsNot Nothing) Then
                _reference = value
                _items = Nothing
                OnPropertyChanged("Reference")
            End If
        End Set
    End Property

    Public Overridable Property ItemGroup() As String
        Get
            Return _itemGroup
        End Get
        Set(ByVal value As String)
            If (_itemGroup Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemGroup.Equals(value)) OrElse (value Is Nothing AndAlso _itemGroup IsNot Nothing) Then
                _itemGroup = value
                _items = Nothing
                OnPropertyChanged("ItemGroup")
            End If
        End Set
    End Property

    Public Overridable Property ItemSubGroup() As String
        Get
            Return _itemSubGroup
        End Get
        Set(ByVal value As String)
            If (_itemSubGroup Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemSubGroup.Equals(value)) OrElse (value Is Nothing AndAlso _itemSubGroup IsNot Nothing) Then
                _itemSubGroup = value
                _items = Nothing
                OnPropertyChanged("ItemSubGroup")
            End If
        End Set
    End Property

    Public Overridable Property sYourReference() As String
        Get
            Return _sYourReference
        End Get
        Set(ByVal value As String)
            If (_sYourReference Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sYourReference.Equals(value)) OrElse (value Is Nothing AndAlso _sYourReference IsNot Nothing) Then
                _sYourReference = value
                _items = Nothing
                OnPropertyChanged("sYourReference")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing here means the snapshot is stale; every setter resets it when it stores a change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps the derived dictionary out of XML serialization, since it only mirrors the
    ''' fields.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction or after any change. Later reads return
            ' the same dictionary object until the next change, and edits made to that dictionary
            ' do not flow back into the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Dictionary.Add throws ArgumentException on a duplicate key, so each key may
                ' appear only once. The order of these entries matches PropertyInformation.
                _items.Add("VendorName", _vendorName)
                _items.Add("EntityAccountCode", _entityAccountCode)
                _items.Add("VendorCode", _vendorCode)
                _items.Add("Reason", _reason)
                _items.Add("TransactionSupplyOrderCreditNoteID", _transactionSupplyOrderCreditNoteID)
                _items.Add("creditQty", _creditQty)
                _items.Add("sDescription", _sDescription)
                _items.Add("sItem_cd", _sItem_cd)
                _items.Add("mUnitPrice_amt", _mUnitPrice_amt)
                _items.Add("sUnit_cd", _sUnit_cd)
                _items.Add("mExtended_amt", _mExtended_amt)
                _items.Add("iEntry_dt", _iEntry_dt)
                _items.Add("iTransaction_num", _iTransaction_num)
                _items.Add("TransactionSalesOrderID", _transactionSalesOrderID)
                _items.Add("mTaxable_amt", _mTaxable_amt)
                _items.Add("mNonTaxable_amt", _mNonTaxable_amt)
                _items.Add("mTax_amt", _mTax_amt)
                _items.Add("sOrderNote", _sOrderNote)
                _items.Add("iStatus_tye", _iStatus_tye)
                _items.Add("Closing_Amt", _closing_Amt)
                _items.Add("Reference", _reference)
                _items.Add("ItemGroup", _itemGroup)
                _items.Add("ItemSubGroup", _itemSubGroup)
                _items.Add("sYourReference", _sYourReference)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "Methods"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CreditNote
    ''' <summary>
    ''' Created once on first access and cached in the shared _empty field; every later call returns
    ''' that same instance.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As CreditNote
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New CreditNote()
                ' Each assignment equals the default already held by the new instance, so every
                ' setter finds no change, raises nothing and leaves _items Nothing.
                With emptyInstance
                    .VendorName = Nothing
                    .EntityAccountCode = Nothing
                    .VendorCode = Nothing
                    .Reason = Nothing
                    .TransactionSupplyOrderCreditNoteID = 0
                    .creditQty = 0D
                    .sDescription = Nothing
                    .sItem_cd = Nothing
                    .mUnitPrice_amt = 0
                    .sUnit_cd = Nothing
                    .mExtended_amt = 0
                    .iEntry_dt = DateTime.MinValue
                    .iTransaction_num = 0
                    .TransactionSalesOrderID = 0
                    .mTaxable_amt = 0
                    .mNonTaxable_amt = 0
                    .mTax_amt = 0
                    .sOrderNote = Nothing
                    .iStatus_tye = 0
                    .Closing_Amt = 0
                    .Reference = Nothing
                    .ItemGroup = Nothing
                    .ItemSubGroup = Nothing
                    .sYourReference = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call by looking up every public property by name.
    ''' Type.GetProperty returns Nothing when the string does not match exactly, including case such
    ''' as creditQty, so a renamed property must have its string updated here too.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim _propertyInfoCollection As New PropertyInfoCollection()
        Dim type As Type = GetType(CreditNote)
        _propertyInfoCollection.Add(type.GetProperty("VendorName"))
        _propertyInfoCollection.Add(type.GetProperty("EntityAccountCode"))
        _propertyInfoCollection.Add(type.GetProperty("VendorCode"))
        _propertyInfoCollection.Add(type.GetProperty("Reason"))
        _propertyInfoCollection.Add(type.GetProperty("TransactionSupplyOrderCreditNoteID"))
        _propertyInfoCollection.Add(type.GetProperty("creditQty"))
        _propertyInfoCollection.Add(type.GetProperty("sDescription"))
        _propertyInfoCollection.Add(type.GetProperty("sItem_cd"))
        _propertyInfoCollection.Add(type.GetProperty("mUnitPrice_amt"))
        _propertyInfoCollection.Add(type.GetProperty("sUnit_cd"))
        _propertyInfoCollection.Add(type.GetProperty("mExtended_amt"))
        _propertyInfoCollection.Add(type.GetProperty("iEntry_dt"))
        _propertyInfoCollection.Add(type.GetProperty("iTransaction_num"))
        _propertyInfoCollection.Add(type.GetProperty("TransactionSalesOrderID"))
        _propertyInfoCollection.Add(type.GetProperty("mTaxable_amt"))
        _propertyInfoCollection.Add(type.GetProperty("mNonTaxable_amt"))
        _propertyInfoCollection.Add(type.GetProperty("mTax_amt"))
        _propertyInfoCollection.Add(type.GetProperty("sOrderNote"))
        _propertyInfoCollection.Add(type.GetProperty("iStatus_tye"))
        _propertyInfoCollection.Add(type.GetProperty("Closing_Amt"))
        _propertyInfoCollection.Add(type.GetProperty("Reference"))
        _propertyInfoCollection.Add(type.GetProperty("ItemGroup"))
        _propertyInfoCollection.Add(type.GetProperty("ItemSubGroup"))
        _propertyInfoCollection.Add(type.GetProperty("sYourReference"))
        Return _propertyInfoCollection
    End Function

    ''' <summary>
    ''' Returns exactly the collection PropertyInformation builds, so the columns exposed by
    ''' CreateReader follow the same order and names as Items.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region
End Class


''' <summary>
''' A List(Of CreditNote) that adds constructors for filling it from a reader, plus helpers that
''' expose its contents as base entities or as a data reader.
''' </summary>
<Serializable()> _
Public Class CreditNoteList
    Inherits List(Of CreditNote)

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Copies the elements of the given sequence into the new list. List(Of T) throws
    ''' ArgumentNullException when the collection is Nothing.
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of CreditNote))
        MyBase.New(collection)
    End Sub

	''' <summary>
	''' Reads every remaining row and then closes the reader.
	''' </summary>
	Public Sub new(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Rows already consumed before this call are not included, and a reader with no further rows
	''' leaves the list empty.
	''' </summary>
	Public Sub new(ByVal reader As IDataReader, ByVal closeAfterRead as boolean)
		Try
			While reader.Read
	            ' False is needed because the row constructor would otherwise close the reader
	            ' after the first row, and the next Read could not continue.
	            Add(new CreditNote(reader, False))
			End while
		Finally
			' Runs even when a row constructor throws, so on request the reader is closed on error
			' as well. The IsClosed test avoids closing a reader twice.
			If Not reader.IsClosed then
	            If closeAfterRead then reader.Close()
			End if
		End Try
	End Sub

    ''' <summary>
    ''' Returns a new list holding the same CreditNote references typed as EntityBase. Adding or
    ''' removing entries there leaves this list's membership unchanged.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Creates a new reader on each call over this list, with ReaderPropertyInformation supplying
    ''' the columns in the same order as Items.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of CreditNote)
        Return New MxBusinessObjectDataReader(Of CreditNote)(Me, CreditNote.ReaderPropertyInformation)
    End Function
End Class
End Namespace
