' Holds one vendor distribution setup: vendor link, distribution type, address, login fields,
' port, file name and several EDI options. Its setters store a value only when it actually differs
' from the current one; they then drop the cached Items dictionary and raise OnPropertyChanged.
' Instances come from positional arguments, the current reader row, a name-keyed dictionary, or a
' copy of another instance. A shared Empty instance holds the sentinel values. PropertyInformation
' lists the properties by reflection in a fixed order; the list class hands that to CreateReader
' to expose itself as a data reader, and it also fills itself from reader rows and can deep-copy
' its elements.
Imports System.Runtime.InteropServices
Imports System.Collections.ObjectModel

''' <summary>
''' The class is marked Serializable, and Items carries XmlIgnore, so XML serialization writes the
''' typed properties but not the cached dictionary.
''' </summary>
<Serializable()> _
Public Class VendorDistributionMethod
	Inherits Brinofen.Common.Domain.EntityBase

#Region " Instance Variables "

       ''' <summary>
       ''' Backing field for the record's ID. Every setter below uses the same change test before
       ''' touching its field.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _vendorDistributionMethodID As Int64
       Public Overridable Property VendorDistributionMethodID() As Int64
           Get
               Return Me._vendorDistributionMethodID
           End Get
           Set(ByVal value As Int64)
               ' For value types such as Int64, CObj boxes the value, which is never Nothing, so
               ' the first and third clauses are always False and the test reduces to Not Equals.
               ' Example: with the current value 7, assigning 7 does nothing and raises no event.
               ' Assigning 8 stores it, clears Items and raises PropertyChanged for
               ' VendorDistributionMethodID.
               If ((CObj(Me._vendorDistributionMethodID) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._vendorDistributionMethodID.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._vendorDistributionMethodID) Is Nothing))) Then
                   Me._vendorDistributionMethodID = value
                   ' The cache is cleared before the event is raised, so a handler that reads
                   ' Items during the notification already sees the new value.
                   Me._items = Nothing
                   Me.OnPropertyChanged("VendorDistributionMethodID")
               End If
           End Set
       End Property

       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _vendorID As Int64
       Public Overridable Property VendorID() As Int64
           Get
               Return Me._vendorID
           End Get
           Set(ByVal value As Int64)
               ' Same reduced test as the ID: only a different Int64 triggers the store, cache
               ' reset and notification.
               If ((CObj(Me._vendorID) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._vendorID.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._vendorID) Is Nothing))) Then
                   Me._vendorID = value
                   Me._items = Nothing
                   Me.OnPropertyChanged("VendorID")
               End If
           End Set
       End Property

       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _vendorDistributionType As Int32
       Public Overridable Property VendorDistributionType() As Int32
           Get
               Return Me._vendorDistributionType
           End Get
           Set(ByVal value As Int32)
               If ((CObj(Me._vendorDistributionType) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._vendorDistributionType.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._vendorDistributionType) Is Nothing))) Then
                   Me._vendorDistributionType = value
                   Me._items = Nothing
                   Me.OnPropertyChanged("VendorDistributionType")
               End If
           End Set
       End Property

       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _address As String
       Public Overridable Property Address() As String
           Get
               Return Me._address
           End Get
           Set(ByVal value As String)
               ' For strings all three clauses matter. The first covers Nothing to text, the
               ' second covers text to different text (String.Equals is ordinal and
               ' case-sensitive), and the third covers text to Nothing. OrElse short-circuits, so
               ' Equals is only called once _address is known not to be Nothing. Nothing to
               ' Nothing, or "a" to "a", leaves the field and event untouched, but String.Empty to
               ' Nothing counts as a change.
               If ((Me._address Is Nothing) AndAlso (Not value Is Nothing)) OrElse ((Not value Is Nothing) AndAlso (Not (Me._address.Equals(value))) OrElse ((value Is Nothing) AndAlso (Not Me._address Is Nothing))) Then
                   Me._address = value
                   Me._items = Nothing
                   Me.OnPropertyChanged("Address")
               End If
           End Set
       End Property

       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _loginUsername As String
       Public Overridable Property LoginUsername() As String
           Get
               Return Me._loginUsername
           End Get
           Set(ByVal value As String)
               ' Same null-aware string test as Address.
               If ((Me._loginUsername Is Nothing) AndAlso (Not value Is Nothing)) OrElse ((Not value Is Nothing) AndAlso (Not (Me._loginUsername.Equals(value))) OrElse ((value Is Nothing) AndAlso (Not Me._loginUsername Is Nothing))) Then
                   Me._loginUsername = value
                   Me._items = Nothing
                   Me.OnPropertyChanged("LoginUsername")
               End If
           End Set
       End Property

       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _loginPassword As String
       Public Overridable Property LoginPassword() As String
           Get
               Return Me._loginPassword
           End Get
           Set(ByVal value As String)
               ' Same null-aware string test as Address; moving between String.Empty and Nothing
               ' raises PropertyChanged.
               If ((Me._loginPassword Is Nothing) AndAlso (Not value Is Nothing)) OrElse ((Not value Is Nothing) AndAlso (Not (Me._loginPassword.Equals(value))) OrElse ((value Is Nothing) AndAlso (Not Me._loginPassword Is Nothing))) Then
                   Me._loginPassword = value
                   Me._items = Nothing
                   Me.OnPropertyChanged("LoginPassword")
               End If
           End Set
       End Property

       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _active As Boolean
       Public Overridable Property Active() As Boolean
           Get
               Return Me._active
           End Get
           Set(ByVal value As Boolean)
               ' A boxed Boolean is never Nothing, so this fires only when the flag actually
               ' flips.
               If ((CObj(Me._active) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._active.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._active) Is Nothing))) Then
                   Me._active = value
                   Me._items = Nothing
                   Me.OnPropertyChanged("Active")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Port defaults to 0 with the default constructor but to Int32.MinValue in the reader,
       ''' dictionary and Empty paths.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _port As Int32
       Public Overridable Property Port() As Int32
           Get
               Return Me._port
           End Get
           Set(ByVal value As Int32)
               If ((CObj(Me._port) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._port.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._port) Is Nothing))) Then
                   Me._port = value
                   Me._items = Nothing
                   Me.OnPropertyChanged("Port")
               End If
           End Set
       End Property

       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _fileName As String
       Public Overridable Property FileName() As String
           Get
               Return Me._fileName
           End Get
           Set(ByVal value As String)
               ' Same null-aware string test as Address.
               If ((Me._fileName Is Nothing) AndAlso (Not value Is Nothing)) OrElse ((Not value Is Nothing) AndAlso (Not (Me._fileName.Equals(value))) OrElse ((value Is Nothing) AndAlso (Not Me._fileName Is Nothing))) Then
                   Me._fileName = value
                   Me._items = Nothing
                   Me.OnPropertyChanged("FileName")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Int16 field; the reader, dictionary and Empty paths use Int16.MinValue (-32768) as the
       ''' fallback.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _ediMapping As Int16
       Public Overridable Property EdiMapping() As Int16
           Get
               Return Me._ediMapping
           End Get
           Set(ByVal value As Int16)
               If ((CObj(Me._ediMapping) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._ediMapping.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._ediMapping) Is Nothing))) Then
                   Me._ediMapping = value
                   Me._items = Nothing
                   Me.OnPropertyChanged("EdiMapping")
               End If
           End Set
       End Property

       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _ediMessageReferenceNo As Int64
       Public Overridable Property EdiMessageReferenceNo() As Int64
           Get
               Return Me._ediMessageReferenceNo
           End Get
           Set(ByVal value As Int64)
               If ((CObj(Me._ediMessageReferenceNo) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._ediMessageReferenceNo.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._ediMessageReferenceNo) Is Nothing))) Then
                   Me._ediMessageReferenceNo = value
                   Me._items = Nothing
                   Me.OnPropertyChanged("EdiMessageReferenceNo")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Unlike the other numeric fields, its fallback in every path is 0 rather than a MinValue
       ''' sentinel, so a missing value cannot be told apart from a stored 0.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _ediItemTypeCode As Byte
       Public Overridable Property EdiItemTypeCode() As Byte
           Get
               Return Me._ediItemTypeCode
           End Get
           Set(ByVal value As Byte)
               If ((CObj(Me._ediItemTypeCode) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._ediItemTypeCode.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._ediItemTypeCode) Is Nothing))) Then
                   Me._ediItemTypeCode = value
                   Me._items = Nothing
                   Me.OnPropertyChanged("EdiItemTypeCode")
               End If
           End Set
       End Property

       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _ediAcknowledgementRequired As Boolean
       Public Overridable Property EdiAcknowledgementRequired() As Boolean
           Get
               Return Me._ediAcknowledgementRequired
           End Get
           Set(ByVal value As Boolean)
               ' As with Active, the change test reduces to whether the flag flips.
               If ((CObj(Me._ediAcknowledgementRequired) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._ediAcknowledgementRequired.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._ediAcknowledgementRequired) Is Nothing))) Then
                   Me._ediAcknowledgementRequired = value
                   Me._items = Nothing
                   Me.OnPropertyChanged("EdiAcknowledgementRequired")
               End If
           End Set
       End Property

       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _ediIncludePRI As Boolean
       Public Overridable Property EdiIncludePRI() As Boolean
           Get
               Return Me._ediIncludePRI
           End Get
           Set(ByVal value As Boolean)
               If ((CObj(Me._ediIncludePRI) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._ediIncludePRI.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._ediIncludePRI) Is Nothing))) Then
                   Me._ediIncludePRI = value
                   Me._items = Nothing
                   Me.OnPropertyChanged("EdiIncludePRI")
               End If
           End Set
       End Property

