' Holds one brand entry for an entity: an entity ID, a brand ID and a brand text. It can be built
' from explicit values, from the current row of a data reader, from a name-keyed dictionary, or
' from another instance. Setters store a changed value, clear the cached Items dictionary and
' raise PropertyChanged. The reader and dictionary constructors pass Long.MinValue and
' Integer.MinValue as fallbacks, and Empty uses those same values.
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EntityBrand
    Inherits EntityBase


#Region " Properties "


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' Assigning the current value changes nothing and raises no event.
            If _entityID <> value Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _brandID As Integer
    Public Overridable Property BrandID() As Integer
        Get
            Return _brandID
        End Get
        Set(ByVal value As Integer)
            If _brandID <> value Then
                _brandID = value
                _items = Nothing
                OnPropertyChanged("BrandID")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _brand As String
    Public Overridable Property Brand() As String
        Get
            Return _brand
        End Get
        Set(ByVal value As String)
            ' Changes when only one side is Nothing or when the strings differ by ordinal
            ' comparison; Equals is reached only when _brand is set.
            If (_brand Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _brand.Equals(value)) OrElse (value Is Nothing AndAlso _brand IsNot Nothing) Then
                _brand = value
                _items = Nothing
                OnPropertyChanged("Brand")
            End If
        End Set
    End Property


#End Region

#Region " Constructors "


    Public Sub New()

    End Sub

    Public Sub New(ByVal entityID As Long, ByVal brandID As Integer, ByVal brand As String)
        _entityID = entityID
        _brandID = brandID
        _brand = brand

    End Sub

    ''' <summary>
    ''' Reads only the current row and never calls Read, so the caller must already have advanced
    ''' the reader. The reader is closed by default, and EntityBrandList passes False so it can keep
    ''' reading rows. Brand falls back to Nothing here but to String.Empty in the dictionary
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _brandID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "BrandID", Integer.MinValue)
        _brand = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Brand", Nothing)

        If closeAfterRead Then reader.Close()

    End Sub

    Public Sub New(ByVal dictionary As System.Collections.IDictionary)

        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _brandID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "BrandID", Integer.MinValue)
        _brand = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Brand", String.Empty)

    End Sub

    ''' <summary>
    ''' Copies through the setters; because the fields are numbers and an immutable string, the copy
    ''' can be changed without affecting the source.
    ''' </summary>
    Public Sub New(ByVal source As EntityBrand)

        Me.EntityID = source.EntityID
        Me.BrandID = source.BrandID
        Me.Brand = source.Brand

    End Sub

#End Region

#Region " Methods "

    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt on the first read after any setter has cleared it; the numeric values are
            ' boxed at that time.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("BrandID", _brandID)
                _items.Add("Brand", _brand)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntityBrand
    Public Shared ReadOnly Property Empty() As EntityBrand
        Get
            If _empty Is Nothing Then
                Dim created As New EntityBrand
                With created
                    .EntityID = Long.MinValue
                    .BrandID = Integer.MinValue
                    .Brand = String.Empty
                End With
                ' If two threads build an instance at the same moment, only the first one stored
                ' is kept. Both threads then return that stored instance, and the other is
                ' discarded.
                System.Threading.Interlocked.CompareExchange(_empty, created, Nothing)
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' A new collection on each call, in the fixed order EntityID, BrandID, Brand, which
    ''' CreateReader in EntityBrandList hands to the reader.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim propertyCol As New PropertyInfoCollection

        With GetType(EntityBrand)

            propertyCol.Add(.GetProperty("EntityID"))
            propertyCol.Add(.GetProperty("BrandID"))
            propertyCol.Add(.GetProperty("Brand"))

        End With

        Return propertyCol
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

End Class
