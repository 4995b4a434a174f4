' Holds a gift card scheme record of two nullable integer IDs, a name and an expiry month count,
' filled from explicit values, an IDataReader or an IDictionary. Constructors write fields
' directly, while setters assign only on a real change, clear the cached Items dictionary and call
' OnPropertyChanged with the property name. Items and PropertyInformation expose the same four
' properties by name, and Empty lazily provides one shared instance whose IDs are Nothing.
Imports RENVATEC.Utilities
Namespace GiftCard
<Serializable()> _
Public Class GiftCardScheme
    Inherits Global.Brinofen.Common.Domain.EntityBase

#Region " Private Fields "
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _giftCardSchemeID As System.Nullable(Of Integer)
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _brandID As System.Nullable(Of Integer)
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _name As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _expiresAfterMonths As Integer
#End Region

#Region " Public Properties "
    Public Overridable Property GiftCardSchemeID() As System.Nullable(Of Integer)
        Get
            Return _giftCardSchemeID
        End Get
        Set(ByVal Value As System.Nullable(Of Integer))
            ' Assigns and notifies when a value arrives where there was none, or when the old value
            ' differs from the new one or is cleared to Nothing.
            If Not _giftCardSchemeID.HasValue AndAlso Value.HasValue OrElse _giftCardSchemeID.HasValue AndAlso Not _giftCardSchemeID.Equals(Value) Then
                ' For example, 5 over 5 and Nothing over Nothing leave the field alone, while 5 to
                ' 7, Nothing to 5 and 5 to Nothing all assign, clear the cache and notify.
                _giftCardSchemeID = Value
                _items = Nothing
                OnPropertyChanged("GiftCardSchemeID")
            End If
        End Set
    End Property

    Public Overridable Property BrandID() As System.Nullable(Of Integer)
        Get
            Return _brandID
        End Get
        Set(ByVal Value As System.Nullable(Of Integer))
            ' Equals is reached only when _brandID has a value; boxing a Nullable with no value
            ' gives Nothing, which a Nullable holding a value never equals, so clearing BrandID
            ' counts as a change.
            If Not _brandID.HasValue AndAlso Value.HasValue OrElse _brandID.HasValue AndAlso Not _brandID.Equals(Value) Then
                _brandID = Value
                _items = Nothing
                OnPropertyChanged("BrandID")
            End If
        End Set
    End Property

    Public Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            ' Nothing to text, text to different text and text to Nothing all notify; the first
            ' clause keeps Equals from being called on a Nothing _name, and the comparison is
            ' ordinal and case-sensitive.
            If _name Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _name.Equals(Value) OrElse Value Is Nothing AndAlso Not _name Is Nothing Then
                _name = Value
                _items = Nothing
                OnPropertyChanged("Name")
            End If
        End Set
    End Property

    Public Overridable Property ExpiresAfterMonths() As Integer
        Get
            Return _expiresAfterMonths
        End Get
        Set(ByVal Value As Integer)
            ' The boxed Integer is never Nothing, so only Equals decides: 12 over 12 does nothing,
            ' 6 over 12 assigns and notifies.
            If CObj(_expiresAfterMonths) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _expiresAfterMonths.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_expiresAfterMonths) Is Nothing Then
                _expiresAfterMonths = Value
                _items = Nothing
                OnPropertyChanged("ExpiresAfterMonths")
            End If
        End Set
    End Property
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores the arguments as given, bypassing the setters, so no notification is raised.
    ''' </summary>
    Public Sub New(ByVal giftCardSchemeID As System.Nullable(Of Integer), ByVal brandID As System.Nullable(Of Integer), ByVal name As String, ByVal expiresAfterMonths As Integer)
        MyBase.New()
        _giftCardSchemeID = giftCardSchemeID
        _brandID = brandID
        _name = name
        _expiresAfterMonths = expiresAfterMonths
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the reader's current record; the defaults handed to MxDataUtility are Nothing for
    ''' both IDs and Name and Integer.MinValue for ExpiresAfterMonths. The reader is closed
    ''' afterwards only when closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        _giftCardSchemeID = MxDataUtility.TryGetValueFromReader(reader, "GiftCardSchemeID", CType(Nothing, System.Nullable(Of Integer)))
        _brandID = MxDataUtility.TryGetValueFromReader(reader, "BrandID", CType(Nothing, System.Nullable(Of Integer)))
        _name = MxDataUtility.TryGetValueFromReader(reader, "Name", CType(Nothing, String))
        _expiresAfterMonths = MxDataUtility.TryGetValueFromReader(reader, "ExpiresAfterMonths", Integer.MinValue)
        If closeAfterRead = True Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The text default here is String.Empty rather than the Nothing passed by the reader
    ''' constructor; the other defaults match.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _giftCardSchemeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "GiftCardSchemeID", CType(Nothing, System.Nullable(Of Integer)))
        _brandID = MxDataUtility.TryGetValueFromDictionary(dictionary, "BrandID", CType(Nothing, System.Nullable(Of Integer)))
        _name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Name", String.Empty)
        _expiresAfterMonths = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExpiresAfterMonths", Integer.MinValue)
    End Sub

#End Region

#Region " Property Shortcuts "
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' An ID without a value is boxed to Nothing, so it appears as a Nothing entry rather
            ' than a missing key; the entries are a snapshot taken when the dictionary is built.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("GiftCardSchemeID", _giftCardSchemeID)
                _items.Add("BrandID", _brandID)
                _items.Add("Name", _name)
                _items.Add("ExpiresAfterMonths", _expiresAfterMonths)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Empty Instance "
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As GiftCardScheme
    Public Shared ReadOnly Property Empty() As GiftCardScheme
        Get
            If _empty Is Nothing Then
                ' Stored in _empty before its properties are set. On this new instance, setting
                ' the IDs to Nothing changes nothing and raises no notification, while Name and
                ' ExpiresAfterMonths differ from their defaults and do notify.
                _empty = New GiftCardScheme()
                With _empty
                    .GiftCardSchemeID = Nothing
                    .BrandID = Nothing
                    .Name = String.Empty
                    .ExpiresAfterMonths = Integer.MinValue
                End With
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region " Property information "
    ''' <summary>
    ''' Looks up each property by name through reflection in declaration order; a name that no
    ''' longer matches yields Nothing from GetProperty.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim returnValue As New PropertyInfoCollection()
        With GetType(GiftCardScheme)
            returnValue.Add(.GetProperty("GiftCardSchemeID"))
            returnValue.Add(.GetProperty("BrandID"))
            returnValue.Add(.GetProperty("Name"))
            returnValue.Add(.GetProperty("ExpiresAfterMonths"))
        End With
        Return returnValue
    End Function

    ''' <summary>
    ''' The reader's column set is exactly PropertyInformation, which
    ''' GiftCardSchemeList.CreateReader passes on.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return GiftCardScheme.PropertyInformation()
    End Function
#End Region

End Class
End Namespace