#End Region

#Region " Constructors "

       ''' <summary>
       ''' Default constructor for <see cref="VendorDistributionMethod" /> object.
       ''' </summary>
       ''' <remarks>Creates a <see cref="VendorDistributionMethod" /> object.</remarks>
       Public Sub New()
           ' Leaves every field at its type default (0, False, and Nothing for strings), not the
           ' sentinels held by Empty.
           MyBase.New()
       End Sub

       ''' <summary>
       ''' Overloaded constructor for <see cref="VendorDistributionMethod" /> object.
       ''' </summary>
       Public Sub New(ByVal vendorDistributionMethodID As System.Int64, ByVal vendorID As System.Int64, ByVal vendorDistributionType As System.Int32, ByVal address As System.String, ByVal loginUsername As System.String, ByVal loginPassword As System.String, ByVal active As System.Boolean, ByVal port As System.Int32, ByVal fileName As System.String, ByVal ediMapping As System.Int16, ByVal ediMessageReferenceNo As System.Int64, ByVal ediItemTypeCode As System.Byte, ByVal ediAcknowledgementRequired As System.Boolean, ByVal ediIncludePRI As System.Boolean)
           ' Assigns the fields directly, bypassing the setters, so no PropertyChanged is raised
           ' during construction and _items stays Nothing.
           MyBase.New()
           Me._vendorDistributionMethodID = vendorDistributionMethodID
           Me._vendorID = vendorID
           Me._vendorDistributionType = vendorDistributionType
           Me._address = address
           Me._loginUsername = loginUsername
           Me._loginPassword = loginPassword
           Me._active = active
           Me._port = port
           Me._fileName = fileName
           Me._ediMapping = ediMapping
           Me._ediMessageReferenceNo = ediMessageReferenceNo
           Me._ediItemTypeCode = ediItemTypeCode
           Me._ediAcknowledgementRequired = ediAcknowledgementRequired
           Me._ediIncludePRI = ediIncludePRI
       End Sub

       ''' <summary>
       ''' Creates a <see cref="VendorDistributionMethod" /> object from a <see cref="System.Data.IDataReader" />.
       ''' </summary>
       ''' <param name="reader">The <see cref="System.Data.IDataReader" />.</param>
       Public Sub New(ByVal reader As System.Data.IDataReader)
           ' Single-row convenience overload: it closes the reader after reading the current row.
           Me.New(reader, True)
       End Sub

       ''' <summary>
       ''' Creates a <see cref="VendorDistributionMethod" /> object from a <see cref="System.Data.IDataReader" />.
       ''' </summary>
       ''' <param name="reader">The <see cref="System.Data.IDataReader" />.</param>
       ''' <param name="closeAfterRead"></param>
       Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
           ' Reads the current row without calling Read, so the caller must already have
           ' positioned the reader. The third argument is the fallback given to DataHelper; for
           ' the numeric fields it matches what Empty holds.
           Me._vendorDistributionMethodID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "VendorDistributionMethodID", Int64.MinValue)
           Me._vendorID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "VendorID", Int64.MinValue)
           Me._vendorDistributionType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "VendorDistributionType", Int32.MinValue)
           ' String columns fall back to Nothing here but to String.Empty in the dictionary
           ' constructor and in Empty, so a check for a missing Address must handle both.
           Me._address = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Address", Nothing)
           Me._loginUsername = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "LoginUsername", Nothing)
           Me._loginPassword = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "LoginPassword", Nothing)
           Me._active = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Active", False)
           Me._port = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Port", Int32.MinValue)
           Me._fileName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "FileName", Nothing)
           Me._ediMapping = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "EdiMapping", System.Int16.MinValue)
           Me._ediMessageReferenceNo = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "EdiMessageReferenceNo", Int64.MinValue)
           ' CType makes the fallback argument a Byte rather than an Integer literal, matching the
           ' field's type.
           Me._ediItemTypeCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "EdiItemTypeCode", CType(0, Byte))
           Me._ediAcknowledgementRequired = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "EdiAcknowledgementRequired", False)
           Me._ediIncludePRI = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "EdiIncludePRI", False)

           ' VendorDistributionMethodList passes False here so that one reader can yield many
           ' rows.
           If closeAfterRead = True Then
               reader.Close()
           End If
       End Sub

       ''' <summary>
       ''' Create a <see cref="VendorDistributionMethod" /> object from a <see cref="System.Collections.IDictionary" />.
       ''' </summary>
       ''' <param name="dictionary">The <see cref="System.Collections.IDictionary" />.</param>
       Public Sub New(ByVal dictionary As System.Collections.IDictionary)
           ' Keys match the names Items uses, so an Items dictionary can be fed back in. Absent
           ' keys take the listed fallbacks.
           Me._vendorDistributionMethodID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "VendorDistributionMethodID", Int64.MinValue)
           Me._vendorID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "VendorID", Int64.MinValue)
           Me._vendorDistributionType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "VendorDistributionType", Int32.MinValue)
           ' Falls back to String.Empty, whereas the reader constructor falls back to Nothing.
           Me._address = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Address", String.Empty)
           Me._loginUsername = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LoginUsername", String.Empty)
           Me._loginPassword = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LoginPassword", String.Empty)
           Me._active = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Active", False)
           Me._port = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Port", Int32.MinValue)
           Me._fileName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "FileName", String.Empty)
           Me._ediMapping = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EdiMapping", System.Int16.MinValue)
           Me._ediMessageReferenceNo = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EdiMessageReferenceNo", Int64.MinValue)
           Me._ediItemTypeCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EdiItemTypeCode", CType(0, Byte))
           Me._ediAcknowledgementRequired = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EdiAcknowledgementRequired", False)
           Me._ediIncludePRI = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EdiIncludePRI", False)
       End Sub

       ''' <summary>
       ''' Copy constructor for <see cref="VendorDistributionMethod" /> object.
       ''' </summary>
       ''' <param name="source">Source element to be coppied for <see cref="VendorDistributionMethod" /> object.</param>
       Public Sub New(ByVal source As Brinofen.BusinessObjects.VendorDistributionMethod)
           ' Goes through the public setters, so on the new object each value that differs from
           ' its type default raises PropertyChanged and clears _items. Values equal to the
           ' default, such as Active False or EdiItemTypeCode 0, raise nothing.
           Me.VendorDistributionMethodID = source.VendorDistributionMethodID
           Me.VendorID = source.VendorID
           Me.VendorDistributionType = source.VendorDistributionType
           Me.Address = source.Address
           Me.LoginUsername = source.LoginUsername
           Me.LoginPassword = source.LoginPassword
           Me.Active = source.Active
           Me.Port = source.Port
           Me.FileName = source.FileName
           Me.EdiMapping = source.EdiMapping
           Me.EdiMessageReferenceNo = source.EdiMessageReferenceNo
           Me.EdiItemTypeCode = source.EdiItemTypeCode
           Me.EdiAcknowledgementRequired = source.EdiAcknowledgementRequired
           Me.EdiIncludePRI = source.EdiIncludePRI
       End Sub

