''' <summary>
''' Carries one sales item's unit price and tax for one entity, identified together by EntityId and
''' SalesItemId. The constructors fill the fields directly from values, a reader row or a
''' dictionary. The setters raise OnPropertyChanged and drop the cached Items dictionary only when a
''' value actually changes. Key joins the two IDs into one string so that
''' EntitySalesItemPollingInfoCollection can look items up by the pair. PropertyInformation fixes
''' the property list that CreateReader uses.
''' </summary>
<Serializable()> _
Public Class EntitySalesItemPollingInfo
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Declarations "
    Private _entityId As Long

    Private _salesItemId As Long

    Private _salesUnitPrice As Decimal

    Private _tax As Double

#End Region

#Region " Public Properties "

    Public Overridable Property EntityId() As Long
        Get
            Return Me._entityId
        End Get
        Set(ByVal value As Long)
            If Me._entityId <> value Then
                Me._entityId = value
                Me._items = Nothing
                Me.OnPropertyChanged("EntityId")
            End If
        End Set
    End Property


    Public Overridable Property SalesItemId() As Long
        Get
            Return Me._salesItemId
        End Get
        Set(ByVal value As Long)
            If Me._salesItemId <> value Then
                Me._salesItemId = value
                Me._items = Nothing
                Me.OnPropertyChanged("SalesItemId")
            End If
        End Set
    End Property


    Public Overridable Property SalesUnitPrice() As Decimal
        Get
            Return Me._salesUnitPrice
        End Get
        Set(ByVal value As Decimal)
            ' Decimal comparison is by value, so 1.0 and 1.00 count as equal and raise no
            ' notification, even though the stored scale stays the old one.
            If Me._salesUnitPrice <> value Then
                Me._salesUnitPrice = value
                Me._items = Nothing
                Me.OnPropertyChanged("SalesUnitPrice")
            End If
        End Set
    End Property


    Public Overridable Property Tax() As Double
        Get
            Return Me._tax
        End Get
        Set(ByVal value As Double)
            ' Double.Equals, unlike <>, treats NaN as equal to NaN, so setting NaN repeatedly
            ' raises only the first notification.
            If Not Me._tax.Equals(value) Then
                Me._tax = value
                Me._items = Nothing
                Me.OnPropertyChanged("Tax")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no notification is raised, and Items, still Nothing, is
    ''' built on its first read.
    ''' </summary>
    Public Sub New(ByVal entityId As Long, ByVal salesItemId As Long, ByVal salesUnitPrice As Decimal, ByVal tax As Double)
        Me._entityId = entityId
        Me._salesItemId = salesItemId
        Me._salesUnitPrice = salesUnitPrice
        Me._tax = tax
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the current row without calling Read, passing each type's MinValue as the
    ''' fallback to match Empty. The reader is closed afterwards only when closeAfterRead is True;
    ''' the collection loader passes False to avoid this.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me._entityId = Renvatec.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityId", Long.MinValue)
        Me._salesItemId = Renvatec.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SalesItemId", Long.MinValue)
        Me._salesUnitPrice = Renvatec.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "SalesUnitPrice", Decimal.MinValue)
        Me._tax = Renvatec.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Tax", Double.MinValue)

        If closeAfterRead = True Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same names and MinValue fallbacks as the reader constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._entityId = Renvatec.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", Long.MinValue)
        Me._salesItemId = Renvatec.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemId", Long.MinValue)
        Me._salesUnitPrice = Renvatec.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitPrice", Decimal.MinValue)
        Me._tax = Renvatec.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Tax", Double.MinValue)
    End Sub
#End Region

#Region " Items "
    Private _items As Dictionary(Of String, Object)

    <Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt after any value change, because each setter resets _items. The values are
            ' boxed copies, so changing the dictionary does not alter the fields.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("EntityId", Me._entityId)
                Me._items.Add("SalesItemId", Me._salesItemId)
                Me._items.Add("SalesUnitPrice", Me._salesUnitPrice)
                Me._items.Add("Tax", Me._tax)
            End If
            Return Me._items
        End Get
    End Property
#End Region

#Region " Empty "
    Private Shared _empty As EntitySalesItemPollingInfo
    Public Shared ReadOnly Property Empty() As EntitySalesItemPollingInfo
        Get
            ' Created on first access and shared afterwards. Its values are assigned through the
            ' setters, so the MinValue markers replace the 0 defaults and each assignment raises a
            ' notification on this one instance.
            If EntitySalesItemPollingInfo._empty Is Nothing Then
                EntitySalesItemPollingInfo._empty = New EntitySalesItemPollingInfo()
                With EntitySalesItemPollingInfo._empty
                    .EntityId = Long.MinValue
                    .SalesItemId = Long.MinValue
                    .SalesUnitPrice = Decimal.MinValue
                    .Tax = Double.MinValue
                End With
            End If
            Return EntitySalesItemPollingInfo._empty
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
        ' GetProperty matches by exact name and returns Nothing when no public property has that
        ' name, so a rename must be mirrored in these strings.
        Dim result As New Renvatec.Utilities.PropertyInfoCollection()
        With GetType(EntitySalesItemPollingInfo)
            result.Add(.GetProperty("EntityId"))
            result.Add(.GetProperty("SalesItemId"))
            result.Add(.GetProperty("SalesUnitPrice"))
            result.Add(.GetProperty("Tax"))
        End With
        Return result
    End Function

    ''' <summary>
    ''' Same thing as the property informaiton for now, but may differ later on.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Shadows Function ReaderPropertyInformation() As Renvatec.Utilities.PropertyInfoCollection
        ' Delegates so that EntitySalesItemPollingInfoCollection.CreateReader sees the same
        ' properties in the same order.
        Return EntitySalesItemPollingInfo.PropertyInformation()
    End Function
#End Region

#Region "Key"
    Public ReadOnly Property Key() As String
        Get
            ' Prefixes each ID with a bar: EntityId 12 and SalesItemId 345 give |12|345. The
            ' separator keeps apart pairs that plain concatenation would merge, so 1 and 23 give
            ' |1|23 while 12 and 3 give |12|3. The key is rebuilt on every call, and changing
            ' either ID after the item joins the collection leaves it filed under the old key.
            Dim result As New System.Text.StringBuilder()
            result.AppendFormat("|{0}", Me.EntityId)
            result.AppendFormat("|{0}", Me.SalesItemId)
            Return result.ToString()
        End Get
    End Property
#End Region

End Class
