Imports RENVATEC.Utilities

Namespace BaseSystem.Characteristics
    ''' <summary>
    ''' Links a property to a value by PropertyID and ValueID. These are its natural key and its
    ''' only fields.
    ''' </summary>
    <Serializable()> _
    Public Class CharacteristicValuePropertyValue
        Inherits Brinofen.Common.Domain.EntityBase

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _propertyID As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _valueID As Int32

        Public Overridable Property PropertyID() As Int32
            Get
                Return _propertyID
            End Get
            Set(ByVal value As Int32)
                ' A boxed Int32 is never Nothing, so this is a plain inequality test. An equal
                ' value raises no PropertyChanged and keeps the cached Items.
                If CObj(_propertyID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                       (CObj(value) IsNot Nothing AndAlso Not _propertyID.Equals(value)) OrElse _
                       (CObj(value) Is Nothing AndAlso CObj(_propertyID) IsNot Nothing) Then

                    _propertyID = value
                    ' Cleared so the next Items read shows the new PropertyID.
                    _items = Nothing
                    OnPropertyChanged("PropertyID")
                End If
            End Set
        End Property

        Public Overridable Property ValueID() As Int32
            Get
                Return _valueID
            End Get
            Set(ByVal value As Int32)
                If CObj(_valueID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                       (CObj(value) IsNot Nothing AndAlso Not _valueID.Equals(value)) OrElse _
                       (CObj(value) Is Nothing AndAlso CObj(_valueID) IsNot Nothing) Then

                    _valueID = value
                    _items = Nothing
                    OnPropertyChanged("ValueID")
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
        ''' Natural primary key constructor
        ''' </summary>
        Public Sub New( _
            ByVal propertyID As Int32, _
            ByVal valueID As Int32)

            ' Direct field assignment, so no PropertyChanged fires during construction.
            _propertyID = propertyID
            _valueID = valueID

        End Sub

        ''' <summary>
        ''' Create the constructor using a Data Reader
        ''' </summary>
        '''<remarks>
        ''' This constructor closes the reader after reading
        ''' </remarks>
        Public Sub New( _
            ByVal reader As IDataReader)
            ' Closes the reader after one row, so this form suits a single-row result.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Create the constructor using a Data Reader
        ''' </summary>
        '''<remarks>
        ''' This constructor may close the reader depending on the True|False value
        ''' so that it can be used to populate collections
        ''' </remarks>
        Public Sub New( _
            ByVal reader As IDataReader, _
            ByVal closeAfterRead As Boolean)

            ' Reads the current row, so the caller must have called Read. Int32.MinValue is the
            ' fallback and is also Empty's value for both keys.
            _propertyID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "PropertyID", Int32.MinValue)
            _valueID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "ValueID", Int32.MinValue)

            ' Both columns are read before any Close.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub


        ''' <summary>
        ''' Create the constructor using a Dictionary
        ''' object.
        ''' </summary>
        Public Sub New( _
            ByVal dictionary As IDictionary)

            ' Uses the same key names as the reader columns and Items.
            _propertyID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "PropertyID", Int32.MinValue)
            _valueID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "ValueID", Int32.MinValue)
        End Sub


        ''' <summary>
        ''' Copy constructor
        ''' </summary>
        Public Sub New(ByVal source As CharacteristicValuePropertyValue)

            ' The setters run, so PropertyChanged fires for each ID that is not zero. For example,
            ' copying (0, 7) raises one event, for ValueID.
            Me.PropertyID = source.PropertyID
            Me.ValueID = source.ValueID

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
                ' Built lazily once. Either setter clears it when its value changes.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("PropertyID", _propertyID)
                    _items.Add("ValueID", _valueID)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Create a shared instance to represent an "empty"
        ''' CharacteristicValuePropertyValue.
        ''' </summary>
        ''' <remarks>
        ''' For most cases, Empty can be used if an instance is required
        ''' but no key is provided.  Only the properties used to define
        ''' the natural key need to be defined.  Other properties should
        ''' be defined in a partial class.
        ''' </remarks>
        Public Shared ReadOnly Property Empty() As CharacteristicValuePropertyValue
            Get
                ' One shared instance is handed to all callers. Its setters are public, so a
                ' change reaches every user.
                If _empty Is Nothing Then
                    Dim emptyInstance As New CharacteristicValuePropertyValue()
                    With emptyInstance
                        ' Define properties here.
                        .PropertyID = Int32.MinValue
                        .ValueID = Int32.MinValue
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
        Private Shared _empty As CharacteristicValuePropertyValue

        ''' <summary>
        ''' Centralized constructor of reader and schema
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim pic As New RENVATEC.Utilities.PropertyInfoCollection()

            With GetType(CharacteristicValuePropertyValue)
                ' Add attributes to this constructor to control serialization of message body
                ' properties that are the primary key here
                pic.Add(.GetProperty("PropertyID"))
                ' The names must match the properties, because GetProperty returns Nothing for an
                ' unknown name.
                pic.Add(.GetProperty("ValueID"))
            End With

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