#End Region

#Region " Public Properties "

       Private _items As Dictionary(Of String, Object)
       <System.Xml.Serialization.XmlIgnore()> _
       Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
           Get
               ' Built on first access and reused until any setter clears _items. Callers get the
               ' cached dictionary itself, so changes they make to it remain until the next
               ' property change.
               If _items Is Nothing Then
                   _items = New Dictionary(Of String, Object)
                   _items.Add("VendorDistributionMethodID", _vendorDistributionMethodID)
                   _items.Add("VendorID", _vendorID)
                   _items.Add("VendorDistributionType", _vendorDistributionType)
                   ' Strings are added as stored, so a Nothing Address appears as a Nothing value
                   ' under its key rather than being left out.
                   _items.Add("Address", _address)
                   _items.Add("LoginUsername", _loginUsername)
                   _items.Add("LoginPassword", _loginPassword)
                   _items.Add("Active", _active)
                   _items.Add("Port", _port)
                   _items.Add("FileName", _fileName)
                   _items.Add("EdiMapping", _ediMapping)
                   _items.Add("EdiMessageReferenceNo", _ediMessageReferenceNo)
                   _items.Add("EdiItemTypeCode", _ediItemTypeCode)
                   _items.Add("EdiAcknowledgementRequired", _ediAcknowledgementRequired)
                   _items.Add("EdiIncludePRI", _ediIncludePRI)
               End If

               Return _items
           End Get
       End Property

       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private Shared _empty As VendorDistributionMethod

       Public Shared ReadOnly Property Empty() As VendorDistributionMethod
           Get
               ' Created once and kept in a shared field, so every caller receives the same
               ' object. Assigning to its properties changes it for all later callers.
               If _empty Is Nothing Then
                   Dim emptyInstance As New VendorDistributionMethod
                   With emptyInstance
                       ' Assigned through the setters. Each sentinel differs from the fresh
                       ' object's default except Active, EdiItemTypeCode and the two EDI flags, so
                       ' only those four raise no change event.
                       .VendorDistributionMethodID = Int64.MinValue
                       .VendorID = Int64.MinValue
                       .VendorDistributionType = Int32.MinValue
                       .Address = String.Empty
                       .LoginUsername = String.Empty
                       .LoginPassword = String.Empty
                       .Active = False
                       .Port = Int32.MinValue
                       .FileName = String.Empty
                       .EdiMapping = Int16.MinValue
                       .EdiMessageReferenceNo = Int64.MinValue
                       .EdiItemTypeCode = CType(0, Byte)
                       .EdiAcknowledgementRequired = False
                       .EdiIncludePRI = False
                   End With
                   _empty = emptyInstance
               End If

               Return _empty
           End Get
       End Property
