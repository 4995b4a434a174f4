' Carries one row of an inventory voucher report: account codes and names, vendor and subgroup
' ids, amount, tax and net amount, store identifiers, a sort order and a record type. It can be
' filled from a DataRow, from the current row of a data reader, from a dictionary or from explicit
' values, and these loaders do not all use the same fallbacks. Property setters change a field
' only when the new value differs, then clear the cached Items dictionary and raise
' OnPropertyChanged. PropertyInformation names the same thirteen properties that Items exposes,
' and ReaderPropertyInformation hands that set to readers.
Imports System
Imports System.Collections.Generic
Imports System.Diagnostics
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Validation
Imports RENVATEC.Utilities

Namespace Welmera

    ''' <summary>
    ''' Serializable covers the instance fields, including the cached _items dictionary. The shared
    ''' _empty instance belongs to the type and is not part of any serialized object.
    ''' </summary>
    <Serializable()> _
    Public Class InventoryVoucherReport
        Inherits EntityBase

#Region "Members"

        ''' <summary>
        ''' Each backing field is hidden from the debugger's variable view, so inspection shows the
        ''' properties, which read these fields directly.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _inventoryAccountCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _inventoryAccountName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _inventoryTaxAccountCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _inventoryTaxAccountName As String
        ''' <summary>
        ''' Row, reader and dictionary loaders all pass Int64.MinValue as the fallback here, and
        ''' Empty uses the same value. Compare against Int64.MinValue, not 0, when checking for an
        ''' id that was not supplied.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _subGroupId As Int64
        ''' <summary>
        ''' The three amounts use Decimal.MinValue as their fallback in every loader and in Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _amount As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _taxAmount As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _netAmount As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeCode As String
        ''' <summary>
        ''' SortOrder and RecordType are stored as given. Nothing in this class sorts or branches on
        ''' them, and their fallback is Int32.MinValue.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sortOrder As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _recordType As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _globalStoreNumber As String

        ''' <summary>
        ''' Holds the single instance returned by Empty; it stays Nothing until Empty is first read.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As InventoryVoucherReport

        ''' <summary>
        ''' Snapshot of the field values, built on demand by Items. Every setter that changes a
        ''' value resets it to Nothing, so the next read rebuilds it.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Leaves every field at its .NET default: Nothing for strings and 0 for numbers. This
        ''' differs from Empty; New().VendorID is 0, while Empty.VendorID is Int64.MinValue.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Writes the fields directly instead of going through the setters, so no OnPropertyChanged
        ''' is raised and Items is built fresh on its first read.
        ''' </summary>
        Public Sub New(ByVal inventoryAccountCode As String, ByVal inventoryAccountName As String, ByVal inventoryTaxAccountCode As String, ByVal inventoryTaxAccountName As String, ByVal vendorID As Int64, ByVal subGroupId As Int64, ByVal amount As Decimal, ByVal taxAmount As Decimal, ByVal netAmount As Decimal, ByVal storeCode As String, ByVal sortOrder As Int32, ByVal recordType As Int32, ByVal globalStoreNumber As String)

            Me._inventoryAccountCode = inventoryAccountCode
            Me._inventoryAccountName = inventoryAccountName
            Me._inventoryTaxAccountCode = inventoryTaxAccountCode
            Me._inventoryTaxAccountName = inventoryTaxAccountName
            Me._vendorID = vendorID
            Me._subGroupId = subGroupId
            Me._amount = amount
            Me._taxAmount = taxAmount
            Me._netAmount = netAmount
            Me._storeCode = storeCode
            Me._sortOrder = sortOrder
            Me._recordType = recordType
            Me._globalStoreNumber = globalStoreNumber

        End Sub

        ''' <summary>
        ''' Reads each column by name from the row. Strings fall back to Nothing and numbers to
        ''' their type's MinValue, the same fallbacks the reader constructor uses.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)

            Me._inventoryAccountCode = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "InventoryAccountCode", Nothing)
            Me._inventoryAccountName = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "InventoryAccountName", Nothing)
            Me._inventoryTaxAccountCode = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "InventoryTaxAccountCode", Nothing)
            Me._inventoryTaxAccountName = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "InventoryTaxAccountName", Nothing)
            ' Because the Int64 fallback matches Empty, an id loaded through the fallback equals
            ' Empty.VendorID or Empty.SubGroupId.
            Me._vendorID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Int64)(row, "VendorID", Int64.MinValue)
            Me._subGroupId = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Int64)(row, "SubGroupId", Int64.MinValue)
            Me._amount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "Amount", Decimal.MinValue)
            Me._taxAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "TaxAmount", Decimal.MinValue)
            Me._netAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetAmount", Decimal.MinValue)
            Me._storeCode = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "StoreCode", Nothing)
            Me._sortOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Int32)(row, "SortOrder", Int32.MinValue)
            Me._recordType = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Int32)(row, "RecordType", Int32.MinValue)
            Me._globalStoreNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "GlobalStoreNumber", Nothing)

        End Sub 'New

        ''' <summary>
        ''' Loads the reader's current row and then closes the reader, which fits a result with a
        ''' single row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub 'New

        ''' <summary>
        ''' Does not call Read itself, so the caller must already have moved the reader onto the row
        ''' to load. The list constructors in this namespace follow that pattern: they call Read,
        ''' then build their element with closeAfterRead False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            Me._inventoryAccountCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryAccountCode", Nothing)
            Me._inventoryAccountName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryAccountName", Nothing)
            Me._inventoryTaxAccountCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryTaxAccountCode", Nothing)
            Me._inventoryTaxAccountName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryTaxAccountName", Nothing)
            Me._vendorID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Int64)(reader, "VendorID", Int64.MinValue)
            Me._subGroupId = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Int64)(reader, "SubGroupId", Int64.MinValue)
            Me._amount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Amount", Decimal.MinValue)
            Me._taxAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TaxAmount", Decimal.MinValue)
            Me._netAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetAmount", Decimal.MinValue)
            Me._storeCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "StoreCode", Nothing)
            Me._sortOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Int32)(reader, "SortOrder", Int32.MinValue)
            Me._recordType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Int32)(reader, "RecordType", Int32.MinValue)
            Me._globalStoreNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "GlobalStoreNumber", Nothing)

      ' Once closed here, the reader cannot be used for further rows. Pass False whenever more
      ' rows are still to be read.
      If closeAfterRead Then
        reader.Close()
      End If

        End Sub 'New

        ''' <summary>
        ''' Unlike the row and reader loaders, string fields fall back to String.Empty rather than
        ''' Nothing, so the same absent key can give different values depending on the source.
        ''' Numeric fallbacks stay at MinValue.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)

            Me._inventoryAccountCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryAccountCode", String.Empty)
            Me._inventoryAccountName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryAccountName", String.Empty)
            Me._inventoryTaxAccountCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryTaxAccountCode", String.Empty)
            Me._inventoryTaxAccountName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryTaxAccountName", String.Empty)
            Me._vendorID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "VendorID", Int64.MinValue)
            Me._subGroupId = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "SubGroupId", Int64.MinValue)
            Me._amount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Amount", Decimal.MinValue)
            Me._taxAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxAmount", Decimal.MinValue)
            Me._netAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetAmount", Decimal.MinValue)
            Me._storeCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreCode", String.Empty)
            Me._sortOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SortOrder", Int32.MinValue)
            Me._recordType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "RecordType", Int32.MinValue)
            Me._globalStoreNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "GlobalStoreNumber", String.Empty)

        End Sub

