' Maps sales lookup rows onto business objects. SalesItemDescription carries an item ID and a
' code; PromoType, DiscountType and PaymentType each carry an Int16 ID, a PollPOSID, a code, a
' description and a date added. Each object loads from the current row of an IDataReader, from an
' IDictionary, or from explicit values. Each list class advances a reader and builds one object
' per row, and the list alone decides whether to close the reader. Every property setter clears a
' cached name-to-value dictionary that Items rebuilds on demand, and PropertyInformation names the
' same properties in the same order for the reader that CreateReader builds.
Namespace Sales
#Region " SalesItemDescription "

  ''' <summary>
  ''' Object for mapping table dbo.SalesItemDescription
  ''' </summary>
  ''' <remarks>
  ''' Inherits From Brinofen.BusinessObjects.MxBusinessObject
  ''' </remarks>
  <Serializable()> _
  Public Class SalesItemDescription
    Inherits MxBusinessObject

#Region " Class Member Declarations "

    ''' <summary>
    ''' Long.MinValue is the fallback both loaders pass for this field and the value Empty carries.
    ''' The attribute hides the field from debugger windows, so only the property shows.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String

    ''' <summary>
    ''' Backing store for Empty. Once it is set it is never replaced, so every caller receives the
    ''' same object.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As Global.Brinofen.BusinessObjects.Sales.SalesItemDescription

    ''' <summary>
    ''' Cache for Items, where Nothing means not yet built or stale. Every property setter resets
    ''' it, so the next read of Items rebuilds it from the current fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly rather than through the setters. _items is still Nothing at this
    ''' point, so there is no cache to clear.
    ''' </summary>
    Public Sub New(salesItemID As Long, itemCode As String)
      Me._salesItemID = salesItemID
      Me._itemCode = itemCode
    End Sub

    ''' <summary>
    ''' Reads only the reader's current row and never calls Read, so the caller must already have
    ''' advanced the reader. With the default closeAfterRead of True, the reader is closed after
    ''' this one row. The list constructor passes False so it can keep reading.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
      Me._salesItemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "SalesItemID", Long.MinValue)
      ' For a missing ItemCode the fallback passed here is Nothing, whereas the dictionary
      ' constructor and Empty use String.Empty, so the two load paths can differ for the same gap.
      Me._itemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
      If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' The keys are the property names. The fallbacks passed here, Long.MinValue and String.Empty,
    ''' are exactly the values Empty carries.
    ''' </summary>
    Public Sub New(dictionary As System.Collections.IDictionary)
      Me._salesItemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
      Me._itemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the Overridable properties, so a subclass override sees both the read and the
    ''' write. Copy on the list depends on this constructor. A Nothing source throws
    ''' NullReferenceException on the first read. The string reference is shared, which is harmless
    ''' because .NET strings are immutable.
    ''' </summary>
    Public Sub New(source As SalesItemDescription)
      Me.SalesItemID = source.SalesItemID
      Me.ItemCode = source.ItemCode
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' The setter drops the Items cache because the cached dictionary holds boxed copies of the
    ''' field values, and those copies would otherwise go stale.
    ''' </summary>
    Public Overridable Property SalesItemID As Long
      Get
        Return _salesItemID
      End Get
      Set(value As Long)
        _salesItemID = value
        _items = Nothing
      End Set
    End Property

    Public Overridable Property ItemCode As String
      Get
        Return _itemCode
      End Get
      Set(value As String)
        ' Any assignment empties _items, even one that stores an equal value.
        _itemCode = value
        _items = Nothing
      End Set
    End Property

#End Region

#Region " Additional Properties "

    ''' <summary>
    ''' XmlIgnore keeps this derived view out of XML serialization, because it only repeats the
    ''' properties. The dictionary is built on first read with the keys SalesItemID and ItemCode.
    ''' The same instance is then returned until a setter clears it. For example, setting ItemCode
    ''' to "B" and reading Items again yields a fresh dictionary that holds "B".
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        If _items Is Nothing Then
          _items = New Dictionary(Of String, Object)
          _items.Add("SalesItemID", _salesItemID)
          _items.Add("ItemCode", _itemCode)
        End If
        Return _items
      End Get
    End Property

    ''' <summary>
    ''' Builds the shared instance on first read with SalesItemID Long.MinValue and ItemCode
    ''' String.Empty, then returns that same object on every later call. Its properties stay
    ''' writable, so a change made through one caller is seen by every later caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty As SalesItemDescription
      Get
        If _empty Is Nothing Then
          Dim emptyInstance As New SalesItemDescription()
          With emptyInstance
            .SalesItemID = Long.MinValue
            .ItemCode = String.Empty
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property

