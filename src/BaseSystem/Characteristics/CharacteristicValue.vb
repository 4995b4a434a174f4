' Represents one value of a characteristic, tied to a characteristic id and a PosProductKey. It
' can be built from explicit values, a reader row, a dictionary keyed by column name, or another
' instance. Setters always store the value and clear the cached Items dictionary without raising
' change notifications, and Items is rebuilt lazily from the four backing fields. Empty supplies
' one shared default instance, and PropertyInformation lists the four properties in Items order.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports System.ComponentModel
Imports System.Reflection

Namespace BaseSystem.Characteristics
  <Serializable()> Public Class CharacteristicValue
    Inherits MxBusinessObject
    Public Enum PropertyType As Short
      AttributeDeclaration = 1
      CustomisationCategory = 2
      MenuCategory = 3
      AttributeValue = 4
    End Enum


    Sub New()
      ' This constructor can be used to create a new instance
    End Sub

    Sub New(ByVal characteristicValueID As Integer, ByVal characteristicID As Integer, ByVal value As String, ByVal posProductKey As Integer)
      Me.New()
      _characteristicValueID = characteristicValueID
      _characteristicID = characteristicID
      _value = value
      _posProductKey = posProductKey
    End Sub

    ''' <summary>
    ''' Reads the current row without calling Read. Value defaults to Nothing here but to
    ''' String.Empty in the dictionary constructor and in Empty.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      Me.New()
      _characteristicValueID = MxDataUtility.TryGetValueFromReader(reader, "CharacteristicValueID", Integer.MinValue)
      _characteristicID = MxDataUtility.TryGetValueFromReader(reader, "CharacteristicID", Integer.MinValue)
      _value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Value", Nothing)
      _posProductKey = MxDataUtility.TryGetValueFromReader(reader, "PosProductKey", Integer.MinValue)
      If (closeAfterRead) Then reader.Close()
    End Sub

    Sub New(ByVal dictionary As IDictionary)
      Me.New()
      _characteristicValueID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CharacteristicValueID", Integer.MinValue)
      _characteristicID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CharacteristicID", Integer.MinValue)
      _value = MxDataUtility.TryGetValueFromDictionary(dictionary, "Value", String.Empty)
      _posProductKey = MxDataUtility.TryGetValueFromDictionary(dictionary, "PosProductKey", Integer.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so each assignment clears Items. A Nothing source throws
    ''' NullReferenceException at the first line. Sharing the Value string with the source links
    ''' nothing, because strings are immutable.
    ''' </summary>
    Sub New(ByVal source As CharacteristicValue)
      CharacteristicValueID = source.CharacteristicValueID
      CharacteristicID = source.CharacteristicID
      Value = source.Value
      PosProductKey = source.PosProductKey
    End Sub


#Region "Properties"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _characteristicValueID As Integer
    Public Overridable Property CharacteristicValueID() As Integer
      Get
        Return _characteristicValueID
      End Get
      Set(value As Integer)
        _characteristicValueID = value
        _items = Nothing
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _characteristicID As Integer
    Public Overridable Property CharacteristicID() As Integer
      Get
        Return _characteristicID
      End Get
      Set(value As Integer)
        _characteristicID = value
        _items = Nothing
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _value As String
    Public Overridable Property Value() As String
      Get
        Return _value
      End Get
      Set(newValue As String)
        ' The parameter is named newValue. Every assignment, whether or not it changes the value,
        ' resets the cache.
        _value = newValue
        _items = Nothing
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _posProductKey As Integer
    Public Overridable Property PosProductKey() As Integer
      Get
        Return _posProductKey
      End Get
      Set(value As Integer)
        _posProductKey = value
        _items = Nothing
      End Set
    End Property

#End Region

    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
      Get
        ' The keys match the names the reader and dictionary constructors look up, so Items can be
        ' passed to the dictionary constructor.
        If _items Is Nothing Then
          _items = New Dictionary(Of String, Object)
          _items.Add("CharacteristicValueID", _characteristicValueID)
          _items.Add("CharacteristicID", _characteristicID)
          _items.Add("Value", _value)
          _items.Add("PosProductKey", _posProductKey)
        End If
        Return _items
      End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As CharacteristicValue
    Public Shared ReadOnly Property Empty() As CharacteristicValue
      Get
        ' A shared default built on first access. Its ids use Integer.MinValue, the same default
        ' the reader and dictionary constructors pass; changes made to it reach every later
        ' caller.
        If _empty Is Nothing Then
          Dim emptyInstance As New CharacteristicValue
          With emptyInstance
            .CharacteristicValueID = Integer.MinValue
            .CharacteristicID = Integer.MinValue
            .Value = String.Empty
            .PosProductKey = Integer.MinValue
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property

    ''' <summary>
    ''' Returns a new collection on each call. GetProperty yields Nothing for an unknown name, so
    ''' renaming a property means renaming it here too.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
      Dim _result As New PropertyInfoCollection
      Dim _type As System.Type = GetType(CharacteristicValue)
      _result.Add(_type.GetProperty("CharacteristicValueID"))
      _result.Add(_type.GetProperty("CharacteristicID"))
      _result.Add(_type.GetProperty("Value"))
      _result.Add(_type.GetProperty("PosProductKey"))
      Return _result
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so the reader columns and the property list come from one
    ''' place.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      Return PropertyInformation()
    End Function

  End Class


End Namespace
