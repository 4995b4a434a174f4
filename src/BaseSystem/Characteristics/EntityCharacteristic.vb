Namespace BaseSystem.Characteristics
    ''' <summary>
    ''' Links an entity to a characteristic value. EntityID and CharacteristicValueID are its only
    ''' fields and its key.
    ''' </summary>
    <Serializable()> _
    Public Class EntityCharacteristic
        Inherits Brinofen.Common.Domain.EntityBase

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _characteristicValueID As Int32

        Public Overridable Property EntityID() As Int64
            Get
                Return _entityID
            End Get
            Set(ByVal value As Int64)
                ' A boxed Int64 is never Nothing, so only the inequality clause counts. Equal
                ' values raise nothing and keep the cache.
                If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                       (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse _
                       (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then

                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property CharacteristicValueID() As Int32
            Get
                Return _characteristicValueID
            End Get
            Set(ByVal value As Int32)
                If CObj(_characteristicValueID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                       (CObj(value) IsNot Nothing AndAlso Not _characteristicValueID.Equals(value)) OrElse _
                       (CObj(value) Is Nothing AndAlso CObj(_characteristicValueID) IsNot Nothing) Then

                    _characteristicValueID = value
                    _items = Nothing
                    OnPropertyChanged("CharacteristicValueID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Fields start at zero. Only Empty sets the MinValue fallbacks.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns fields directly, so no PropertyChanged events fire and the cache is not touched.
        ''' </summary>
        Public Sub New(ByVal entityID As Int64, ByVal characteristicValueID As Int32)
            _entityID = entityID
            _characteristicValueID = characteristicValueID
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after one row, so this form suits a single-row result.
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Reads the current row without calling Read. EntityID is Int64, so its fallback is
            ' Int64.MinValue, while CharacteristicValueID uses Int32.MinValue.
            _entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
            _characteristicValueID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Int32)(reader, "CharacteristicValueID", Int32.MinValue)
            
            ' Close comes only after both columns are read.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Create the constructor using a Dictionary
        ''' object.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Uses the same names and fallbacks as the reader constructor.
            _entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
            _characteristicValueID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "CharacteristicValueID", Int32.MinValue)
            
        End Sub

        ''' <summary>
        ''' Copy constructor
        ''' </summary>
        Public Sub New(ByVal source As EntityCharacteristic)
            ' The setters run, so PropertyChanged fires for each ID that is not zero.
            Me.EntityID = source.EntityID
            Me.CharacteristicValueID = source.CharacteristicValueID
            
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
                ' The keys match the reader column names.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("EntityID", _entityID)
                    _items.Add("CharacteristicValueID", _characteristicValueID)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Create a shared instance to represent an "empty"
        ''' EntityCharacteristic.
        ''' </summary>
        ''' <remarks>
        ''' For most cases, Empty can be used if an instance is required
        ''' but no key is provided.  Only the properties used to define
        ''' the natural key need to be defined.  Other properties should
        ''' be defined in a partial class.
        ''' </remarks>
        Public Shared ReadOnly Property Empty() As EntityCharacteristic
            Get
                ' The same instance goes to every caller and is mutable through its public
                ' setters.
                If _empty Is Nothing Then
                    Dim emptyInstance As New EntityCharacteristic()
                    With emptyInstance
                        ' Define properties here.
                        .EntityID = Int64.MinValue
                        .CharacteristicValueID = Int32.MinValue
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
        Private Shared _empty As EntityCharacteristic

        ''' <summary>
        ''' Centralized constructor of reader and schema
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim pic As New RENVATEC.Utilities.PropertyInfoCollection()

            With GetType(EntityCharacteristic)
                ' Add attributes to this constructor to control serialization of message body
                ' properties that are the primary key here
                pic.Add(.GetProperty("EntityID"))
                pic.Add(.GetProperty("CharacteristicValueID"))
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