#End Region

#Region " Property Information "

    ''' <summary>
    ''' Returns a new collection on each call, listing SalesItemID then ItemCode in the same order
    ''' as the Items keys. Type.GetProperty returns Nothing for an unknown name, so these strings
    ''' must match the property names exactly.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Dim pic As New RENVATEC.Utilities.PropertyInfoCollection()
      Dim _type As Type = GetType(SalesItemDescription)
      pic.Add(_type.GetProperty("SalesItemID"))
      pic.Add(_type.GetProperty("ItemCode"))
      Return pic
    End Function

    ''' <summary>
    ''' Returns the same set as PropertyInformation. This is the set CreateReader passes along with
    ''' the list.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Return PropertyInformation()
    End Function

#End Region

  End Class

#End Region

#Region " SalesItemDescriptionList  "

  ''' <summary>
  ''' List Class for SalesItemDescription
  ''' </summary>
  <Serializable()> _
  Public Class SalesItemDescriptionList
    Inherits List(Of SalesItemDescription)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds each SalesItemDescription with closeAfterRead False, so the object constructor never
    ''' closes the reader in the middle of the loop. The Finally block runs even when a row throws,
    ''' and closes the reader only if it is still open and closeAfterRead is True. The default True
    ''' suits a caller that hands over a freshly executed reader.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
      Try
        Do While reader.Read()
          Me.Add(New SalesItemDescription(reader, False))
        Loop
      Finally
        If Not reader.IsClosed Then
          If closeAfterRead Then reader.Close()
        End If
      End Try
    End Sub

    ''' <summary>
    ''' Builds a new list that holds the same object references, typed as the base class. Adding to
    ''' or removing from it leaves this list unchanged, but edits to an element show in both lists.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
      Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Passes this list itself along with the two-property set from ReaderPropertyInformation, so a
    ''' property left out of PropertyInformation is not given to the reader.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesItemDescription)
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesItemDescription)(Me, SalesItemDescription.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' Copy method to make a deep copy of this list
    ''' </summary>
    Public Function Copy() As SalesItemDescriptionList
      ' Each element is rebuilt through the copy constructor, so later setter calls on a copy
      ' leave the original untouched. An empty list yields an empty copy, and a Nothing element
      ' throws NullReferenceException.
      Dim _list As New SalesItemDescriptionList()
      For Each _salesItemDescription As SalesItemDescription In Me
        _list.Add(New SalesItemDescription(_salesItemDescription))
      Next
      Return _list
    End Function

  End Class

#End Region

#Region " PromoType "

  ''' <summary>
  ''' Object for mapping table dbo.PromoType
  ''' </summary>
  ''' <remarks>
  ''' Inherits From Brinofen.BusinessObjects.MxBusinessObject
  ''' </remarks>
  <Serializable()> _
  Public Class PromoType
    Inherits MxBusinessObject

