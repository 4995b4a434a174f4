''' <summary>
''' Holds one customer's loyalty scheme summary: the customer and scheme IDs, the scheme and level
''' names, and a quantity balance. Instances are filled from explicit values, a data reader row, a
''' dictionary or another instance. The constructors write the fields directly. The property setters
''' raise OnPropertyChanged and drop the cached Items dictionary, but only when the value really
''' changes. Key exposes the customer ID to CustomerSchemeHeaderCollection, and PropertyInformation
''' fixes the property list that the collections hand to CreateReader. Empty is a shared sentinel
''' whose numeric values match the MinValue fallbacks passed when reading.
''' </summary>
<Serializable()> _
Public Class CustomerSchemeHeader
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Declarations "
    Private _customerInformationID As Long

    Private _newLoyaltySchemeID As Long

    Private _schemeName As String

    Private _schemeLevelName As String

    ''' <summary>
    ''' Double.MinValue in this field marks no value rather than a real balance, as set by Empty and
    ''' by the reader and dictionary fallbacks.
    ''' </summary>
    Private _quantityBalance As Double

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Leaves every field at its type default (0 or Nothing), not at the MinValue markers Empty
    ''' uses, so a New() instance does not hold the same values as Empty.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal customerInformationID As Long, ByVal newLoyaltySchemeID As Long, ByVal schemeName As String, ByVal schemeLevelName As String, ByVal quantityBalance As Double)
        Me._customerInformationID = customerInformationID
        Me._newLoyaltySchemeID = newLoyaltySchemeID
        Me._schemeName = schemeName
        Me._schemeLevelName = schemeLevelName
        Me._quantityBalance = quantityBalance
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the current row and never calls Read, so the caller must already have advanced
    ''' the reader. The numeric columns get MinValue as fallbacks and the two names get Nothing. The
    ''' list and collection loaders pass False so the reader stays open for the next row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me._customerInformationID = Renvatec.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "CustomerInformationID", Long.MinValue)
        Me._newLoyaltySchemeID = Renvatec.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "NewLoyaltySchemeID", Long.MinValue)
        Me._schemeName = Renvatec.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SchemeName", Nothing)
        Me._schemeLevelName = Renvatec.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SchemeLevelName", Nothing)
        Me._quantityBalance = Renvatec.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "QuantityBalance", Double.MinValue)

        If closeAfterRead = True Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same mapping as the reader constructor, except that the two names fall back to
    ''' String.Empty instead of Nothing, so a missing name looks different depending on the source.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._customerInformationID = Renvatec.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "CustomerInformationID", Long.MinValue)
        Me._newLoyaltySchemeID = Renvatec.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "NewLoyaltySchemeID", Long.MinValue)
        Me._schemeName = Renvatec.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SchemeName", String.Empty)
        Me._schemeLevelName = Renvatec.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SchemeLevelName", String.Empty)
        Me._quantityBalance = Renvatec.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "QuantityBalance", Double.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the property setters, so a notification is raised for each value that differs
    ''' from the new instance's defaults; for example, a source with CustomerInformationID 0 raises
    ''' none for that property.
    ''' </summary>
    Public Sub New(ByVal source As CustomerSchemeHeader)
        Me.CustomerInformationID = source.CustomerInformationID
        Me.NewLoyaltySchemeID = source.NewLoyaltySchemeID
        Me.SchemeName = source.SchemeName
        Me.SchemeLevelName = source.SchemeLevelName
        Me.QuantityBalance = source.QuantityBalance

    End Sub


#End Region