#End Region

#Region " Shared Functions "

       ''' <summary>
       ''' Builds a new collection on every call by reflecting over the class in a fixed order, one
       ''' entry for each of the fourteen properties. Type.GetProperty returns Nothing for a name
       ''' with no matching public property, so a renamed property must be renamed in its string
       ''' here too.
       ''' </summary>
       Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
           Dim results As New RENVATEC.Utilities.PropertyInfoCollection
           Dim objectType As Type = GetType(VendorDistributionMethod)

           results.Add(objectType.GetProperty("VendorDistributionMethodID"))
           results.Add(objectType.GetProperty("VendorID"))
           results.Add(objectType.GetProperty("VendorDistributionType"))
           results.Add(objectType.GetProperty("Address"))
           results.Add(objectType.GetProperty("LoginUsername"))
           results.Add(objectType.GetProperty("LoginPassword"))
           results.Add(objectType.GetProperty("Active"))
           results.Add(objectType.GetProperty("Port"))
           results.Add(objectType.GetProperty("FileName"))
           results.Add(objectType.GetProperty("EdiMapping"))
           results.Add(objectType.GetProperty("EdiMessageReferenceNo"))
           results.Add(objectType.GetProperty("EdiItemTypeCode"))
           results.Add(objectType.GetProperty("EdiAcknowledgementRequired"))
           results.Add(objectType.GetProperty("EdiIncludePRI"))

           Return results
       End Function

       ''' <summary>
       ''' Returns the same collection as PropertyInformation. CreateReader in the list class calls
       ''' this one, so the set of properties a list-backed reader gets is decided here.
       ''' </summary>
       Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
           Return PropertyInformation()
       End Function