#Region " Class Member Declarations "

    ''' <summary>
    ''' Int16.MinValue (-32768) is the fallback both loaders pass for this ID and the value Empty
    ''' carries.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _promoTypeID As Int16
    ''' <summary>
    ''' Like the other identifiers here, PollPOSID uses Long.MinValue as its load fallback and its
    ''' Empty value.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pollPOSID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _code As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    ''' <summary>
    ''' Date is a value type, so an absent date is carried as MxConstants.DATETIME_NULL, which is
    ''' the fallback in both loaders and in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateAdded As Date

    ''' <summary>
    ''' Shared instance, created once by Empty and then reused by every caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As Global.Brinofen.BusinessObjects.Sales.PromoType

    ''' <summary>
    ''' Cache behind Items; every setter below resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores all five values as given, with no checks, so a Nothing code or description is kept.
    ''' </summary>
    Public Sub New(promoTypeID As Int16, pollPOSID As Long, code As String, description As String, dateAdded As Date)
      Me._promoTypeID = promoTypeID
      Me._pollPOSID = pollPOSID
      Me._code = code
      Me._description = description
      Me._dateAdded = dateAdded
    End Sub

    ''' <summary>
    ''' Reads only the current row, so the caller must have called Read first. With the default
    ''' closeAfterRead of True, the reader closes after this row. Code and Description fall back to
    ''' Nothing here, whereas the dictionary constructor falls back to String.Empty.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
      Me._promoTypeID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "PromoTypeID", Int16.MinValue)
      Me._pollPOSID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "PollPOSID", Long.MinValue)
      Me._code = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Code", Nothing)
      Me._description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
      Me._dateAdded = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "DateAdded", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
      If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Keys are the property names, and each fallback passed here matches the value Empty sets,
    ''' including String.Empty for both strings.
    ''' </summary>
    Public Sub New(dictionary As System.Collections.IDictionary)
      Me._promoTypeID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "PromoTypeID", Int16.MinValue)
      Me._pollPOSID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "PollPOSID", Long.MinValue)
      Me._code = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Code", String.Empty)
      Me._description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
      Me._dateAdded = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "DateAdded", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Every setter in this class follows one rule: store the value, then set _items to Nothing. A
    ''' property added without that second step would leave Items stale.
    ''' </summary>
    Public Overridable Property PromoTypeID As Int16
      Get
        Return _promoTypeID
      End Get
      Set(value As Int16)
        _promoTypeID = value
        _items = Nothing
      End Set
    End Property

    Public Overridable Property PollPOSID As Long
      Get
        Return _pollPOSID
      End Get
      Set(value As Long)
        _pollPOSID = value
        _items = Nothing
      End Set
    End Property

    Public Overridable Property Code As String
      Get
        Return _code
      End Get
      Set(value As String)
        _code = value
        _items = Nothing
      End Set
    End Property

    Public Overridable Property Description As String
      Get
        Return _description
      End Get
      Set(value As String)
        _description = value
        _items = Nothing
      End Set
    End Property

    Public Overridable Property DateAdded As Date
      Get
        Return _dateAdded
      End Get
      Set(value As Date)
        _dateAdded = value
        _items = Nothing
      End Set
    End Property

#End Region

#Region " Additional Properties "

    ''' <summary>
    ''' Built lazily in the order PromoTypeID, PollPOSID, Code, Description, DateAdded, which
    ''' matches PropertyInformation. The values are boxed copies taken at build time, which is why
    ''' each setter discards the cache. XmlIgnore keeps the dictionary out of XML output.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        If _items Is Nothing Then
          _items = New Dictionary(Of String, Object)
          _items.Add("PromoTypeID", _promoTypeID)
          _items.Add("PollPOSID", _pollPOSID)
          _items.Add("Code", _code)
          _items.Add("Description", _description)
          _items.Add("DateAdded", _dateAdded)
        End If
        Return _items
      End Get
    End Property

    ''' <summary>
    ''' Created on first access by assigning each sentinel through the setters, then cached in
    ''' _empty. The shared instance is writable, so assigning to its properties changes Empty for
    ''' every later caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty As PromoType
      Get
        If _empty Is Nothing Then
          Dim emptyInstance As New PromoType()
          With emptyInstance
            .PromoTypeID = Int16.MinValue
            .PollPOSID = Long.MinValue
            .Code = String.Empty
            .Description = String.Empty
            .DateAdded = RENVATEC.Utilities.MxConstants.DATETIME_NULL
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property

#End Region

