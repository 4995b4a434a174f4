' SalesItemCharacteristic links a sales item to a characteristic and a characteristic value,
' adding a top-level flag, a POS product key and a text value. Instances come from arguments, the
' current IDataReader row, an IDictionary keyed like Items, or another instance. The reader and
' dictionary paths use DataHelper with Long.MinValue or Int32.MinValue as numeric defaults,
' matching the shared Empty instance. Each setter acts only when the value changes, then clears
' the cached Items dictionary and raises OnPropertyChanged. SalesItemCharacteristicList builds
' these from readers and reads them back in PropertyInformation's column order.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace BaseSystem.Characteristics

    <Serializable()> _
    Public Class SalesItemCharacteristic
        Inherits EntityBase

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesItemID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _characteristicValueID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _characteristicID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _isTopLevel As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _posProductKey As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _value As String

        ''' <summary>
        ''' Lazily built snapshot behind Items; any setter that changes a value resets it to
        ''' Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        Public Overridable Property SalesItemID() As Long
            Get
                Return _salesItemID
            End Get
            Set(ByVal value As Long)
                ' For value-type properties CObj always yields a non-Nothing box, so the Nothing
                ' clauses never hold and the test reduces to Equals. Example: 42 to 42 does
                ' nothing, while 42 to 43 stores the value, clears _items and notifies. The
                ' setters below for CharacteristicValueID, CharacteristicID, IsTopLevel and
                ' PosProductKey work the same way.
                If CObj(_salesItemID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _salesItemID.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_salesItemID) Is Nothing) Then
                    _salesItemID = value
                    _items = Nothing
                    OnPropertyChanged("SalesItemID")
                End If
            End Set
        End Property

        Public Overridable Property CharacteristicValueID() As Integer
            Get
                Return _characteristicValueID
            End Get
            Set(ByVal value As Integer)
                If CObj(_characteristicValueID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _characteristicValueID.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_characteristicValueID) Is Nothing) Then
                    _characteristicValueID = value
                    _items = Nothing
                    OnPropertyChanged("CharacteristicValueID")
                End If
            End Set
        End Property

        Public Overridable Property CharacteristicID() As Integer
            Get
                Return _characteristicID
            End Get
            Set(ByVal value As Integer)
                If CObj(_characteristicID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _characteristicID.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_characteristicID) Is Nothing) Then
                    _characteristicID = value
                    _items = Nothing
                    OnPropertyChanged("CharacteristicID")
                End If
            End Set
        End Property

        Public Overridable Property IsTopLevel() As Boolean
            Get
                Return _isTopLevel
            End Get
            Set(ByVal value As Boolean)
                ' SalesItemCharacteristicList.TopLevel searches on this flag.
                If CObj(_isTopLevel) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _isTopLevel.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_isTopLevel) Is Nothing) Then
                    _isTopLevel = value
                    _items = Nothing
                    OnPropertyChanged("IsTopLevel")
                End If
            End Set
        End Property

        Public Overridable Property PosProductKey() As Integer
            Get
                Return _posProductKey
            End Get
            Set(ByVal value As Integer)
                If CObj(_posProductKey) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _posProductKey.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_posProductKey) Is Nothing) Then
                    _posProductKey = value
                    _items = Nothing
                    OnPropertyChanged("PosProductKey")
                End If
            End Set
        End Property

        Public Overridable Property Value() As String
            Get
                Return _value
            End Get
            Set(ByVal value As String)
                ' For the string, the Nothing transitions are real cases, and String.Equals
                ' compares ordinally and case-sensitively, so "Red" to "red" notifies.
                If _value Is Nothing AndAlso Not value Is Nothing OrElse _
                        (Not value Is Nothing AndAlso Not _value.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _value Is Nothing) Then
                    _value = value
                    _items = Nothing
                    OnPropertyChanged("Value")
                End If
            End Set
        End Property

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Writes the fields directly, so no change notifications are raised while building.
        ''' </summary>
        Public Sub New(ByVal salesItemID As Long, ByVal characteristicValueID As Integer, ByVal characteristicID As Integer, ByVal isTopLevel As Boolean, ByVal posProductKey As Integer, ByVal value As String)
            Me._salesItemID = salesItemID
            Me._characteristicValueID = characteristicValueID
            Me._characteristicID = characteristicID
            Me._isTopLevel = isTopLevel
            Me._posProductKey = posProductKey
            Me._value = value
        End Sub

        ''' <summary>
        ''' Closes the reader after reading its current row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the current row without calling Read. Value can come out as Nothing here but
        ''' String.Empty in the dictionary constructor. With closeAfterRead True the reader closes
        ''' after this single row, which is why the list constructor passes False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _salesItemID = DataHelper.TryGetValueFromReader(reader, "SalesItemID", Long.MinValue)
            _characteristicValueID = DataHelper.TryGetValueFromReader(reader, "CharacteristicValueID", Int32.MinValue)
            _characteristicID = DataHelper.TryGetValueFromReader(reader, "CharacteristicID", Int32.MinValue)
            _isTopLevel = DataHelper.TryGetValueFromReader(reader, "IsTopLevel", False)
            _posProductKey = DataHelper.TryGetValueFromReader(reader, "PosProductKey", Int32.MinValue)
            _value = DataHelper.TryGetValueFromReader(reader, "Value", CType(Nothing, String))

            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Uses the same keys that Items produces, so another instance's Items maps its six values
        ''' back onto this one.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _salesItemID = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemID", Long.MinValue)
            _characteristicValueID = DataHelper.TryGetValueFromDictionary(dictionary, "CharacteristicValueID", Int32.MinValue)
            _characteristicID = DataHelper.TryGetValueFromDictionary(dictionary, "CharacteristicID", Int32.MinValue)
            _isTopLevel = DataHelper.TryGetValueFromDictionary(dictionary, "IsTopLevel", False)
            _posProductKey = DataHelper.TryGetValueFromDictionary(dictionary, "PosProductKey", Int32.MinValue)
            _value = DataHelper.TryGetValueFromDictionary(dictionary, "Value", String.Empty)
        End Sub

        ''' <summary>
        ''' Assigns through the setters, so each property that differs from a fresh instance's
        ''' default raises OnPropertyChanged on the new object. Example: a source with SalesItemID
        ''' 42 and IsTopLevel False raises SalesItemID but not IsTopLevel, and a Nothing Value
        ''' raises nothing.
        ''' </summary>
        Public Sub New(ByVal source As SalesItemCharacteristic)
            With source
                Me.SalesItemID = .SalesItemID
                Me.CharacteristicValueID = .CharacteristicValueID
                Me.CharacteristicID = .CharacteristicID
                Me.IsTopLevel = .IsTopLevel
                Me.PosProductKey = .PosProductKey
                Me.Value = .Value
            End With
        End Sub

        ''' <summary>
        ''' The snapshot may hold Nothing under "Value" when the text was never set.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("SalesItemID", _salesItemID)
                    _items.Add("CharacteristicValueID", _characteristicValueID)
                    _items.Add("CharacteristicID", _characteristicID)
                    _items.Add("IsTopLevel", _isTopLevel)
                    _items.Add("PosProductKey", _posProductKey)
                    _items.Add("Value", _value)
                End If
                Return _items
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As SalesItemCharacteristic
        ''' <summary>
        ''' Built through the setters on first access. Every numeric marker differs from the zero
        ''' default, so each of those setters notifies; Value moving from Nothing to String.Empty
        ''' notifies as well. The instance is then cached and shared.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As SalesItemCharacteristic
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New SalesItemCharacteristic()
                    With emptyInstance
                        .SalesItemID = Long.MinValue
                        .CharacteristicValueID = Int32.MinValue
                        .CharacteristicID = Int32.MinValue
                        .IsTopLevel = False
                        .PosProductKey = Int32.MinValue
                        .Value = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' This order fixes the columns that SalesItemCharacteristicList.CreateReader exposes.
        ''' Type.GetProperty returns Nothing for an unknown name, so these strings must track any
        ''' property rename.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pic As New PropertyInfoCollection
            With GetType(SalesItemCharacteristic)
                pic.Add(.GetProperty("SalesItemID"))
                pic.Add(.GetProperty("CharacteristicValueID"))
                pic.Add(.GetProperty("CharacteristicID"))
                pic.Add(.GetProperty("IsTopLevel"))
                pic.Add(.GetProperty("PosProductKey"))
                pic.Add(.GetProperty("Value"))
            End With
            Return pic
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class

End Namespace