#End Region

End Class

   ''' <summary>
   ''' A list of VendorDistributionMethod that can fill itself from a data reader, turn itself back
   ''' into a reader, and deep-copy its elements.
   ''' </summary>
   <Serializable()> _
   Public Class VendorDistributionMethodList
       Inherits List(Of VendorDistributionMethod)

#Region "Constructors"

       ''' <summary>
       ''' Default constructor.
       ''' </summary>
       Public Sub New()
           MyBase.New()
       End Sub

       ''' <summary>
       ''' Overloaded constructor. Creates a collection from an existing collection.
       ''' </summary>
       ''' <param name="collection">This collection containing items to be added to the new list.</param>
       Public Sub New(ByVal collection As IEnumerable(Of VendorDistributionMethod))
           ' Copies references from the given sequence; the elements are not cloned, which is what
           ' Copy is for.
           MyBase.New(collection)
       End Sub

       ''' <summary>
       ''' Overloaded constructor. Creates a collection from an <see cref="IDataReader" />.
       ''' </summary>
       ''' <param name="reader">An <see cref="IDataReader" /> that contains serialized Instances of this class.</param>
       Public Sub New(ByVal reader As System.Data.IDataReader)
           ' Closes the reader after the last row has been read.
           Me.New(reader, True)
       End Sub

       ''' <summary>
       ''' Overloaded constructor. Creates a collection from an <see cref="IDataReader" />.
       ''' </summary>
       ''' <param name="reader">An <see cref="IDataReader" /> that contains serialized Instances of this class.</param>
       ''' <param name="closeAfterRead"></param>
       Public Sub New(ByVal reader As System.Data.IDataReader, _
                      ByVal closeAfterRead As Boolean)
           ' Try/Finally runs the close even if building a row throws. With closeAfterRead False,
           ' the caller keeps the reader and must close it.
           Try
               While reader.Read()
                   ' Each row is built with closeAfterRead False, so the item constructor never
                   ' closes the reader mid-loop. A five-row result yields five items.
                   MyBase.Add(New VendorDistributionMethod(reader, False))
               End While
           Finally
               ' The IsClosed check skips Close when the reader is already closed.
               If reader.IsClosed = False Then
                   If closeAfterRead = True Then
                       reader.Close()
                   End If
               End If
           End Try
       End Sub