#Region " Property Information "

    ''' <summary>
    ''' Creates a new five-entry collection on each call, in the Items order. A renamed property
    ''' makes GetProperty return Nothing for that entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Dim pic As New RENVATEC.Utilities.PropertyInfoCollection()
      Dim _type As Type = GetType(PromoType)
      pic.Add(_type.GetProperty("PromoTypeID"))
      pic.Add(_type.GetProperty("PollPOSID"))
      pic.Add(_type.GetProperty("Code"))
      pic.Add(_type.GetProperty("Description"))
      pic.Add(_type.GetProperty("DateAdded"))
      Return pic
    End Function

    ''' <summary>
    ''' CreateReader uses this set, and it is identical to PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Return PropertyInformation()
    End Function

#End Region

  End Class

#End Region

#Region " PromoTypeList  "

  ''' <summary>
  ''' List Class for PromoType
  ''' </summary>
  <Serializable()> _
  Public Class PromoTypeList
    Inherits List(Of PromoType)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds one PromoType per row with its own close suppressed. The Finally block closes the
    ''' reader only when closeAfterRead is True and the reader is still open, and it does so even if
    ''' a row throws.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
      Try
        Do While reader.Read()
          Me.Add(New PromoType(reader, False))
        Loop
      Finally
        If Not reader.IsClosed Then
          If closeAfterRead Then reader.Close()
        End If
      End Try
    End Sub

    ''' <summary>
    ''' Shallow conversion: a new list of the same PromoType references, typed as MxBusinessObject.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
      Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Pairs this list with the five-property set, so the reader works over the live objects, not
    ''' copies.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PromoType)
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PromoType)(Me, PromoType.ReaderPropertyInformation())
    End Function

  End Class

#End Region

#Region " DiscountType "

  ''' <summary>
  ''' Object for mapping table dbo.DiscountType
  ''' </summary>
  ''' <remarks>
  ''' Inherits From Brinofen.BusinessObjects.MxBusinessObject
  ''' </remarks>
  <Serializable()> _
  Public Class DiscountType
    Inherits MxBusinessObject

#Region " Class Member Declarations "

    ''' <summary>
    ''' The load fallback and Empty value is Int16.MinValue. The five fields mirror the five
    ''' PropertyInformation entries and the five Items keys.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _discountTypeID As Int16
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pollPOSID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _code As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateAdded As Date

    ''' <summary>
    ''' Filled once by Empty and shared from then on.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As Global.Brinofen.BusinessObjects.Sales.DiscountType

    ''' <summary>
    ''' Items cache, cleared by every setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(discountTypeID As Int16, pollPOSID As Long, code As String, description As String, dateAdded As Date)
      Me._discountTypeID = discountTypeID
      Me._pollPOSID = pollPOSID
      Me._code = code
      Me._description = description
      Me._dateAdded = dateAdded
    End Sub

    ''' <summary>
    ''' Reads only the current row, which the caller must already have advanced to. The reader is
    ''' closed afterwards unless closeAfterRead is False. Missing strings fall back to Nothing here,
    ''' not to String.Empty.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
      Me._discountTypeID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "DiscountTypeID", Int16.MinValue)
      Me._pollPOSID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "PollPOSID", Long.MinValue)
      Me._code = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Code", Nothing)
      Me._description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
      Me._dateAdded = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "DateAdded", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
      If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' The fallbacks passed here are exactly the values Empty carries, so this path and Empty agree
    ''' on every sentinel.
    ''' </summary>
    Public Sub New(dictionary As System.Collections.IDictionary)
      Me._discountTypeID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "DiscountTypeID", Int16.MinValue)
      Me._pollPOSID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "PollPOSID", Long.MinValue)
      Me._code = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Code", String.Empty)
      Me._description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
      Me._dateAdded = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "DateAdded", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Like each setter in this class, storing a value also discards _items so Items reflects the
    ''' change.
    ''' </summary>
    Public Overridable Property DiscountTypeID As Int16
      Get
        Return _discountTypeID
      End Get
      Set(value As Int16)
        _discountTypeID = value
        _items = Nothing
      End Set
    End Property

    Public Overridable Property PollPOSID As Long
      Get
        Return _pollPOSID
      End Get
      Set(value As Long)
        _pollPOSID = value
        _items = Nothing
      End Set
    End Property

    Public Overridable Property Code As String
      Get
        Return _code
      End Get
      Set(value As String)
        _code = value
        _items = Nothing
      End Set
    End Property

    Public Overridable Property Description As String
      Get
        Return _description
      End Get
      Set(value As String)
        _description = value
        _items = Nothing
      End Set
    End Property

    Public Overridable Property DateAdded As Date
      Get
        Return _dateAdded
      End Get
      Set(value As Date)
        _dateAdded = value
        _items = Nothing
      End Set
    End Property

#End Region

