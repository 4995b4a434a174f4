' Holds one user's link to an alert, with acknowledgement and postpone dates, plus a list type
' that fills itself from a data reader. Instances come from explicit values, a reader row or a
' dictionary keyed by column name. The list reads rows one by one, and each AlertUser leaves the
' reader open. Unlike Alert, the setters store every value unconditionally and raise no change
' notification, though each still clears the cached Items dictionary so it is rebuilt on its next
' read.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports System.ComponentModel
Imports System.Reflection

Namespace BaseSystem.AutoNotification
  <Serializable()> Public Class AlertUser
    Inherits MxBusinessObject

    Sub New()
      ' This constructor can be used to create a new instance
    End Sub

    Sub New(ByVal alertID As Integer, ByVal forUser As Long, ByVal acknowledgedOn As Date?, ByVal postponedTil As Date?)
      Me.New()
      _alertID = alertID
      _forUser = forUser
      _acknowledgedOn = acknowledgedOn
      _postponedTil = postponedTil
    End Sub

    ''' <summary>
    ''' Reads the current row without calling Read. The nullable dates are read with Nothing as
    ''' their default and the ids with MinValue.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      Me.New()
      _alertID = MxDataUtility.TryGetValueFromReader(reader, "AlertID", Integer.MinValue)
      _forUser = MxDataUtility.TryGetValueFromReader(reader, "ForUser", Long.MinValue)
      _acknowledgedOn = MxDataUtility.TryGetValueFromReader(Of Date?)(reader, "AcknowledgedOn", Nothing)
      _postponedTil = MxDataUtility.TryGetValueFromReader(Of Date?)(reader, "PostponedTil", Nothing)
      If (closeAfterRead) Then reader.Close()
    End Sub

    Sub New(ByVal dictionary As IDictionary)
      Me.New()
      _alertID = MxDataUtility.TryGetValueFromDictionary(dictionary, "AlertID", Integer.MinValue)
      _forUser = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForUser", Long.MinValue)
      _acknowledgedOn = MxDataUtility.TryGetValueFromDictionary(Of Date?)(dictionary, "AcknowledgedOn", Nothing)
      _postponedTil = MxDataUtility.TryGetValueFromDictionary(Of Date?)(dictionary, "PostponedTil", Nothing)
    End Sub


#Region "Properties"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _alertID As Integer
    Public Overridable Property AlertID() As Integer
      Get
        Return _alertID
      End Get
      Set(value As Integer)
        ' Assigns even when the value is unchanged, so every set invalidates Items.
        _alertID = value
        _items = Nothing
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _forUser As Long
    Public Overridable Property ForUser() As Long
      Get
        Return _forUser
      End Get
      Set(value As Long)
        _forUser = value
        _items = Nothing
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _acknowledgedOn As Date?
    Public Overridable Property AcknowledgedOn() As Date?
      Get
        Return _acknowledgedOn
      End Get
      Set(value As Date?)
        _acknowledgedOn = value
        _items = Nothing
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _postponedTil As Date?
    Public Overridable Property PostponedTil() As Date?
      Get
        Return _postponedTil
      End Get
      Set(value As Date?)
        _postponedTil = value
        _items = Nothing
      End Set
    End Property

#End Region

    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
      Get
        ' Built from the four backing fields. The keys match those the dictionary constructor
        ' looks up, so Items can be passed back into it.
        If _items Is Nothing Then
          _items = New Dictionary(Of String, Object)
          _items.Add("AlertID", _alertID)
          _items.Add("ForUser", _forUser)
          _items.Add("AcknowledgedOn", _acknowledgedOn)
          _items.Add("PostponedTil", _postponedTil)
        End If
        Return _items
      End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As AlertUser
    Public Shared ReadOnly Property Empty() As AlertUser
      Get
        ' The instance is filled in before it is stored in _empty. It is then shared, so changes
        ' made to it reach every later caller of Empty.
        If _empty Is Nothing Then
          Dim emptyInstance As New AlertUser
          With emptyInstance
            .AlertID = Integer.MinValue
            .ForUser = Long.MinValue
            .AcknowledgedOn = Nothing
            .PostponedTil = Nothing
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property

    ''' <summary>
    ''' Lists the four properties in Items order; CreateReader gets them through
    ''' ReaderPropertyInformation.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
      Dim _result As New PropertyInfoCollection
      Dim _type As System.Type = GetType(AlertUser)
      _result.Add(_type.GetProperty("AlertID"))
      _result.Add(_type.GetProperty("ForUser"))
      _result.Add(_type.GetProperty("AcknowledgedOn"))
      _result.Add(_type.GetProperty("PostponedTil"))
      Return _result
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      Return PropertyInformation()
    End Function

  End Class


  <Serializable()> Public Class AlertUserList
    Inherits List(Of AlertUser)

    Sub New()
    End Sub

    ''' <summary>
    ''' The Finally block closes the reader even if building a row throws, but only when
    ''' closeAfterRead is True and the reader is not already closed.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      Try
        While (reader.Read())
          Add(New AlertUser(reader, False))
        End While
      Finally
        If (Not reader.IsClosed AndAlso closeAfterRead) Then reader.Close()
      End Try
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
      ' Copies the element references into a new list typed by the base class.
      Return New List(Of MxBusinessObject)(ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of AlertUser)
      Return New MxBusinessObjectDataReader(Of AlertUser)(Me, Brinofen.BusinessObjects.BaseSystem.AutoNotification.AlertUser.ReaderPropertyInformation)
    End Function

  End Class
End Namespace