#End Region
       ''' <summary>
       ''' Used to convert an instance of <see cref="VendorDistributionMethodList" /> to a List.
       ''' </summary>
       ''' <returns>List containing the converted instance.</returns>
       Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
           ' Copies the references into a list typed by the base class. Both lists point at the
           ' same objects.
           Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
       End Function

       ''' <summary>
       ''' Used to create an instance of <see cref="MxBusinessObjectDataReader(Of VendorDistributionMethod)" /> to a List.
       ''' </summary>
       ''' <returns>List containing the converted instance.</returns>
       Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorDistributionMethod)
           ' Passes this list itself, along with the property collection from
           ' ReaderPropertyInformation, to MxBusinessObjectDataReader.
           Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorDistributionMethod)(Me, VendorDistributionMethod.ReaderPropertyInformation)
       End Function

       ''' <summary>
       ''' Copy Method for <see cref="VendorDistributionMethodList" />.
       ''' </summary>
       ''' <returns>Element By element copy for <see cref="VendorDistributionMethodList" />.</returns>
       Public Function Copy() As VendorDistributionMethodList
           ' Each element goes through the copy constructor, so the result holds new objects.
           ' Changing Port on a copied element leaves the original untouched.
           Dim results As New VendorDistributionMethodList
           For Each element As VendorDistributionMethod In Me
               results.Add(New VendorDistributionMethod(element))
           Next
           Return results
       End Function
   End Class
