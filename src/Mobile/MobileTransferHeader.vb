' Carries the header of a mobile stock transfer: source and target entity ids, three dates, the
' user, a comment, direction and status text, and a creation date. Every setter stores only a
' changed value, clears the cached Items dictionary and raises OnPropertyChanged, so Items always
' rebuilds from current fields. The full and dictionary constructors write fields without events.
' The copy constructor goes through the setters. Empty supplies one shared sentinel instance, and
' PropertyInformation and ReaderPropertyInformation give reflection data for all twelve
' properties.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Mobile
<Serializable> _
Public Class MobileTransferHeader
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
    Private _transferFromStoreDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferToStoreDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _comment As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferDirection As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferStatus As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _createDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MobileTransferHeader

    Public Overridable Property Id() As Long
        Get
            Return _id
        End Get
        Set(ByVal value As Long)
            ' CObj of a Long is never Nothing, so the test comes down to Not _id.Equals(value).
            ' Assigning the current id again does nothing: no cache reset and no event.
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
            ' DateTime.Equals compares ticks only and ignores Kind. Assigning a Utc value with the
            ' same ticks as the stored Local one counts as no change, and the old Kind is kept.
            If (CObj(_applyDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _applyDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_applyDate) IsNot Nothing)) Then
                _applyDate = value
                _items = Nothing
                OnPropertyChanged("ApplyDate")
            End If
        End Set
    End Property

    Public Overridable Property TransferFromStoreDate() As Date
        Get
            Return _transferFromStoreDate
        End Get
        Set(ByVal value As Date)
            If (CObj(_transferFromStoreDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transferFromStoreDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferFromStoreDate) IsNot Nothing)) Then
                _transferFromStoreDate = value
                _items = Nothing
                OnPropertyChanged("TransferFromStoreDate")
            End If
        End Set
    End Property

    Public Overridable Property TransferToStoreDate() As Date
        Get
            Return _transferToStoreDate
        End Get
        Set(ByVal value As Date)
            If (CObj(_transferToStoreDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transferToStoreDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferToStoreDate) IsNot Nothing)) Then
                _transferToStoreDate = value
                _items = Nothing
                OnPropertyChanged("TransferToStoreDate")
            End If
        End Set
    End Property

    Public Overridable Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            ' For strings the null clauses do matter. Nothing to "x" and "x" to Nothing both count
            ' as changes, while Nothing to Nothing does not. OrElse stops before _userName.Equals
            ' is reached when _userName is Nothing. The comparison is ordinal and case-sensitive,
            ' so "a" to "A" raises an event.
            If (_userName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _userName.Equals(value)) OrElse (value Is Nothing AndAlso _userName IsNot Nothing)) Then
                _userName = value
                _items = Nothing
                OnPropertyChanged("UserName")
            End If
        End Set
    End Property

    Public Overridable Property UserId() As Long
        Get
            Return _userId
        End Get
        Set(ByVal value As Long)
            If (CObj(_userId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _userId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_userId) IsNot Nothing)) Then
                _userId = value
                _items = Nothing
                OnPropertyChanged("UserId")
            End If
        End Set
    End Property

    Public Overridable Property Comment() As String
        Get
            Return _comment
        End Get
        Set(ByVal value As String)
            If (_comment Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _comment.Equals(value)) OrElse (value Is Nothing AndAlso _comment IsNot Nothing)) Then
                _comment = value
                _items = Nothing
                OnPropertyChanged("Comment")
            End If
        End Set
    End Property

    Public Overridable Property TransferDirection() As String
        Get
            Return _transferDirection
        End Get
        Set(ByVal value As String)
            If (_transferDirection Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _transferDirection.Equals(value)) OrElse (value Is Nothing AndAlso _transferDirection IsNot Nothing)) Then
                _transferDirection = value
                _items = Nothing
                OnPropertyChanged("TransferDirection")
            End If
        End Set
    End Property

    Public Overridable Property TransferStatus() As String
        Get
            Return _transferStatus
        End Get
        Set(ByVal value As String)
            If (_transferStatus Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _transferStatus.Equals(value)) OrElse (value Is Nothing AndAlso _transferStatus IsNot Nothing)) Then
                _transferStatus = value
                _items = Nothing
                OnPropertyChanged("TransferStatus")
            End If
        End Set
    End Property

    Public Overridable Property CreateDate() As Date
        Get
            Return _createDate
        End Get
        Set(ByVal value As Date)
            If (CObj(_createDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _createDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_createDate) IsNot Nothing)) Then
                _createDate = value
                _items = Nothing
                OnPropertyChanged("CreateDate")
            End If
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns fields directly, so no change events fire. String arguments are stored as given,
    ''' including Nothing.
    ''' </summary>
    Public Sub New(ByVal id As Long, ByVal fromEntityId As Long, ByVal toEntityId As Long, ByVal applyDate As Date, ByVal transferFromStoreDate As Date, ByVal transferToStoreDate As Date, ByVal userName As String, ByVal userId As Long, ByVal comment As String, ByVal transferDirection As String, ByVal transferStatus As String, ByVal createDate As Date)
        _id = id
        _fromEntityId = fromEntityId
        _toEntityId = toEntityId
        _applyDate = applyDate
        _transferFromStoreDate = transferFromStoreDate
        _transferToStoreDate = transferToStoreDate
        _userName = userName
        _userId = userId
        _comment = comment
        _transferDirection = transferDirection
        _transferStatus = transferStatus
        _createDate = createDate
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' Each fallback argument matches the value Empty assigns to the same property:
        ' Long.MinValue for ids, MxConstants.DATETIME_NULL for dates and String.Empty for text.
        _id = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "Id", Long.MinValue)
        _fromEntityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "FromEntityId", Long.MinValue)
        _toEntityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ToEntityId", Long.MinValue)
        _applyDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "ApplyDate", MxConstants.DATETIME_NULL)
        _transferFromStoreDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "TransferFromStoreDate", MxConstants.DATETIME_NULL)
        _transferToStoreDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "TransferToStoreDate", MxConstants.DATETIME_NULL)
        ' Text fields use String.Empty rather than Nothing as their fallback. The default
        ' constructor instead leaves them Nothing, so the two kinds of blank differ under the
        ' string setters and in Items.
        _userName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UserName", String.Empty)
        _userId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "UserId", Long.MinValue)
        _comment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Comment", String.Empty)
        _transferDirection = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransferDirection", String.Empty)
        _transferStatus = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransferStatus", String.Empty)
        _createDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "CreateDate", MxConstants.DATETIME_NULL)
    End Sub

    ''' <summary>
    ''' Copies through the property setters, so events fire on the new object only where a source
    ''' value differs from that object's defaults. A source with Id 0 and UserName Nothing raises no
    ''' Id or UserName event, while Comment "x" raises one. A source of Nothing throws
    ''' NullReferenceException at the first member access.
    ''' </summary>
    Public Sub New(ByVal source As MobileTransferHeader)
        With source
            Me.Id = .Id
            Me.FromEntityId = .FromEntityId
            Me.ToEntityId = .ToEntityId
            Me.ApplyDate = .ApplyDate
            Me.TransferFromStoreDate = .TransferFromStoreDate
            Me.TransferToStoreDate = .TransferToStoreDate
            Me.UserName = .UserName
            Me.UserId = .UserId
            Me.Comment = .Comment
            Me.TransferDirection = .TransferDirection
            Me.TransferStatus = .TransferStatus
            Me.CreateDate = .CreateDate
        End With
    End Sub

    ''' <summary>
    ''' Built on demand with one entry per property, keyed by property name in the same order as
    ''' PropertyInformation. Date and Long values are boxed copies, and strings are immutable, so
    ''' changing the dictionary never reaches the fields.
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
                _items.Add("TransferFromStoreDate", _transferFromStoreDate)
                _items.Add("TransferToStoreDate", _transferToStoreDate)
                ' Holds Nothing when the header came from the default or full constructor with no
                ' user name.
                _items.Add("UserName", _userName)
                _items.Add("UserId", _userId)
                _items.Add("Comment", _comment)
                _items.Add("TransferDirection", _transferDirection)
                _items.Add("TransferStatus", _transferStatus)
                _items.Add("CreateDate", _createDate)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Created once and then shared by all callers, so changes made through its setters are visible
    ''' to everyone who later reads Empty. Each value goes through a setter on a new instance. Every
    ''' sentinel here differs from the type default (zero, Nothing or the default Date), so each
    ''' assignment raises its change event.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MobileTransferHeader
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New MobileTransferHeader()
                With emptyInstance
                    .Id = Long.MinValue
                    .FromEntityId = Long.MinValue
                    .ToEntityId = Long.MinValue
                    .ApplyDate = MxConstants.DATETIME_NULL
                    .TransferFromStoreDate = MxConstants.DATETIME_NULL
                    .TransferToStoreDate = MxConstants.DATETIME_NULL
                    .UserName = String.Empty
                    .UserId = Long.MinValue
                    .Comment = String.Empty
                    .TransferDirection = String.Empty
                    .TransferStatus = String.Empty
                    .CreateDate = MxConstants.DATETIME_NULL
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#Region "Property Info"
    ''' <summary>
    ''' Builds a new collection per call from Type.GetProperty lookups by name. Renaming a property
    ''' without updating its string here makes GetProperty return Nothing for that entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection 
        Dim results As New PropertyInfoCollection
        With GetType(MobileTransferHeader)
            results.Add(.GetProperty("Id"))
            results.Add(.GetProperty("FromEntityId"))
            results.Add(.GetProperty("ToEntityId"))
            results.Add(.GetProperty("ApplyDate"))
            results.Add(.GetProperty("TransferFromStoreDate"))
            results.Add(.GetProperty("TransferToStoreDate"))
            results.Add(.GetProperty("UserName"))
            results.Add(.GetProperty("UserId"))
            results.Add(.GetProperty("Comment"))
            results.Add(.GetProperty("TransferDirection"))
            results.Add(.GetProperty("TransferStatus"))
            results.Add(.GetProperty("CreateDate"))
        End With
        Return results
    End Function

    ''' <summary>
    ''' Readers use exactly the property set from PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()   
    End Function

#End Region

End Class

End Namespace
