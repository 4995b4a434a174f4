' Holds a transfer request header: an id, source and target entity ids, an apply date and a
' direction string. Setters store only changed values, clear the cached Items dictionary and raise
' OnPropertyChanged, so Items is rebuilt from fields on its next read. The full and dictionary
' constructors fill fields without events. Empty returns one shared instance holding the sentinels
' that the dictionary constructor uses as fallbacks, and PropertyInformation lists the five
' properties for readers.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Mobile
<Serializable> _
Public Class MobileTransferRequestHeader
    Inherits Brinofen.Common.Domain.EntityBase

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _id As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fromEntityId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _toEntityId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _applyDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferDirection As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MobileTransferRequestHeader

    Public Overridable Property Id() As Long
        Get
            Return _id
        End Get
        Set(ByVal value As Long)
            ' The boxed Long is never Nothing, so the change test reduces to Not
            ' _id.Equals(value). Repeating the current id triggers nothing.
            If (CObj(_id) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _id.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_id) IsNot Nothing)) Then
                _id = value
                _items = Nothing
                OnPropertyChanged("Id")
            End If
        End Set
    End Property

    Public Overridable Property FromEntityId() As Long
        Get
            Return _fromEntityId
        End Get
        Set(ByVal value As Long)
            If (CObj(_fromEntityId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _fromEntityId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fromEntityId) IsNot Nothing)) Then
                _fromEntityId = value
                _items = Nothing
                OnPropertyChanged("FromEntityId")
            End If
        End Set
    End Property

    Public Overridable Property ToEntityId() As Long
        Get
            Return _toEntityId
        End Get
        Set(ByVal value As Long)
            If (CObj(_toEntityId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _toEntityId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_toEntityId) IsNot Nothing)) Then
                _toEntityId = value
                _items = Nothing
                OnPropertyChanged("ToEntityId")
            End If
        End Set
    End Property

    Public Overridable Property ApplyDate() As Date
        Get
            Return _applyDate
        End Get
        Set(ByVal value As Date)
            ' DateTime.Equals looks only at ticks. A value differing only in Kind is treated as
            ' unchanged and is not stored.
            If (CObj(_applyDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _applyDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_applyDate) IsNot Nothing)) Then
                _applyDate = value
                _items = Nothing
                OnPropertyChanged("ApplyDate")
            End If
        End Set
    End Property

    Public Overridable Property TransferDirection() As String
        Get
            Return _transferDirection
        End Get
        Set(ByVal value As String)
            ' OrElse evaluates the first clause first, so _transferDirection.Equals is never
            ' called while the field is Nothing. Nothing to a value and a value to Nothing count
            ' as changes. The comparison is ordinal and case-sensitive.
            If (_transferDirection Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _transferDirection.Equals(value)) OrElse (value Is Nothing AndAlso _transferDirection IsNot Nothing)) Then
                _transferDirection = value
                _items = Nothing
                OnPropertyChanged("TransferDirection")
            End If
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns fields directly, so no events fire. A Nothing direction stays Nothing.
    ''' </summary>
    Public Sub New(ByVal id As Long, ByVal fromEntityId As Long, ByVal toEntityId As Long, ByVal applyDate As Date, ByVal transferDirection As String)
        _id = id
        _fromEntityId = fromEntityId
        _toEntityId = toEntityId
        _applyDate = applyDate
        _transferDirection = transferDirection
    End Sub

    ''' <summary>
    ''' The fallback arguments mirror Empty's values. The direction falls back to String.Empty,
    ''' unlike the default constructor, which leaves it Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _id = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "Id", Long.MinValue)
        _fromEntityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "FromEntityId", Long.MinValue)
        _toEntityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ToEntityId", Long.MinValue)
        _applyDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "ApplyDate", MxConstants.DATETIME_NULL)
        _transferDirection = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransferDirection", String.Empty)
    End Sub

    ''' <summary>
    ''' Built on demand with keys matching the property names. Its values are copies, so editing the
    ''' dictionary does not change the header.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Id", _id)
                _items.Add("FromEntityId", _fromEntityId)
                _items.Add("ToEntityId", _toEntityId)
                _items.Add("ApplyDate", _applyDate)
                _items.Add("TransferDirection", _transferDirection)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Created on the first read and then returned as the same shared object, so setter changes to
    ''' it affect every later reader of Empty. Setting through the properties on a new instance
    ''' raises one event per property, since each sentinel differs from that property's default.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MobileTransferRequestHeader
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New MobileTransferRequestHeader()
                With emptyInstance
                    .Id = Long.MinValue
                    .FromEntityId = Long.MinValue
                    .ToEntityId = Long.MinValue
                    .ApplyDate = MxConstants.DATETIME_NULL
                    .TransferDirection = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#Region "Property Info"
    ''' <summary>
    ''' Builds a new collection on each call. Each string must equal a property name, because
    ''' GetProperty returns Nothing when no property matches.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection 
        Dim results As New PropertyInfoCollection
        With GetType(MobileTransferRequestHeader)
            results.Add(.GetProperty("Id"))
            results.Add(.GetProperty("FromEntityId"))
            results.Add(.GetProperty("ToEntityId"))
            results.Add(.GetProperty("ApplyDate"))
            results.Add(.GetProperty("TransferDirection"))
        End With
        Return results
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()   
    End Function

#End Region

End Class

End Namespace
