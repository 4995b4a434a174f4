' Defines an alert entity and a list of alerts. An alert can be filled from explicit values, from
' a data-reader row or from a dictionary keyed by column name. The reader path reads the alert's
' twelve columns, builds CreatingUser from the same row, and only then closes the reader if asked.
' AlertList drives that path row by row and keeps the reader open between rows. Setters clear the
' cached Items dictionary and raise a change notification only on a real change, so Items is
' rebuilt lazily from the current fields. PropertyInformation lists the same twelve properties
' that CreateReader hands to the list's data reader.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports System.Collections.ObjectModel
Imports Brinofen.Common.Data
Imports System.ComponentModel
Imports System.Reflection

Namespace BaseSystem.AutoNotification
  <Serializable()> Public Class Alert
    Inherits EntityBase
    ''' <summary>
    ''' Only NewExtended sets this, on the reader path; the dictionary and value constructors leave
    ''' it Nothing. It is not in Items or PropertyInformation, and its setter neither clears the
    ''' Items cache nor raises a change notification.
    ''' </summary>
    Private _creatingUser As BusinessUser
    Public Property CreatingUser() As BusinessUser
      Get
        Return _creatingUser
      End Get
      Set(ByVal value As BusinessUser)
        _creatingUser = value
      End Set
    End Property

    Sub New()
      ' This constructor can be used to create a new instance
    End Sub

    ''' <summary>
    ''' Assigns the backing fields directly instead of using the setters, so no change notifications
    ''' fire during construction and the Items cache stays unbuilt.
    ''' </summary>
    Sub New(ByVal alertID As Integer, ByVal createdByUser As Long, ByVal dateCreated As Date, ByVal subject As String, ByVal description As String, ByVal sentTo As String, ByVal startDate As Date, ByVal endDate As Date, ByVal frequency As Byte, ByVal autoOpen As Boolean, ByVal type As Byte, ByVal entityId As Long?)
      Me.New()
      _alertID = alertID
      _createdByUser = createdByUser
      _dateCreated = dateCreated
      _subject = subject
      _description = description
      _sentTo = sentTo
      _startDate = startDate
      _endDate = endDate
      _frequency = frequency
      _autoOpen = autoOpen
      _type = type
      _entityId = entityId
    End Sub

    ''' <summary>
    ''' Reads the row the reader is already on, since it never calls Read itself, and then closes
    ''' the reader.
    ''' </summary>
    Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
    End Sub

    Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      Me.New()
      ' Each call passes a default as its third argument. The numeric and date defaults match
      ' Empty's, but the strings default to Nothing here rather than String.Empty as in Empty and
      ' the dictionary constructor.
      _alertID = DataHelper.TryGetValueFromReader(reader, "AlertID", Integer.MinValue)
      _createdByUser = DataHelper.TryGetValueFromReader(reader, "CreatedByUser", Long.MinValue)
      _dateCreated = DataHelper.TryGetValueFromReader(reader, "DateCreated", MxConstants.DATETIME_NULL)
      _subject = DataHelper.TryGetValueFromReader(Of String)(reader, "Subject", Nothing)
      _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
      _sentTo = DataHelper.TryGetValueFromReader(Of String)(reader, "SentTo", Nothing)
      _startDate = DataHelper.TryGetValueFromReader(reader, "StartDate", MxConstants.DATETIME_NULL)
      _endDate = DataHelper.TryGetValueFromReader(reader, "EndDate", MxConstants.DATETIME_NULL)
      _frequency = DataHelper.TryGetValueFromReader(reader, "Frequency", CByte(0))
      _autoOpen = DataHelper.TryGetValueFromReader(reader, "AutoOpen", False)
      _type = DataHelper.TryGetValueFromReader(reader, "Type", CByte(0))
      _entityId = DataHelper.TryGetValueFromReader(Of Long?)(reader, "EntityId", Nothing)
      ' Runs after the alert columns are read and before the optional Close, because the creating
      ' user is read from the same current row.
      NewExtended(reader)
      If (closeAfterRead) Then reader.Close()
    End Sub

    ''' <summary>
    ''' Looks up the same keys that Items produces, so a dictionary taken from Items can be passed
    ''' back here. It does not call NewExtended, so CreatingUser stays Nothing.
    ''' </summary>
    Sub New(ByVal dictionary As IDictionary)
      Me.New()
      _alertID = DataHelper.TryGetValueFromDictionary(dictionary, "AlertID", Integer.MinValue)
      _createdByUser = DataHelper.TryGetValueFromDictionary(dictionary, "CreatedByUser", Long.MinValue)
      _dateCreated = DataHelper.TryGetValueFromDictionary(dictionary, "DateCreated", MxConstants.DATETIME_NULL)
      _subject = DataHelper.TryGetValueFromDictionary(dictionary, "Subject", String.Empty)
      _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
      _sentTo = DataHelper.TryGetValueFromDictionary(dictionary, "SentTo", String.Empty)
      _startDate = DataHelper.TryGetValueFromDictionary(dictionary, "StartDate", MxConstants.DATETIME_NULL)
      _endDate = DataHelper.TryGetValueFromDictionary(dictionary, "EndDate", MxConstants.DATETIME_NULL)
      _frequency = DataHelper.TryGetValueFromDictionary(dictionary, "Frequency", CByte(0))
      _autoOpen = DataHelper.TryGetValueFromDictionary(dictionary, "AutoOpen", False)
      _type = DataHelper.TryGetValueFromDictionary(dictionary, "Type", CByte(0))
      _entityId = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "EntityId", Nothing)
    End Sub

    Private Sub NewExtended(ByVal reader As IDataReader)
      ' The second argument is False, as for every per-row object built from a shared reader in
      ' this file. Any closing happens afterwards in the calling Alert constructor when
      ' closeAfterRead is True.
      CreatingUser = New BusinessUser(reader, False)
    End Sub

#Region "Properties"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _alertID As Integer
    Public Overridable Property AlertID() As Integer
      Get
        Return _alertID
      End Get
      Set(value As Integer)
        ' State changes only on a real change. Clearing _items forces Items to be rebuilt on its
        ' next read, and OnPropertyChanged is raised with the property's name.
        If _alertID <> value Then
          _alertID = value

          _items = Nothing
          OnPropertyChanged("AlertID")
        End If
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _createdByUser As Long
    Public Overridable Property CreatedByUser() As Long
      Get
        Return _createdByUser
      End Get
      Set(value As Long)
        If _createdByUser <> value Then
          _createdByUser = value

          _items = Nothing
          OnPropertyChanged("CreatedByUser")
        End If
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _dateCreated As DateTime
    Public Overridable Property DateCreated() As DateTime
      Get
        Return _dateCreated
      End Get
      Set(value As DateTime)
        If _dateCreated <> value Then
          _dateCreated = value

          _items = Nothing
          OnPropertyChanged("DateCreated")
        End If
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _subject As String
    Public Overridable Property Subject() As String
      Get
        Return _subject
      End Get
      Set(value As String)
        ' Null-aware test: the first clause catches Nothing to text, the second text to different
        ' text, the third text to Nothing. OrElse stops at the first true clause, so
        ' _subject.Equals is reached only when _subject is not Nothing. Nothing to "Hi" fires,
        ' "Hi" to "Hi" matches no clause, and "Hi" to "hi" fires because String.Equals is
        ' case-sensitive.
        If (_subject Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _subject.Equals(value)) OrElse (value Is Nothing AndAlso _subject IsNot Nothing) Then
          _subject = value

          _items = Nothing
          OnPropertyChanged("Subject")
        End If
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _description As String
    Public Overridable Property Description() As String
      Get
        Return _description
      End Get
      Set(value As String)
        If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
          _description = value

          _items = Nothing
          OnPropertyChanged("Description")
        End If
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _sentTo As String
    Public Overridable Property SentTo() As String
      Get
        Return _sentTo
      End Get
      Set(value As String)
        If (_sentTo Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sentTo.Equals(value)) OrElse (value Is Nothing AndAlso _sentTo IsNot Nothing) Then
          _sentTo = value

          _items = Nothing
          OnPropertyChanged("SentTo")
        End If
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _startDate As DateTime
    Public Overridable Property StartDate() As DateTime
      Get
        Return _startDate
      End Get
      Set(value As DateTime)
        If _startDate <> value Then
          _startDate = value

          _items = Nothing
          OnPropertyChanged("StartDate")
        End If
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _endDate As DateTime
    Public Overridable Property EndDate() As DateTime
      Get
        Return _endDate
      End Get
      Set(value As DateTime)
        If _endDate <> value Then
          _endDate = value

          _items = Nothing
          OnPropertyChanged("EndDate")
        End If
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _frequency As Byte
    Public Overridable Property Frequency() As Byte
      Get
        Return _frequency
      End Get
      Set(value As Byte)
        If _frequency <> value Then
          _frequency = value

          _items = Nothing
          OnPropertyChanged("Frequency")
        End If
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _autoOpen As Boolean
    Public Overridable Property AutoOpen() As Boolean
      Get
        Return _autoOpen
      End Get
      Set(value As Boolean)
        If _autoOpen <> value Then
          _autoOpen = value

          _items = Nothing
          OnPropertyChanged("AutoOpen")
        End If
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _type As Byte
    Public Overridable Property Type() As Byte
      Get
        Return _type
      End Get
      Set(value As Byte)
        If _type <> value Then
          _type = value

          _items = Nothing
          OnPropertyChanged("Type")
        End If
      End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entityId As Long?
    Public Overridable Property EntityId() As Long?
      Get
        Return _entityId
      End Get
      Set(value As Long?)
        ' Covers every case without a separate both-Nothing check. From 5 to Nothing, CObj gives
        ' Nothing, Long.Equals returns False and the change fires. From 5 to 5, the boxed Long is
        ' equal and nothing fires. From Nothing to Nothing, neither clause matches.
        If (Not _entityId.HasValue AndAlso value.HasValue) OrElse (_entityId.HasValue AndAlso Not _entityId.Value.Equals(CObj(value))) Then
          _entityId = value

          _items = Nothing
          OnPropertyChanged("EntityId")
        End If
      End Set
    End Property

#End Region

#Region "Enums"

    ''' <summary>
    ''' Values start at 1, so 0 matches no member of this enum.
    ''' </summary>
    Public Enum AlertTarget As Integer
      <EnumDescription("Employees in store")> AllInStore = 1
      <EnumDescription("Employees in zone")> AllInZone = 2
      <EnumDescription("Everyone")> Everyone = 3
      <EnumDescription("Manager")> NextManager = 4
      <EnumDescription("")> User = 5
      <EnumDescription("ContactType")> ContactType = 6
    End Enum

    ''' <summary>
    ''' Like AlertTarget, values start at 1 and each member carries display text through
    ''' EnumDescription.
    ''' </summary>
    Public Enum AlertType As Integer
      <EnumDescription("Critical")> Critical = 1
      <EnumDescription("Warning")> Warning = 2
      <EnumDescription("Information")> Information = 3
      <EnumDescription("Collaboration")> Collaboration = 4
      <EnumDescription("Labour Alert")> LabourAlert = 5
    End Enum