#End Region

#Region "Properties"


        ''' <summary>
        ''' String setters share one change test, described on the lines below, and only a detected
        ''' change clears Items and raises the event named after the property.
        ''' </summary>
        Public Overridable Property InventoryAccountCode() As String
            Get
                Return Me._inventoryAccountCode
            End Get
            Set(ByVal value As String)
        ' When both the stored value and the new value are Nothing, this test is False, so
        ' assigning Nothing over Nothing changes nothing and raises no event.
        If Not ((Me._inventoryAccountCode Is Nothing) AndAlso (value Is Nothing)) Then
          ' If exactly one side is Nothing, the value counts as changed, so replacing Nothing with
          ' "" raises the event. Otherwise String.Equals compares ordinally and case-sensitively:
          ' "ab12" to "AB12" raises InventoryAccountCode, while assigning "ab12" again does not.
          If ((Me._inventoryAccountCode Is Nothing) OrElse (value Is Nothing)) OrElse (Not Me._inventoryAccountCode.Equals(value)) Then
            ' The event fires after _items is cleared. A handler that reads Items during the
            ' event gets the new value.
            Me._inventoryAccountCode = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("InventoryAccountCode")
          End If
        End If
            End Set
        End Property


        ''' <summary>
        ''' The string passed to OnPropertyChanged is the property's own name, so renaming the
        ''' property means updating that literal too.
        ''' </summary>
        Public Overridable Property InventoryAccountName() As String
            Get
                Return Me._inventoryAccountName
            End Get
            Set(ByVal value As String)
        If Not ((Me._inventoryAccountName Is Nothing) AndAlso (value Is Nothing)) Then
          If ((Me._inventoryAccountName Is Nothing) OrElse (value Is Nothing)) OrElse (Not Me._inventoryAccountName.Equals(value)) Then
            Me._inventoryAccountName = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("InventoryAccountName")
          End If
        End If
            End Set
        End Property


        Public Overridable Property InventoryTaxAccountCode() As String
            Get
                Return Me._inventoryTaxAccountCode
            End Get
            Set(ByVal value As String)
        If Not ((Me._inventoryTaxAccountCode Is Nothing) AndAlso (value Is Nothing)) Then
          If ((Me._inventoryTaxAccountCode Is Nothing) OrElse (value Is Nothing)) OrElse (Not Me._inventoryTaxAccountCode.Equals(value)) Then
            Me._inventoryTaxAccountCode = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("InventoryTaxAccountCode")
          End If
        End If
            End Set
        End Property


        Public Overridable Property InventoryTaxAccountName() As String
            Get
                Return Me._inventoryTaxAccountName
            End Get
            Set(ByVal value As String)
        If Not ((Me._inventoryTaxAccountName Is Nothing) AndAlso (value Is Nothing)) Then
          If ((Me._inventoryTaxAccountName Is Nothing) OrElse (value Is Nothing)) OrElse (Not Me._inventoryTaxAccountName.Equals(value)) Then
            Me._inventoryTaxAccountName = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("InventoryTaxAccountName")
          End If
        End If
            End Set
        End Property


        ''' <summary>
        ''' VendorID holds Int64.MinValue when it was loaded through a fallback or taken from Empty.
        ''' </summary>
        Public Overridable Property VendorID() As Int64
            Get
                Return Me._vendorID
            End Get
            Set(ByVal value As Int64)
        ' CObj boxes the Int64, and a boxed value type is never Nothing, so both null checks pass
        ' and Int64.Equals alone decides. Setting 42 over 42 does nothing; setting 43 over 42
        ' clears Items and raises VendorID.
        If Not ((CObj(Me._vendorID) Is Nothing) AndAlso (CObj(value) Is Nothing)) Then
          If ((CObj(Me._vendorID) Is Nothing) OrElse (CObj(value) Is Nothing)) OrElse (Not Me._vendorID.Equals(value)) Then
            Me._vendorID = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("VendorID")
          End If
        End If
            End Set
        End Property


        Public Overridable Property SubGroupId() As Int64
            Get
                Return Me._subGroupId
            End Get
            Set(ByVal value As Int64)
        If Not ((CObj(Me._subGroupId) Is Nothing) AndAlso (CObj(value) Is Nothing)) Then
          If ((CObj(Me._subGroupId) Is Nothing) OrElse (CObj(value) Is Nothing)) OrElse (Not Me._subGroupId.Equals(value)) Then
            Me._subGroupId = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("SubGroupId")
          End If
        End If
            End Set
        End Property


        ''' <summary>
        ''' Decimal.Equals compares numeric value and ignores scale. Assigning 1.00 when 1.0 is
        ''' stored therefore counts as no change: the field keeps 1.0 and no event is raised.
        ''' </summary>
        Public Overridable Property Amount() As Decimal
            Get
                Return Me._amount
            End Get
            Set(ByVal value As Decimal)
        If Not ((CObj(Me._amount) Is Nothing) AndAlso (CObj(value) Is Nothing)) Then
          If ((CObj(Me._amount) Is Nothing) OrElse (CObj(value) Is Nothing)) OrElse (Not Me._amount.Equals(value)) Then
            Me._amount = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("Amount")
          End If
        End If
            End Set
        End Property


        Public Overridable Property TaxAmount() As Decimal
            Get
                Return Me._taxAmount
            End Get
            Set(ByVal value As Decimal)
        If Not ((CObj(Me._taxAmount) Is Nothing) AndAlso (CObj(value) Is Nothing)) Then
          If ((CObj(Me._taxAmount) Is Nothing) OrElse (CObj(value) Is Nothing)) OrElse (Not Me._taxAmount.Equals(value)) Then
            Me._taxAmount = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("TaxAmount")
          End If
        End If
            End Set
        End Property


        ''' <summary>
        ''' NetAmount is stored as given. It is not checked against Amount or TaxAmount, and setting
        ''' those leaves it untouched.
        ''' </summary>
        Public Overridable Property NetAmount() As Decimal
            Get
                Return Me._netAmount
            End Get
            Set(ByVal value As Decimal)
        If Not ((CObj(Me._netAmount) Is Nothing) AndAlso (CObj(value) Is Nothing)) Then
          If ((CObj(Me._netAmount) Is Nothing) OrElse (CObj(value) Is Nothing)) OrElse (Not Me._netAmount.Equals(value)) Then
            Me._netAmount = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("NetAmount")
          End If
        End If
            End Set
        End Property


        ''' <summary>
        ''' StoreCode and GlobalStoreNumber are separate fields; the class enforces no link between
        ''' them.
        ''' </summary>
        Public Overridable Property StoreCode() As String
            Get
                Return Me._storeCode
            End Get
            Set(ByVal value As String)
        If Not ((Me._storeCode Is Nothing) AndAlso (value Is Nothing)) Then
          If ((Me._storeCode Is Nothing) OrElse (value Is Nothing)) OrElse (Not Me._storeCode.Equals(value)) Then
            Me._storeCode = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("StoreCode")
          End If
        End If
            End Set
        End Property


        ''' <summary>
        ''' Int32 properties use the same boxed-value test as VendorID, so only a different number
        ''' clears Items and raises the event.
        ''' </summary>
        Public Overridable Property SortOrder() As Int32
            Get
                Return Me._sortOrder
            End Get
            Set(ByVal value As Int32)
        If Not ((CObj(Me._sortOrder) Is Nothing) AndAlso (CObj(value) Is Nothing)) Then
          If ((CObj(Me._sortOrder) Is Nothing) OrElse (CObj(value) Is Nothing)) OrElse (Not Me._sortOrder.Equals(value)) Then
            Me._sortOrder = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("SortOrder")
          End If
        End If
            End Set
        End Property


        Public Overridable Property RecordType() As Int32
            Get
                Return Me._recordType
            End Get
            Set(ByVal value As Int32)
        If Not ((CObj(Me._recordType) Is Nothing) AndAlso (CObj(value) Is Nothing)) Then
          If ((CObj(Me._recordType) Is Nothing) OrElse (CObj(value) Is Nothing)) OrElse (Not Me._recordType.Equals(value)) Then
            Me._recordType = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("RecordType")
          End If
        End If
            End Set
        End Property


        Public Overridable Property GlobalStoreNumber() As String
            Get
                Return Me._globalStoreNumber
            End Get
            Set(ByVal value As String)
        If Not ((Me._globalStoreNumber Is Nothing) AndAlso (value Is Nothing)) Then
          If ((Me._globalStoreNumber Is Nothing) OrElse (value Is Nothing)) OrElse (Not Me._globalStoreNumber.Equals(value)) Then
            Me._globalStoreNumber = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("GlobalStoreNumber")
          End If
        End If
            End Set
        End Property


        ''' <summary>
        ''' XmlIgnore keeps this derived dictionary out of XML output, which carries the individual
        ''' properties instead.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Confirm that the collection is loaded
                If Me._items Is Nothing Then
                    ' Keys are the property names as spelled in PropertyInformation.
                    ' Dictionary.Add throws on a duplicate key, so each name can appear only once.
                    Me._items = New Dictionary(Of String, Object)
                    Me._items.Add("InventoryAccountCode", Me._inventoryAccountCode)
                    Me._items.Add("InventoryAccountName", Me._inventoryAccountName)
                    Me._items.Add("InventoryTaxAccountCode", Me._inventoryTaxAccountCode)
                    Me._items.Add("InventoryTaxAccountName", Me._inventoryTaxAccountName)
                    ' Values are captured when the dictionary is built. A caller still holding an
                    ' earlier dictionary keeps seeing VendorID 7 after the property is set to 8,
                    ' while a fresh read of Items returns 8.
                    Me._items.Add("VendorID", Me._vendorID)
                    Me._items.Add("SubGroupId", Me._subGroupId)
                    Me._items.Add("Amount", Me._amount)
                    Me._items.Add("TaxAmount", Me._taxAmount)
                    Me._items.Add("NetAmount", Me._netAmount)
                    Me._items.Add("StoreCode", Me._storeCode)
                    Me._items.Add("SortOrder", Me._sortOrder)
                    Me._items.Add("RecordType", Me._recordType)
                    Me._items.Add("GlobalStoreNumber", Me._globalStoreNumber)
                End If
                ' Writing into the returned dictionary does not change the fields, and the next
                ' setter that detects a change discards those writes by clearing the cache.
                Return Me._items
            End Get
        End Property

        ''' <summary>
        ''' Creates one shared instance on first read and returns that same instance on every later
        ''' call. It is mutable, so a property set on it is seen by every caller of Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As InventoryVoucherReport
            Get
                If InventoryVoucherReport._empty Is Nothing Then
                    InventoryVoucherReport._empty = New InventoryVoucherReport()
                    ' These assignments go through the setters, so each is compared with the
                    ' default field value. VendorID going from 0 to Int64.MinValue, and a string
                    ' going from Nothing to String.Empty, both count as changes that clear _items
                    ' and raise OnPropertyChanged on the new instance.
                    With InventoryVoucherReport._empty
                        .InventoryAccountCode = String.Empty
                        .InventoryAccountName = String.Empty
                        .InventoryTaxAccountCode = String.Empty
                        .InventoryTaxAccountName = String.Empty
                        .VendorID = Int64.MinValue
                        .SubGroupId = Int64.MinValue
                        .Amount = Decimal.MinValue
                        .TaxAmount = Decimal.MinValue
                        .NetAmount = Decimal.MinValue
                        .StoreCode = String.Empty
                        .SortOrder = Int32.MinValue
                        .RecordType = Int32.MinValue
                        .GlobalStoreNumber = String.Empty
                    End With
                End If
                Return InventoryVoucherReport._empty
            End Get
        End Property

#End Region

#Region "Property Information"

        ''' <summary>
        ''' Builds a new collection on every call by looking up properties by name through
        ''' reflection. Type.GetProperty returns Nothing for a name with no matching public
        ''' property, so these strings must change whenever a property is renamed.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

      Dim pic As PropertyInfoCollection = New PropertyInfoCollection()
      Dim type As System.Type = GetType(InventoryVoucherReport)

      pic.Add(type.GetProperty("InventoryAccountCode"))
      pic.Add(type.GetProperty("InventoryAccountName"))
      pic.Add(type.GetProperty("InventoryTaxAccountCode"))
      pic.Add(type.GetProperty("InventoryTaxAccountName"))
      pic.Add(type.GetProperty("VendorID"))
      pic.Add(type.GetProperty("SubGroupId"))
      pic.Add(type.GetProperty("Amount"))
      pic.Add(type.GetProperty("TaxAmount"))
      pic.Add(type.GetProperty("NetAmount"))
      pic.Add(type.GetProperty("StoreCode"))
      pic.Add(type.GetProperty("SortOrder"))
      pic.Add(type.GetProperty("RecordType"))
      pic.Add(type.GetProperty("GlobalStoreNumber"))

      Return pic

        End Function

        ''' <summary>
        ''' Gives readers the same thirteen properties, in the same order as PropertyInformation, as
        ''' a new collection on each call.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

            Return PropertyInformation()

        End Function

#End Region

    End Class
End Namespace