#Region " Additional Properties "

    ''' <summary>
    ''' Lazily assembled with keys in the same order as PropertyInformation and returned unchanged
    ''' until a setter clears it. XmlIgnore leaves it out of XML serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        If _items Is Nothing Then
          _items = New Dictionary(Of String, Object)
          _items.Add("DiscountTypeID", _discountTypeID)
          _items.Add("PollPOSID", _pollPOSID)
          _items.Add("Code", _code)
          _items.Add("Description", _description)
          _items.Add("DateAdded", _dateAdded)
        End If
        Return _items
      End Get
    End Property

    ''' <summary>
    ''' Built on first access with Int16.MinValue, Long.MinValue, two empty strings and
    ''' DATETIME_NULL, then reused. Changes made to it persist for all callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty As DiscountType
      Get
        If _empty Is Nothing Then
          Dim emptyInstance As New DiscountType()
          With emptyInstance
            .DiscountTypeID = Int16.MinValue
            .PollPOSID = Long.MinValue
            .Code = String.Empty
            .Description = String.Empty
            .DateAdded = RENVATEC.Utilities.MxConstants.DATETIME_NULL
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property

#End Region

#Region " Property Information "

    ''' <summary>
    ''' Each name must match a property exactly, or GetProperty puts Nothing into the collection. A
    ''' fresh collection is returned on each call.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Dim pic As New RENVATEC.Utilities.PropertyInfoCollection()
      Dim _type As Type = GetType(DiscountType)
      pic.Add(_type.GetProperty("DiscountTypeID"))
      pic.Add(_type.GetProperty("PollPOSID"))
      pic.Add(_type.GetProperty("Code"))
      pic.Add(_type.GetProperty("Description"))
      pic.Add(_type.GetProperty("DateAdded"))
      Return pic
    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Return PropertyInformation()
    End Function

#End Region

  End Class

#End Region

#Region " DiscountTypeList  "

  ''' <summary>
  ''' List Class for DiscountType
  ''' </summary>
  <Serializable()> _
  Public Class DiscountTypeList
    Inherits List(Of DiscountType)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Loops until Read returns False, adding one DiscountType per row with the per-object close
    ''' turned off. The Finally block then closes the reader if asked to and if it is still open.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
      Try
        Do While reader.Read()
          Me.Add(New DiscountType(reader, False))
        Loop
      Finally
        If Not reader.IsClosed Then
          If closeAfterRead Then reader.Close()
        End If
      End Try
    End Sub

    ''' <summary>
    ''' A new list over the same element references; changes to the elements show through both
    ''' lists.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
      Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of DiscountType)
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of DiscountType)(Me, DiscountType.ReaderPropertyInformation())
    End Function

  End Class

#End Region

#Region " PaymentType "

  ''' <summary>
  ''' Object for mapping table dbo.PaymentType
  ''' </summary>
  ''' <remarks>
  ''' Inherits From Brinofen.BusinessObjects.MxBusinessObject
  ''' </remarks>
  <Serializable()> _
  Public Class PaymentType
    Inherits MxBusinessObject