#End Region

    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps this computed dictionary out of XML serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
      Get
        ' Built from the backing fields rather than the properties, and kept until a setter clears
        ' it. Editing the returned dictionary does not change the alert's fields.
        If _items Is Nothing Then
          _items = New Dictionary(Of String, Object)
          _items.Add("AlertID", _alertID)
          _items.Add("CreatedByUser", _createdByUser)
          _items.Add("DateCreated", _dateCreated)
          _items.Add("Subject", _subject)
          _items.Add("Description", _description)
          _items.Add("SentTo", _sentTo)
          _items.Add("StartDate", _startDate)
          _items.Add("EndDate", _endDate)
          _items.Add("Frequency", _frequency)
          _items.Add("AutoOpen", _autoOpen)
          _items.Add("Type", _type)
          _items.Add("EntityId", _entityId)
        End If
        Return _items
      End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As Alert
    Public Shared ReadOnly Property Empty() As Alert
      Get
        ' Created once on first access and then shared by every caller, so changes made to it are
        ' seen by all later users of Empty. The values go through the setters, so each one that
        ' differs from the field's current value raises a notification; EntityId is already
        ' Nothing and raises none.
        If _empty Is Nothing Then
          _empty = New Alert
          With _empty
            .AlertID = Integer.MinValue
            .CreatedByUser = Long.MinValue
            .DateCreated = MxConstants.DATETIME_NULL
            .Subject = String.Empty
            .Description = String.Empty
            .SentTo = String.Empty
            .StartDate = MxConstants.DATETIME_NULL
            .EndDate = MxConstants.DATETIME_NULL
            .Frequency = CByte(0)
            .AutoOpen = False
            .Type = CByte(0)
            .EntityId = Nothing
          End With
        End If
        Return _empty
      End Get
    End Property

    ''' <summary>
    ''' Returns a new collection on each call, listing the twelve persisted properties in Items
    ''' order and leaving out CreatingUser. GetProperty returns Nothing for an unknown name, so
    ''' renaming a property means renaming it here too.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
      Dim _result As New PropertyInfoCollection
      Dim _type As System.Type = GetType(Alert)
      _result.Add(_type.GetProperty("AlertID"))
      _result.Add(_type.GetProperty("CreatedByUser"))
      _result.Add(_type.GetProperty("DateCreated"))
      _result.Add(_type.GetProperty("Subject"))
      _result.Add(_type.GetProperty("Description"))
      _result.Add(_type.GetProperty("SentTo"))
      _result.Add(_type.GetProperty("StartDate"))
      _result.Add(_type.GetProperty("EndDate"))
      _result.Add(_type.GetProperty("Frequency"))
      _result.Add(_type.GetProperty("AutoOpen"))
      _result.Add(_type.GetProperty("Type"))
      _result.Add(_type.GetProperty("EntityId"))
      Return _result
    End Function

    ''' <summary>
    ''' AlertList.CreateReader uses this, and it returns the same collection as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      Return PropertyInformation()
    End Function

  End Class


  ''' <summary>
  ''' A list of alerts with helpers to fill it from a reader and to hand it on as a reader or as a
  ''' base-type list.
  ''' </summary>
  <Serializable()> Public Class AlertList
    Inherits List(Of Alert)

    Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of Alert))
      MyBase.New(collection)
    End Sub

    Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
    End Sub

    Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      ' Each row becomes one Alert built with closeAfterRead False, so the reader stays open for
      ' the next Read. Each Alert also takes its CreatingUser from that same row.
      While (reader.Read())
        Add(New Alert(reader, False))
      End While
      ' Skips Close when the reader is already closed. There is no Try block, so if an exception
      ' is thrown while reading, closing is left to the caller.
      If (reader.IsClosed) Then
        Return
      End If
      If (closeAfterRead) Then reader.Close()
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
      ' ToArray copies the references, so the new list holds the same Alert objects, but adding to
      ' or removing from it does not affect this list.
      Return New List(Of EntityBase)(ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of Alert)
      ' Hands the reader this list plus the twelve persisted properties from
      ' ReaderPropertyInformation, so CreatingUser is not among them.
      Return New MxBusinessObjectDataReader(Of Alert)(Me, Brinofen.BusinessObjects.BaseSystem.AutoNotification.Alert.ReaderPropertyInformation)
    End Function

  End Class

End Namespace
