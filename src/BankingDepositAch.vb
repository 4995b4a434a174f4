Imports System.Xml.Serialization

Imports Brinofen.Common.Domain
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <remarks>Created from XSLT template</remarks>
<Serializable()> Public Class BankingDepositAch
   Inherits EntityBase

#Region "Fields"

   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bankingId As Long
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorDescription As String
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorAmount As Decimal

   Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

   Public Overridable Property BankingId() As Long
      Get
         Return _bankingId
      End Get
      Set(ByVal value As Long)
         ' A boxed Long is never Nothing, so only the Equals test decides. Setting the same
         ' number raises no PropertyChanged and keeps the cache.
         If (CObj(_bankingId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _bankingId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_bankingId) IsNot Nothing) Then
            _bankingId = value
            _items = Nothing
            OnPropertyChanged("BankingId")
         End If
      End Set
   End Property

   Public Overridable Property VendorDescription() As String
      Get
         Return _vendorDescription
      End Get
      Set(ByVal value As String)
         If (_vendorDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorDescription.Equals(value)) OrElse (value Is Nothing AndAlso _vendorDescription IsNot Nothing) Then
            _vendorDescription = value
            _items = Nothing
            OnPropertyChanged("VendorDescription")
         End If
      End Set
   End Property

   Public Overridable Property VendorAmount() As Decimal
      Get
         Return _vendorAmount
      End Get
      Set(ByVal value As Decimal)
         ' Decimal.Equals compares numeric value and ignores scale. Setting 1.00 over 1.0
         ' counts as no change, so the stored value keeps its old scale and no notification is
         ' raised.
         If (CObj(_vendorAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorAmount) IsNot Nothing) Then
            _vendorAmount = value
            _items = Nothing
            OnPropertyChanged("VendorAmount")
         End If
      End Set
   End Property

#End Region

#Region "Constructors"

   ''' <summary>
   ''' Creates a new instance of BankingDepositAch.
   ''' </summary>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New()
      MyBase.New()
   End Sub

   ''' <summary>
   ''' Creates a new instance of BankingDepositAch.
   ''' </summary>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New( _
   ByVal bankingId As Long, _
   ByVal vendorDescription As String, _
   ByVal vendorAmount As Decimal _
   )
      MyBase.New()
      ' Fields are assigned directly, so this constructor raises no PropertyChanged.
      _bankingId = bankingId
      _vendorDescription = vendorDescription
      _vendorAmount = vendorAmount
   End Sub

   ''' <summary>
   ''' Creates a new instance of BankingDepositAch.
   ''' </summary>
   ''' <param name="reader">The IDataReader containing the values</param>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
   End Sub

   ''' <summary>
   ''' Creates a new instance of BankingDepositAch.
   ''' </summary>
   ''' <param name="reader">The IDataReader containing the values</param>
   ''' <param name="closeAfterRead">Whether to close the IDataReader after loading the object.</param>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      MyBase.New()

      ' A missing BankingId becomes 0, a missing VendorDescription becomes Nothing, and a
      ' missing VendorAmount becomes Decimal.MinValue. These are the same values that Empty
      ' holds. Only the current row is read.
      _bankingId = DataHelper.TryGetValueFromReader(Of Long)(reader, "BankingId", 0)
      _vendorDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorDescription", Nothing)
      _vendorAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "VendorAmount", Decimal.MinValue)

      If closeAfterRead Then
         ' With True the reader is closed after this single row, so list loaders pass False.
         reader.Close()
      End If
   End Sub

   ''' <summary>
   ''' Creates a new instance of BankingDepositAch.
   ''' </summary>
   ''' <param name="dictionary">The IDictionary containing the values</param>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New(ByVal dictionary As IDictionary)
      MyBase.New()

      ' The dictionary form uses the same missing-value defaults as the reader form.
      _bankingId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "BankingId", 0)
      _vendorDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorDescription", Nothing)
      _vendorAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "VendorAmount", Decimal.MinValue)
   End Sub

   ''' <summary>
   ''' Creates a new instance of BankingDepositAch.
   ''' </summary>
   ''' <param name="source">An instance of BankingDepositAch</param>
   ''' <remarks>This is primarily used to create read-only business objects, but can be used for any general purpose copy constructor.</remarks>
   Public Sub New(ByVal source As BankingDepositAch)
      MyBase.New()
      ' Values are copied through the setters, so source must not be Nothing. PropertyChanged
      ' is raised only for values that differ from a new instance's defaults of 0, Nothing and
      ' 0D. For example, a source VendorAmount of Decimal.MinValue raises it, while a BankingId
      ' of 0 does not.
      Me.BankingId = source.BankingId
      Me.VendorDescription = source.VendorDescription
      Me.VendorAmount = source.VendorAmount
   End Sub
#End Region

#Region "Constructors"

   <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
      Get
         ' Items is built lazily and cached until a setter that changes a value clears it. The
         ' keys match the property names.
         If _items Is Nothing Then
            _items = New Dictionary(Of String, Object)

            _items.Add("BankingId", _bankingId)
            _items.Add("VendorDescription", _vendorDescription)
            _items.Add("VendorAmount", _vendorAmount)

         End If
         Return _items
      End Get
   End Property

   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As BankingDepositAch
   Public Shared ReadOnly Property Empty() As BankingDepositAch
      Get
         ' Every caller shares this one instance, so a change to it is seen through Empty
         ' everywhere. Its VendorAmount is Decimal.MinValue, not the 0D held by a new instance.
         If _empty Is Nothing Then
            Dim emptyInstance As New BankingDepositAch

            With emptyInstance
               .BankingId = 0
               .VendorDescription = Nothing
               .VendorAmount = Decimal.MinValue
            End With
            _empty = emptyInstance

         End If
         Return _empty
      End Get
   End Property

   ''' <summary>
   ''' Gets a PropertyInfoCollection for this object.
   ''' </summary>
   ''' <returns>A PropertyInfoCollection containing the PropertyInfo for each property on this object</returns>
   ''' <remarks>Created from XSLT template</remarks>
   Public Shared Function PropertyInformation() As PropertyInfoCollection
      ' create the collection
      Dim info As New PropertyInfoCollection
      ' get the type
      Dim type As Type = GetType(BankingDepositAch)

      ' This order is the column order passed to the bulk loader.
      info.Add(type.GetProperty("BankingId"))
      info.Add(type.GetProperty("VendorDescription"))
      info.Add(type.GetProperty("VendorAmount"))

      Return info
   End Function

#End Region

#Region "Methods"

   ''' <summary>
   ''' Gets the PropertyInfoCollection used when creating a data reader over this object.
   ''' </summary>
   ''' <returns>A PropertyInfoCollection containing the PropertyInfo for each property on this object</returns> 
   ''' <remarks>Created from XSLT template</remarks>
   Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      ' The reader columns are exactly the PropertyInformation list.
      Return PropertyInformation()
   End Function

#End Region

End Class