#Region " Class Member Declarations "

    ''' <summary>
    ''' PaymentTypeID falls back to Int16.MinValue in both loaders, and Empty uses the same value.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _paymentTypeID As Int16
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pollPOSID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _code As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateAdded As Date

    ''' <summary>
    ''' Lazily created by Empty and shared by all callers after that.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As Global.Brinofen.BusinessObjects.Sales.PaymentType

    ''' <summary>
    ''' Cache for Items; Nothing until first read and again after any setter runs.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(paymentTypeID As Int16, pollPOSID As Long, code As String, description As String, dateAdded As Date)
      Me._paymentTypeID = paymentTypeID
      Me._pollPOSID = pollPOSID
      Me._code = code
      Me._description = description
      Me._dateAdded = dateAdded
    End Sub

    ''' <summary>
    ''' Takes values from the reader's current row without calling Read. Unless closeAfterRead is
    ''' False, the reader is closed afterwards, so a list loop must pass False. Code and Description
    ''' fall back to Nothing here.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
      Me._paymentTypeID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "PaymentTypeID", Int16.MinValue)
      Me._pollPOSID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "PollPOSID", Long.MinValue)
      Me._code = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Code", Nothing)
      Me._description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
      Me._dateAdded = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "DateAdded", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
      If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Falls back to the same values Empty uses, with String.Empty rather than Nothing for the two
    ''' strings.
    ''' </summary>
    Public Sub New(dictionary As System.Collections.IDictionary)
      Me._paymentTypeID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "PaymentTypeID", Int16.MinValue)
      Me._pollPOSID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "PollPOSID", Long.MinValue)
      Me._code = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Code", String.Empty)
      Me._description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
      Me._dateAdded = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "DateAdded", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Every setter stores the value and then clears _items, so the next read of Items reflects the
    ''' change.
    ''' </summary>
    Public Overridable Property PaymentTypeID As Int16
      Get
        Return _paymentTypeID
      End Get
      Set(value As Int16)
        _paymentTypeID = value
        _items = Nothing
      End Set
    End Property

    Public Overridable Property PollPOSID As Long
      Get
        Return _pollPOSID
      End Get
      Set(value As Long)
        _pollPOSID = value
        _items = Nothing
      End Set
    End Property

    Public Overridable Property Code As String
      Get
        Return _code
      End Get
      Set(value As String)
        _code = value
        _items = Nothing
      End Set
    End Property

    Public Overridable Property Description As String
      Get
        Return _description
      End Get
      Set(value As String)
        _description = value
        _items = Nothing
      End Set
    End Property

    Public Overridable Property DateAdded As Date
      Get
        Return _dateAdded
      End Get
      Set(value As Date)
        _dateAdded = value
        _items = Nothing
      End Set
    End Property

#End Region

#Region " Additional Properties "

    ''' <summary>
    ''' Rebuilt only when _items is Nothing, with the five keys in PropertyInformation order.
    ''' XmlIgnore excludes it from XML serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        If _items Is Nothing Then
          _items = New Dictionary(Of String, Object)
          _items.Add("PaymentTypeID", _paymentTypeID)
          _items.Add("PollPOSID", _pollPOSID)
          _items.Add("Code", _code)
          _items.Add("Description", _description)
          _items.Add("DateAdded", _dateAdded)
        End If
        Return _items
      End Get
    End Property

    ''' <summary>
    ''' The single shared sentinel instance, filled through the setters on first access. Because it
    ''' is writable, changes made to it affect every caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty As PaymentType
      Get
        If _empty Is Nothing Then
          Dim emptyInstance As New PaymentType()
          With emptyInstance
            .PaymentTypeID = Int16.MinValue
            .PollPOSID = Long.MinValue
            .Code = String.Empty
            .Description = String.Empty
            .DateAdded = RENVATEC.Utilities.MxConstants.DATETIME_NULL
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property

#End Region

#Region " Property Information "

    ''' <summary>
    ''' Returns a new collection each call, with the five properties in the Items order. These names
    ''' must track the property names exactly.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Dim pic As New RENVATEC.Utilities.PropertyInfoCollection()
      Dim _type As Type = GetType(PaymentType)
      pic.Add(_type.GetProperty("PaymentTypeID"))
      pic.Add(_type.GetProperty("PollPOSID"))
      pic.Add(_type.GetProperty("Code"))
      pic.Add(_type.GetProperty("Description"))
      pic.Add(_type.GetProperty("DateAdded"))
      Return pic
    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Return PropertyInformation()
    End Function

#End Region

  End Class

#End Region

#Region " PaymentTypeList  "

  ''' <summary>
  ''' List Class for PaymentType
  ''' </summary>
  <Serializable()> _
  Public Class PaymentTypeList
    Inherits List(Of PaymentType)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds one PaymentType per row with closing suppressed per object. The Finally block closes
    ''' the reader only when closeAfterRead is True and the reader is still open, and it also runs
    ''' when a row throws.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
      Try
        Do While reader.Read()
          Me.Add(New PaymentType(reader, False))
        Loop
      Finally
        If Not reader.IsClosed Then
          If closeAfterRead Then reader.Close()
        End If
      End Try
    End Sub

    ''' <summary>
    ''' A new MxBusinessObject-typed list that holds the same PaymentType references.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
      Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Gives the reader this list and the five-property set from ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PaymentType)
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PaymentType)(Me, PaymentType.ReaderPropertyInformation())
    End Function

  End Class

#End Region

End Namespace