#Region " Public Properties "


    Public Overridable Property CustomerInformationID() As Long
        Get
            Return Me._customerInformationID
        End Get
        Set(ByVal value As Long)
            If Me._customerInformationID <> value Then
                Me._customerInformationID = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerInformationID")
            End If
        End Set
    End Property


    Public Overridable Property NewLoyaltySchemeID() As Long
        Get
            Return Me._newLoyaltySchemeID
        End Get
        Set(ByVal value As Long)
            If Me._newLoyaltySchemeID <> value Then
                Me._newLoyaltySchemeID = value
                Me._items = Nothing
                Me.OnPropertyChanged("NewLoyaltySchemeID")
            End If
        End Set
    End Property


    Public Overridable Property SchemeName() As String
        Get
            Return Me._schemeName
        End Get
        Set(ByVal value As String)
            ' Counts a change in three cases: Nothing to a value, a value to a different value, or
            ' a value to Nothing. The first clause short-circuits the Nothing-to-value case, so
            ' Equals is only called when _schemeName is set. Equals is ordinal and case-sensitive,
            ' so changing Gold to gold counts as a change.
            If (Me._schemeName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._schemeName.Equals(value)) OrElse (value Is Nothing AndAlso Me._schemeName IsNot Nothing) Then
                Me._schemeName = value
                Me._items = Nothing
                Me.OnPropertyChanged("SchemeName")
            End If
        End Set
    End Property


    Public Overridable Property SchemeLevelName() As String
        Get
            Return Me._schemeLevelName
        End Get
        Set(ByVal value As String)
            ' Uses the same null-aware test as SchemeName: Equals runs only when the stored name
            ' is not Nothing, and Nothing over Nothing is no change.
            If (Me._schemeLevelName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._schemeLevelName.Equals(value)) OrElse (value Is Nothing AndAlso Me._schemeLevelName IsNot Nothing) Then
                Me._schemeLevelName = value
                Me._items = Nothing
                Me.OnPropertyChanged("SchemeLevelName")
            End If
        End Set
    End Property


    Public Overridable Property QuantityBalance() As Double
        Get
            Return Me._quantityBalance
        End Get
        Set(ByVal value As Double)
            ' Uses Double.Equals rather than <> so that setting NaN over NaN counts as unchanged;
            ' with <>, that case would raise OnPropertyChanged on every set.
            If Not Me._quantityBalance.Equals(value) Then
                Me._quantityBalance = value
                Me._items = Nothing
                Me.OnPropertyChanged("QuantityBalance")
            End If
        End Set
    End Property


#End Region

#Region " Items "
    ''' <summary>
    ''' Holds a lazily built snapshot of the field values; every setter that changes a value resets
    ''' it to Nothing, so the next read of Items rebuilds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    <Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Keys are the property names, and the numeric values are boxed copies, so editing the
            ' returned dictionary does not change the fields.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("CustomerInformationID", Me._customerInformationID)
                Me._items.Add("NewLoyaltySchemeID", Me._newLoyaltySchemeID)
                Me._items.Add("SchemeName", Me._schemeName)
                Me._items.Add("SchemeLevelName", Me._schemeLevelName)
                Me._items.Add("QuantityBalance", Me._quantityBalance)
            End If
            Return Me._items
        End Get
    End Property
#End Region

#Region " Empty "
    Private Shared _empty As CustomerSchemeHeader
    Public Shared ReadOnly Property Empty() As CustomerSchemeHeader
        Get
            ' Built once on first access and shared afterwards; its properties stay settable, so a
            ' change made through Empty is seen by every later caller.
            If CustomerSchemeHeader._empty Is Nothing Then
                CustomerSchemeHeader._empty = New CustomerSchemeHeader()
                With CustomerSchemeHeader._empty
                    .CustomerInformationID = Long.MinValue
                    .NewLoyaltySchemeID = Long.MinValue
                    .SchemeName = String.Empty
                    .SchemeLevelName = String.Empty
                    .QuantityBalance = Double.MinValue
                End With
            End If
            Return CustomerSchemeHeader._empty
        End Get
    End Property
#End Region

#Region " PropertyInformation "
    ''' <summary>
    ''' Returns all the properties - the order may change with this, so use it with care!
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Shadows Function PropertyInformation() As Renvatec.Utilities.PropertyInfoCollection
        ' GetProperty matches public properties by exact name and returns Nothing for an unknown
        ' one, so renaming a property without updating its string here adds Nothing to the result.
        Dim result As New Renvatec.Utilities.PropertyInfoCollection()
        With GetType(CustomerSchemeHeader)
            result.Add(.GetProperty("CustomerInformationID"))
            result.Add(.GetProperty("NewLoyaltySchemeID"))
            result.Add(.GetProperty("SchemeName"))
            result.Add(.GetProperty("SchemeLevelName"))
            result.Add(.GetProperty("QuantityBalance"))
        End With
        Return result
    End Function

    ''' <summary>
    ''' Same thing as the property informaiton for now, but may differ later on.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Shadows Function ReaderPropertyInformation() As Renvatec.Utilities.PropertyInfoCollection
        ' Delegates so that CreateReader on both CustomerSchemeHeaderCollection and
        ' CustomerSchemeHeaderList sees the same properties in the same order.
        Return CustomerSchemeHeader.PropertyInformation()
    End Function
#End Region

#Region "Key"
    ''' <summary>
    ''' Serves as the lookup key in CustomerSchemeHeaderCollection, so that collection holds at most
    ''' one header per customer even when NewLoyaltySchemeID differs. Adding a second header throws,
    ''' while AddRange skips it. KeyedCollection files an item under its key when the item is added,
    ''' so changing CustomerInformationID afterwards leaves the item under the old value.
    ''' </summary>
    Public ReadOnly Property Key() As Long
        Get
            Return Me.CustomerInformationID
        End Get
    End Property
#End Region

End Class
