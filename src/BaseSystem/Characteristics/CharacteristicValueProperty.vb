' Holds seven values tied to one characteristic value id: a property type, three flags and a min
' and max total. It can be built from an IDataReader row, an IDictionary, explicit arguments or
' another instance. Public setters store a value only when it differs from the current one, then
' clear the cached Items dictionary and pass the property name to OnPropertyChanged. Every
' constructor except the copy constructor writes the fields directly and raises nothing. Empty
' hands out one shared instance filled with Int32.MinValue and False, and PropertyInformation
' lists the properties by reflection for CharacteristicValuePropertyList.CreateReader.
Namespace BaseSystem.Characteristics
    <Serializable()> _
    Public Class CharacteristicValueProperty
        Inherits Brinofen.Common.Domain.EntityBase

        ''' <summary>
        ''' These fields are hidden from the debugger's variable view, and the matching properties
        ''' show the same values.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _characteristicValueId As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _propertyType As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _isCustomisable As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _isMenuCategory As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _minTotal As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _maxTotal As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _isAutoZone As Boolean

        Public Overridable Property CharacteristicValueId() As Int32
            Get
                Return _characteristicValueId
            End Get
            Set(ByVal value As Int32)
                ' CObj boxes the Int32, and a boxed value is never Nothing, so both Is Nothing
                ' tests are always False and Equals alone decides. Setting 5 when the field holds
                ' 5 does nothing, while setting 6 stores it, clears _items and raises the change.
                If CObj(_characteristicValueId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                       (CObj(value) IsNot Nothing AndAlso Not _characteristicValueId.Equals(value)) OrElse _
                       (CObj(value) Is Nothing AndAlso CObj(_characteristicValueId) IsNot Nothing) Then

                    _characteristicValueId = value
                    ' This drops the cached Items dictionary so its next read is rebuilt from the
                    ' fields; without it, Items would keep returning the old value.
                    _items = Nothing
                    ' This runs only after the field and the cache are updated, so anything it
                    ' triggers that reads this object sees the new value.
                    OnPropertyChanged("CharacteristicValueId")
                End If
            End Set
        End Property

        Public Overridable Property PropertyType() As Int32
            Get
                Return _propertyType
            End Get
            Set(ByVal value As Int32)
                ' This uses the same change test as CharacteristicValueId, so storing an unchanged
                ' type raises nothing.
                If CObj(_propertyType) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                       (CObj(value) IsNot Nothing AndAlso Not _propertyType.Equals(value)) OrElse _
                       (CObj(value) Is Nothing AndAlso CObj(_propertyType) IsNot Nothing) Then

                    _propertyType = value
                    _items = Nothing
                    OnPropertyChanged("PropertyType")
                End If
            End Set
        End Property

        Public Overridable Property IsCustomisable() As Boolean
            Get
                Return _isCustomisable
            End Get
            Set(ByVal value As Boolean)
                If CObj(_isCustomisable) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                       (CObj(value) IsNot Nothing AndAlso Not _isCustomisable.Equals(value)) OrElse _
                       (CObj(value) Is Nothing AndAlso CObj(_isCustomisable) IsNot Nothing) Then

                    _isCustomisable = value
                    _items = Nothing
                    OnPropertyChanged("IsCustomisable")
                End If
            End Set
        End Property

        Public Overridable Property IsMenuCategory() As Boolean
            Get
                Return _isMenuCategory
            End Get
            Set(ByVal value As Boolean)
                If CObj(_isMenuCategory) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                       (CObj(value) IsNot Nothing AndAlso Not _isMenuCategory.Equals(value)) OrElse _
                       (CObj(value) Is Nothing AndAlso CObj(_isMenuCategory) IsNot Nothing) Then

                    _isMenuCategory = value
                    _items = Nothing
                    OnPropertyChanged("IsMenuCategory")
                End If
            End Set
        End Property

        Public Overridable Property MinTotal() As Int32
            Get
                Return _minTotal
            End Get
            Set(ByVal value As Int32)
                If CObj(_minTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                       (CObj(value) IsNot Nothing AndAlso Not _minTotal.Equals(value)) OrElse _
                       (CObj(value) Is Nothing AndAlso CObj(_minTotal) IsNot Nothing) Then

                    _minTotal = value
                    _items = Nothing
                    OnPropertyChanged("MinTotal")
                End If
            End Set
        End Property

        Public Overridable Property MaxTotal() As Int32
            Get
                Return _maxTotal
            End Get
            Set(ByVal value As Int32)
                ' No check ties MaxTotal to MinTotal, so either can be set above the other.
                If CObj(_maxTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                       (CObj(value) IsNot Nothing AndAlso Not _maxTotal.Equals(value)) OrElse _
                       (CObj(value) Is Nothing AndAlso CObj(_maxTotal) IsNot Nothing) Then

                    _maxTotal = value
                    _items = Nothing
                    OnPropertyChanged("MaxTotal")
                End If
            End Set
        End Property

        Public Overridable Property IsAutoZone() As Boolean
            Get
                Return _isAutoZone
            End Get
            Set(ByVal value As Boolean)
                If CObj(_isAutoZone) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                       (CObj(value) IsNot Nothing AndAlso Not _isAutoZone.Equals(value)) OrElse _
                       (CObj(value) Is Nothing AndAlso CObj(_isAutoZone) IsNot Nothing) Then

                    _isAutoZone = value
                    _items = Nothing
                    OnPropertyChanged("IsAutoZone")
                End If
            End Set
        End Property


        ''' <summary>
        ''' A null constructor to allow non-keyed propertes to be overridden
        ''' </summary>
        ''' <remarks>
        ''' An empty constructor should be defined.  
        ''' The intent is to allow non-key properties to be overridden
        ''' in client code while maintaining natural keys in the constructor
        ''' </remarks>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' All Parameters Constructor
        ''' </summary>
        Public Sub New(ByVal characteristicValueId As Int32, _
                        ByVal propertyType As Int32, _
                        ByVal isCustomisable As Boolean, _
                        ByVal isMenuCategory As Boolean, _
                        ByVal minTotal As Int32, _
                        ByVal maxTotal As Int32, _
                        ByVal isAutoZone As Boolean _
                        )
            ' The fields are assigned directly rather than through the setters, so no
            ' OnPropertyChanged call is made and _items stays Nothing until Items is first read.
            _characteristicValueId = characteristicValueId
            _propertyType = propertyType
            _isCustomisable = isCustomisable
            _isMenuCategory = isMenuCategory
            _minTotal = minTotal
            _maxTotal = maxTotal
            _isAutoZone = isAutoZone

        End Sub

        ''' <summary>
        ''' Create the constructor using a Data Reader
        ''' </summary>
        '''<remarks>
        ''' This constructor closes the reader after reading
        ''' </remarks>
        Public Sub New( _
            ByVal reader As IDataReader)
            ' This closes the reader after taking one row, so it fits single-row results; the list
            ' class passes False instead so it can keep reading.
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Create the constructor using a Data Reader
        ''' </summary>
        '''<remarks>
        ''' This constructor may close the reader depending on the True|False value
        ''' so that it can be used to populate collections
        ''' </remarks>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' This reads the reader's current row without calling Read, so the caller must already
            ' have positioned it. The third argument of each call is the fallback given to
            ' DataHelper, and Int32.MinValue and False match the values Empty uses.
            _characteristicValueId = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Int32)(reader, "CharacteristicValueId", Int32.MinValue)
            _propertyType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Int32)(reader, "PropertyType", Int32.MinValue)
            _isCustomisable = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsCustomisable", False)
            _isMenuCategory = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsMenuCategory", False)
            _minTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Int32)(reader, "MinTotal", Int32.MinValue)
            _maxTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Int32)(reader, "MaxTotal", Int32.MinValue)
            _isAutoZone = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsAutoZone", False)

            ' When closeAfterRead is False the reader stays open, so the caller can move on to the
            ' next row.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub


        ''' <summary>
        ''' Create the constructor using a Dictionary
        ''' object.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' This uses the same keys and fallbacks as the reader constructor, and the dictionary
            ' is only read, never changed.
            _characteristicValueId = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "CharacteristicValueId", Int32.MinValue)
            _propertyType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "PropertyType", Int32.MinValue)
            _isCustomisable = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsCustomisable", False)
            _isMenuCategory = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsMenuCategory", False)
            _minTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "MinTotal", Int32.MinValue)
            _maxTotal = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "MaxTotal", Int32.MinValue)
            _isAutoZone = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsAutoZone", False)

        End Sub

        ''' <summary>
        ''' Copy constructor
        ''' </summary>
        Public Sub New(ByVal source As CharacteristicValueProperty)
            ' This copies through the public setters, so a property raises OnPropertyChanged only
            ' when the source value differs from the new object's default. For example, a source
            ' MinTotal of 0 raises nothing, while the Int32.MinValue found on Empty does.
            Me.CharacteristicValueId = source.CharacteristicValueId
            Me.PropertyType = source.PropertyType
            Me.IsCustomisable = source.IsCustomisable
            Me.IsMenuCategory = source.IsMenuCategory
            Me.MinTotal = source.MinTotal
            Me.MaxTotal = source.MaxTotal
            Me.IsAutoZone = source.IsAutoZone

        End Sub

        ''' <summary>
        ''' Define a cached object to hold the current properties
        ''' </summary>
        ''' <remarks>
        ''' The idea is that the dictionary will be lazy-loaded only if it is used
        ''' </remarks>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Provide access to the internal cached dictionary
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' The dictionary is built on first read from the fields and then reused until a
                ' setter clears it. Its values are boxed copies, so editing the returned
                ' dictionary does not change the properties.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("CharacteristicValueId", _characteristicValueId)
                    _items.Add("PropertyType", _propertyType)
                    _items.Add("IsCustomisable", _isCustomisable)
                    _items.Add("IsMenuCategory", _isMenuCategory)
                    _items.Add("MinTotal", _minTotal)
                    _items.Add("MaxTotal", _maxTotal)
                    _items.Add("IsAutoZone", _isAutoZone)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Create a shared instance to represent an "empty"
        ''' CharacteristicValueProperty.
        ''' </summary>
        ''' <remarks>
        ''' For most cases, Empty can be used if an instance is required
        ''' but no key is provided.  Only the properties used to define
        ''' the natural key need to be defined.  Other properties should
        ''' be defined in a partial class.
        ''' </remarks>
        Public Shared ReadOnly Property Empty() As CharacteristicValueProperty
            Get
                ' The instance is created on the first call and reused afterwards, so every caller
                ' gets the same object, and a property set on it is seen by all later callers.
                If _empty Is Nothing Then
                    Dim emptyInstance As New CharacteristicValueProperty()
                    With emptyInstance
                        ' Define properties here.
                        .CharacteristicValueId = Int32.MinValue
                        .PropertyType = Int32.MinValue
                        .IsCustomisable = False
                        .IsMenuCategory = False
                        .MinTotal = Int32.MinValue
                        .MaxTotal = Int32.MinValue
                        .IsAutoZone = False
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Accessor for the private, cached instance
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As CharacteristicValueProperty

        ''' <summary>
        ''' Centralized constructor of reader and schema
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' A new collection is built on each call. The names must match the property names
            ' exactly, because GetProperty returns Nothing for a name it cannot find.
            Dim pic As New RENVATEC.Utilities.PropertyInfoCollection()

            With GetType(CharacteristicValueProperty)
                ' Add attributes to this constructor to control serialization of message body
                pic.Add(.GetProperty("CharacteristicValueId"))
                pic.Add(.GetProperty("PropertyType"))
                pic.Add(.GetProperty("IsCustomisable"))
                pic.Add(.GetProperty("IsMenuCategory"))
                pic.Add(.GetProperty("MinTotal"))
                pic.Add(.GetProperty("MaxTotal"))
                pic.Add(.GetProperty("IsAutoZone"))

            End With

            ' ReaderPropertyInformation returns this same list, so adding or removing a property
            ' here also changes the columns CreateReader exposes.
            Return pic
        End Function

        ''' <summary>
        ''' Define the properties that can be collected on the Reader
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' This should call PropertyInformation 
            ' unless some members from PropertyInformation
            ' should be excluded
            Return PropertyInformation()
        End Function
    End Class

End Namespace
