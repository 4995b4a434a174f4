' Represents a user-scoped key/value record and a list of such records, built from a data reader,
' a dictionary or direct arguments. Items exposes the three fields as a dictionary that is built
' on first read and cached. Each property setter clears that cache, so the next read rebuilds it
' from current values. The list constructor reads every remaining row, creating each record
' without closing the reader, then closes the reader once at the end.
Option Strict On

Imports System.Xml.Serialization
Imports RENVATEC.Utilities.MxDataUtility

<Serializable()> _
Public Class PersistedObjectList
  Inherits List(Of PersistedObject)

  Public Sub New()
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Do While reader.Read
      ' Passing False stops each record's constructor from closing the reader partway through the
      ' loop.
      Me.Add(New PersistedObject(reader, False))
    Loop
    If Not reader.IsClosed Then
      reader.Close()
    End If
  End Sub

  Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
    Dim list As MxBusinessObject()
    ' ToArray returns PersistedObject(), which widens to MxBusinessObject() through array
    ' covariance, so it is allowed under Option Strict.
    list = Me.ToArray
    Return New List(Of MxBusinessObject)(list)
  End Function

End Class

<Serializable()> _
Public Class PersistedObject
  Inherits MxBusinessObject

  Private _userId As Long
  Private _key As String
  Private _value As String
  Private _items As Dictionary(Of String, Object)

#Region " Public Property Methods "

  Public Property UserId() As Long
    Get
      Return _userId
    End Get
    Set(ByVal value As Long)
      _userId = value
      _items = Nothing
    End Set
  End Property

  Public Property Key() As String
    Get
      Return _key
    End Get
    Set(ByVal value As String)
      _key = value
      _items = Nothing
    End Set
  End Property

  Public Property Value() As String
    Get
      Return _value
    End Get
    Set(ByVal value As String)
      _value = value
      _items = Nothing
    End Set
  End Property

#End Region

  Public Sub New()
  End Sub

  Public Sub New(ByVal userId As Long, ByVal key As String, ByVal value As String)
    _userId = userId
    _key = key
    _value = value
  End Sub

  Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
    ' Long.MinValue is the UserId fallback; Key and Value fall back to Nothing here, but to
    ' String.Empty in the dictionary constructor.
    _userId = TryGetValueFromReader(reader, "UserId", Long.MinValue)
    _key = TryGetValueFromReader(reader, "Key", CStr(Nothing))
    _value = TryGetValueFromReader(reader, "Value", CStr(Nothing))
    If closeAfterRead Then reader.Close()
  End Sub

  Public Sub New(ByVal dictionary As IDictionary)
    _userId = TryGetValueFromDictionary(dictionary, "UserId", Long.MinValue)
    _key = TryGetValueFromDictionary(dictionary, "Key", String.Empty)
    _value = TryGetValueFromDictionary(dictionary, "Value", String.Empty)
  End Sub

  <XmlIgnore()>
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' The cache is Nothing at first and again after any setter runs.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("UserId", _userId)
        _items.Add("Key", _key)
        _items.Add("Value", _value)
      End If
      Return _items
    End Get
  End Property

  Private Shared _empty As PersistedObject = Nothing
  Public Shared ReadOnly Property Empty As PersistedObject
    Get
      ' Built on first access, then the same instance is returned to every caller, so changing its
      ' properties affects them all.
      If _empty Is Nothing Then
        Dim emptyInstance As New PersistedObject()
        With emptyInstance
          .UserId = Long.MinValue
          .Key = String.Empty
          .Value = String.Empty
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property
End Class
