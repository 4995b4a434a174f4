' Holds one user record as an EntityBase entity that can be built field by field, loaded from a
' DataRow, an IDataReader or an IDictionary, or copied from another instance. Tracked properties
' raise OnPropertyChanged only when the value really changes, and then drop the lazily built Items
' dictionary so the next read rebuilds it from the current fields. Absent data is marked with
' sentinels such as Int64.MinValue, Int32.MinValue and MxConstants.DATETIME_NULL, and the shared
' Empty instance carries those same sentinels. PropertyInformation lists the subset of properties
' that BusinessUserList hands to its data reader.
Option Explicit On 
Option Strict On

Imports RENVATEC.Utilities
Imports System
Imports System.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports System.Reflection
Imports RENVATEC.Utilities.Extensions
Imports Brinofen.Common.Data
Imports System.Collections.Generic
Imports System.Diagnostics

''' <summary>
''' Binary serialization captures the instance fields, including an Items cache if one has been
''' built; the Shared _empty field belongs to no instance and is not serialized with it.
''' </summary>
<Serializable()> _
Public Class BusinessUser
  Inherits EntityBase

#Region "Fields"
  ''' <summary>
  ''' Preference fields: their properties are plain accessors that raise no change notification and
  ''' leave the Items cache alone. No constructor sets them, and they appear in neither Items nor
  ''' PropertyInformation.
  ''' </summary>
  Private _culture As String
  Private _permission As Permission
  Private _webSiteHost As String
  Private _skinId As Short
  Private _passwordIsBeingReset As Boolean

  ''' <summary>
  ''' DebuggerBrowsable Never hides each backing field from debugger variable windows, so only the
  ''' matching property shows there.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _userID As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _userName As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entityID As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entityTypeID As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _firstName As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _lastName As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _employeeID As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _employeeNumber As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _ipAddress As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _passwordLastChanged As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _passwordVersion As Short?
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _userPassword As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _pinSalt As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _logonsSinceExpiry As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _passwordPolicyExempt As Boolean
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _user_Email As String
  ''' <summary>
  ''' Lazily created shared instance returned by Empty; FullName and FirstandLastName compare
  ''' against it by reference.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As BusinessUser
  ''' <summary>
  ''' Cache of field values, built on the first read of Items and set to Nothing by each tracked
  ''' setter on a real change, so a later read reflects the new values.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

  Public ReadOnly Property FullName() As String
    Get
      ' This is a reference test against the shared Empty instance, so a different BusinessUser
      ' holding identical sentinel values is not treated as empty and gets formatted normally.
      If (Me Is [Empty]) Then
        Return String.Empty
      Else
        ' Example: FirstName "A", LastName "B" and UserID 42 yield "A B - 42". A name part that is
        ' Nothing formats as an empty string.
        Return String.Format("{0} {1} - {2}", Me.FirstName, Me.LastName, UserID)
      End If
    End Get
  End Property

  Public ReadOnly Property FirstandLastName() As String
    Get
      If (Me Is Empty) Then
        Return String.Empty
      Else
        Return String.Format("{0} {1}", Me.FirstName, Me.LastName)
      End If
    End Get
  End Property

  Public ReadOnly Property DisplayName() As String
    Get
      ' Unlike FirstandLastName, this does not check for Empty, so the Empty instance formats as a
      ' single space between two empty names.
      Return String.Format("{0} {1}", Me.FirstName, Me.LastName)
    End Get
  End Property

  '** Preferences

  Public Property Culture() As String
    Get
      Return _culture
    End Get
    Set(ByVal value As String)
      _culture = value
    End Set
  End Property

  Public Property Permission() As Permission
    Get
      Return _permission
    End Get
    Set(ByVal value As Permission)
      _permission = value
    End Set
  End Property

  Public Property WebSiteHost() As String
    Get
      Return _webSiteHost
    End Get
    Set(ByVal value As String)
      _webSiteHost = value
    End Set
  End Property

  Public Property SkinId() As Short
    Get
      Return _skinId
    End Get
    Set(ByVal value As Short)
      _skinId = value
    End Set
  End Property

  Public Property PasswordIsBeingReset() As Boolean
    Get
      Return _passwordIsBeingReset
    End Get
    Set(ByVal value As Boolean)
      _passwordIsBeingReset = value
    End Set
  End Property

  Public Shared ReadOnly Property System() As BusinessUser
    Get
      ' Builds a fresh instance on every call, so two reads return different objects and changes
      ' made to one are not seen on the next read. The With block goes through the setters, and
      ' UserID is 0 rather than Empty's Int64.MinValue.
      Return New BusinessUser With {.UserID = 0, .UserName = "System", .EntityID = 1, .EntityTypeID = 1, .FirstName = "System", _
                                    .LastName = "User", .EmployeeID = Int64.MinValue, .EmployeeNumber = String.Empty, .IpAddress = String.Empty}
    End Get
  End Property

#End Region

#Region "Public Methods"

  Public  Overloads Function HasPermission(ByVal task As Permission.Task) As Boolean
    ' Delegates the check to the Permission value. No constructor here assigns Permission, so
    ' callers set it through its property before checking.
    Return Permission.HasPermission(task)
  End Function

  Public  Overloads Function HasPermission(ByVal task As Permission.WebServicePermissionEnum) As Boolean
    Return Permission.HasPermission(task)
  End Function

  Public Shared Function CompareBusinessUserByName(ByVal x As BusinessUser, ByVal y As BusinessUser) As Integer
    ' Fits the Comparison(Of BusinessUser) shape, so it can be passed to List.Sort. It orders by
    ' FullName with the current culture, and the UserID suffix breaks ties between equal names as
    ' text, so "A B - 10" sorts before "A B - 9". Neither argument may be Nothing, because
    ' FullName is read from each.
    Return [String].Compare(x.FullName, y.FullName)
  End Function
#End Region

#Region "Entity Properties"

  Public Overridable Property UserID() As Long
    Get
      Return _userID
    End Get
    Set(ByVal value As Long)
      ' Only a real change clears the cache and notifies; assigning the same number does nothing.
      If Not _userID.Equals(value) Then
        _userID = value
        ' Drops the Items cache. Every tracked setter does the same, so Items is rebuilt from the
        ' fields on its next read.
        _items = Nothing
        ' Raised after the field and cache are updated, so handlers already see the new value.
        OnPropertyChanged("UserID")
      End If
    End Set
  End Property

  Public Overridable Property UserName() As String
    Get
      Return _userName
    End Get
    Set(ByVal value As String)
      ' The three clauses cover Nothing on either side: Nothing to text, text to different text,
      ' and text to Nothing all count as changes. Equals is only reached when _userName is not
      ' Nothing. String Equals is ordinal and case-sensitive, so changing "abc" to "ABC" counts as
      ' a change.
      If (_userName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _userName.Equals(value)) OrElse (value Is Nothing AndAlso _userName IsNot Nothing)) Then
        _userName = value
        _items = Nothing
        OnPropertyChanged("UserName")
      End If
    End Set
  End Property

  Public Overridable Property EntityID() As Long
    Get
      Return _entityID
    End Get
    Set(ByVal value As Long)
      If Not _entityID.Equals(value) Then
        _entityID = value
        _items = Nothing
        OnPropertyChanged("EntityID")
      End If
    End Set
  End Property

  Public Overridable Property EntityTypeID() As Long
    Get
      Return _entityTypeID
    End Get
    Set(ByVal value As Long)
      If Not _entityTypeID.Equals(value) Then
        _entityTypeID = value
        _items = Nothing
        OnPropertyChanged("EntityTypeID")
      End If
    End Set
  End Property

  Public Overridable Property FirstName() As String
    Get
      Return _firstName
    End Get
    Set(ByVal value As String)
      If (_firstName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _firstName.Equals(value)) OrElse (value Is Nothing AndAlso _firstName IsNot Nothing)) Then
        _firstName = value
        _items = Nothing
        OnPropertyChanged("FirstName")
      End If
    End Set
  End Property

  Public Overridable Property LastName() As String
    Get
      Return _lastName
    End Get
    Set(ByVal value As String)
      If (_lastName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _lastName.Equals(value)) OrElse (value Is Nothing AndAlso _lastName IsNot Nothing)) Then
        _lastName = value
        _items = Nothing
        OnPropertyChanged("LastName")
      End If
    End Set
  End Property

  Public Overridable Property EmployeeID() As Long
    Get
      Return _employeeID
    End Get
    Set(ByVal value As Long)
      If Not _employeeID.Equals(value) Then
        _employeeID = value
        _items = Nothing
        OnPropertyChanged("EmployeeID")
      End If
    End Set
  End Property

  Public Overridable Property EmployeeNumber() As String
    Get
      Return _employeeNumber
    End Get
    Set(ByVal value As String)
      If (_employeeNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _employeeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _employeeNumber IsNot Nothing)) Then
        _employeeNumber = value
        _items = Nothing
        OnPropertyChanged("EmployeeNumber")
      End If
    End Set
  End Property

  Public Overridable Property IpAddress() As String
    Get
      Return _ipAddress
    End Get
    Set(ByVal value As String)
      If (_ipAddress Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _ipAddress.Equals(value)) OrElse (value Is Nothing AndAlso _ipAddress IsNot Nothing)) Then
        _ipAddress = value
        _items = Nothing
        OnPropertyChanged("IpAddress")
      End If
    End Set
  End Property

  Public Overridable Property PasswordLastChanged() As DateTime
    Get
      Return _passwordLastChanged
    End Get
    Set(ByVal value As DateTime)
      ' DateTime equality compares ticks only, so a value that differs just in its Kind counts as
      ' unchanged and raises no notification.
      If Not _passwordLastChanged.Equals(value) Then
        _passwordLastChanged = value
        _items = Nothing
        OnPropertyChanged("PasswordLastChanged")
      End If
    End Set
  End Property

  Public Overridable Property PasswordVersion() As Short?
    Get
      Return _passwordVersion
    End Get
    Set(ByVal value As Short?)
      ' For the nullable Short, Is Nothing means no value. The first and third clauses cover a
      ' value appearing or disappearing, and Equals compares two present values: 3 to 4 is a
      ' change, while Nothing to Nothing is not.
      If (_passwordVersion Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _passwordVersion.Equals(value)) OrElse (value Is Nothing AndAlso _passwordVersion IsNot Nothing)) Then
        _passwordVersion = value
        _items = Nothing
        OnPropertyChanged("PasswordVersion")
      End If
    End Set
  End Property

  Public Overridable Property UserPassword() As String
    Get
      Return _userPassword
    End Get
    Set(ByVal value As String)
      If (_userPassword Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _userPassword.Equals(value)) OrElse (value Is Nothing AndAlso _userPassword IsNot Nothing)) Then
        _userPassword = value
        _items = Nothing
        OnPropertyChanged("UserPassword")
      End If
    End Set
  End Property

  Public Overridable Property PinSalt() As String
    Get
      Return _pinSalt
    End Get
    Set(ByVal value As String)
      If (_pinSalt Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _pinSalt.Equals(value)) OrElse (value Is Nothing AndAlso _pinSalt IsNot Nothing)) Then
        _pinSalt = value
        _items = Nothing
        OnPropertyChanged("PinSalt")
      End If
    End Set
  End Property

  Public Overridable Property LogonsSinceExpiry() As Integer
    Get
      Return _logonsSinceExpiry
    End Get
    Set(ByVal value As Integer)
      If Not _logonsSinceExpiry.Equals(value) Then
        _logonsSinceExpiry = value
        _items = Nothing
        OnPropertyChanged("LogonsSinceExpiry")
      End If
    End Set
  End Property

  Public Overridable Property PasswordPolicyExempt() As Boolean
    Get
      Return _passwordPolicyExempt
    End Get
    Set(ByVal value As Boolean)
      If Not _passwordPolicyExempt.Equals(value) Then
        _passwordPolicyExempt = value
        _items = Nothing
        OnPropertyChanged("PasswordPolicyExempt")
      End If
    End Set
  End Property

  Public Overridable Property User_Email() As String
    Get
      Return _user_Email
    End Get
    Set(ByVal value As String)
      If (_user_Email Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _user_Email.Equals(value)) OrElse (value Is Nothing AndAlso _user_Email IsNot Nothing)) Then
        _user_Email = value
        _items = Nothing
        OnPropertyChanged("User_Email")
      End If
    End Set
  End Property

#End Region

#Region "Constructors"

  ''' <summary>
  ''' Leaves every field at its type default (0, Nothing, False) with Items unbuilt; Empty and
  ''' System start from here and fill values in through the setters.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal userID As Long, ByVal userName As String, ByVal entityID As Long, ByVal entityTypeID As Long, ByVal firstName As String, ByVal lastName As String, ByVal employeeID As Long, ByVal employeeNumber As String, ByVal ipAddress As String, ByVal passwordLastChanged As DateTime, ByVal passwordVersion As Short?, ByVal userPassword As String, ByVal pinSalt As String, ByVal logonsSinceExpiry As Integer, ByVal passwordPolicyExempt As Boolean, ByVal user_Email As String)
    ' Writes fields directly rather than through the setters, so no OnPropertyChanged is raised.
    ' Like the loaders, and unlike the copy constructor, it sets UserPassword, PinSalt and
    ' PasswordVersion.
    Me._userID = userID
    Me._userName = userName
    Me._entityID = entityID
    Me._entityTypeID = entityTypeID
    Me._firstName = firstName
    Me._lastName = lastName
    Me._employeeID = employeeID
    Me._employeeNumber = employeeNumber
    Me._ipAddress = ipAddress
    Me._passwordLastChanged = passwordLastChanged
    Me._passwordVersion = passwordVersion
    Me._userPassword = userPassword
    Me._pinSalt = pinSalt
    Me._logonsSinceExpiry = logonsSinceExpiry
    Me._passwordPolicyExempt = passwordPolicyExempt
    Me._user_Email = user_Email
  End Sub

  Public Sub New(ByVal row As DataRow)
    ' Each column is read with an explicit fallback: Int64.MinValue for IDs, Nothing for text,
    ' MxConstants.DATETIME_NULL for the date, Int32.MinValue for the logon count and False for the
    ' exemption flag. These match the sentinels Empty uses, except that Empty holds String.Empty
    ' for text.
    Me._userID = DataHelper.TryGetValueFromRow(Of Long)(row, "UserID", Int64.MinValue)
    Me._userName = DataHelper.TryGetValueFromRow(Of String)(row, "UserName", Nothing)
    Me._entityID = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", Int64.MinValue)
    Me._entityTypeID = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityTypeID", Int64.MinValue)
    Me._firstName = DataHelper.TryGetValueFromRow(Of String)(row, "FirstName", Nothing)
    Me._lastName = DataHelper.TryGetValueFromRow(Of String)(row, "LastName", Nothing)
    Me._employeeID = DataHelper.TryGetValueFromRow(Of Long)(row, "EmployeeID", Int64.MinValue)
    Me._employeeNumber = DataHelper.TryGetValueFromRow(Of String)(row, "EmployeeNumber", Nothing)
    Me._ipAddress = DataHelper.TryGetValueFromRow(Of String)(row, "IpAddress", Nothing)
    Me._passwordLastChanged = DataHelper.TryGetValueFromRow(Of DateTime)(row, "PasswordLastChanged", MxConstants.DATETIME_NULL)
    Me._userPassword = DataHelper.TryGetValueFromRow(Of String)(row, "UserPassword", Nothing)
    ' The column is read as "PINSalt", while Items publishes the value under the key "PinSalt".
    Me._pinSalt = DataHelper.TryGetValueFromRow(Of String)(row, "PINSalt", Nothing)
    Me._passwordVersion = DataHelper.TryGetValueFromRow(Of Short?)(row, "PasswordVersion", Nothing)
    Me._logonsSinceExpiry = DataHelper.TryGetValueFromRow(Of Integer)(row, "LogonsSinceExpiry", Int32.MinValue)
    Me._passwordPolicyExempt = DataHelper.TryGetValueFromRow(Of Boolean)(row, "PasswordPolicyExempt", False)
    Me._user_Email = DataHelper.TryGetValueFromRow(Of String)(row, "User_Email", Nothing)
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    ' Closes the reader after this single record; the list loader passes False instead so that one
    ' open reader can feed many rows.
    Me.New(reader, True)
  End Sub

  Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
    ' No Read call is made here, so the caller positions the reader on a row first, as
    ' BusinessUserList does in its loop.
    Me._userID = DataHelper.TryGetValueFromReader(Of Long)(reader, "UserID", Int64.MinValue)
    Me._userName = DataHelper.TryGetValueFromReader(Of String)(reader, "UserName", Nothing)
    Me._entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Int64.MinValue)
    Me._entityTypeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityTypeID", Int64.MinValue)
    Me._firstName = DataHelper.TryGetValueFromReader(Of String)(reader, "FirstName", Nothing)
    Me._lastName = DataHelper.TryGetValueFromReader(Of String)(reader, "LastName", Nothing)
    Me._employeeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EmployeeID", Int64.MinValue)
    Me._employeeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "EmployeeNumber", Nothing)
    Me._ipAddress = DataHelper.TryGetValueFromReader(Of String)(reader, "IpAddress", Nothing)
    Me._passwordLastChanged = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "PasswordLastChanged", MxConstants.DATETIME_NULL)
    Me._userPassword = DataHelper.TryGetValueFromReader(Of String)(reader, "UserPassword", Nothing)
    Me._pinSalt = DataHelper.TryGetValueFromReader(Of String)(reader, "PINSalt", Nothing)
    Me._passwordVersion = DataHelper.TryGetValueFromReader(Of Short?)(reader, "PasswordVersion", Nothing)
    Me._logonsSinceExpiry = DataHelper.TryGetValueFromReader(Of Integer)(reader, "LogonsSinceExpiry", Int32.MinValue)
    Me._passwordPolicyExempt = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "PasswordPolicyExempt", False)
    Me._user_Email = DataHelper.TryGetValueFromReader(Of String)(reader, "User_Email", Nothing)
    ' Closing happens only after all sixteen fields are read; with closeAfterRead False, the
    ' caller owns the reader's lifetime.
    If (closeAfterRead) Then reader.Close()
  End Sub


  Public Sub New(ByVal dictionary As IDictionary)
    Me._userID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "UserID", Int64.MinValue)
    ' Unlike the row and reader loaders, missing text here falls back to String.Empty, except
    ' UserPassword and PINSalt, which fall back to Nothing.
    Me._userName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UserName", String.Empty)
    Me._entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Int64.MinValue)
    Me._entityTypeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityTypeID", Int64.MinValue)
    Me._firstName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FirstName", String.Empty)
    Me._lastName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LastName", String.Empty)
    Me._employeeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EmployeeID", Int64.MinValue)
    Me._employeeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeNumber", String.Empty)
    Me._ipAddress = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "IpAddress", String.Empty)
    Me._passwordLastChanged = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "PasswordLastChanged", MxConstants.DATETIME_NULL)
    Me._userPassword = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UserPassword", Nothing)
    Me._pinSalt = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PINSalt", Nothing)
    Me._passwordVersion = DataHelper.TryGetValueFromDictionary(Of Short?)(dictionary, "PasswordVersion", Nothing)
    Me._logonsSinceExpiry = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "LogonsSinceExpiry", Int32.MinValue)
    Me._passwordPolicyExempt = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "PasswordPolicyExempt", False)
    Me._user_Email = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "User_Email", String.Empty)
  End Sub

  Public Sub New(ByVal source As BusinessUser)
    ' Copies through the setters, so each value that differs from the fresh defaults raises
    ' OnPropertyChanged. Only the thirteen properties listed by PropertyInformation are copied;
    ' UserPassword, PinSalt, PasswordVersion and the preference properties keep their defaults. A
    ' Nothing source throws when its first property is read.
    UserID = source.UserID
    UserName = source.UserName
    EntityID = source.EntityID
    EntityTypeID = source.EntityTypeID
    FirstName = source.FirstName
    LastName = source.LastName
    EmployeeID = source.EmployeeID
    EmployeeNumber = source.EmployeeNumber
    IpAddress = source.IpAddress
    PasswordLastChanged = source.PasswordLastChanged
    LogonsSinceExpiry = source.LogonsSinceExpiry
    PasswordPolicyExempt = source.PasswordPolicyExempt
    User_Email = source.User_Email
  End Sub

#End Region

#Region "EntityBase Image"
  ''' <summary>
  ''' XmlIgnore keeps this derived cache out of XmlSerializer output.
  ''' </summary>
  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
      ' Built once and reused until a tracked setter resets _items. It holds sixteen entries,
      ' including UserPassword, PinSalt and PasswordVersion, which PropertyInformation omits.
      ' Callers get the live dictionary, so edits to it do not write back to the fields and are
      ' lost on the next reset.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("UserID", Me._userID)
        _items.Add("UserName", Me._userName)
        _items.Add("EntityID", Me._entityID)
        _items.Add("EntityTypeID", Me._entityTypeID)
        _items.Add("FirstName", Me._firstName)
        _items.Add("LastName", Me._lastName)
        _items.Add("EmployeeID", Me._employeeID)
        _items.Add("EmployeeNumber", Me._employeeNumber)
        _items.Add("IpAddress", Me._ipAddress)
        _items.Add("PasswordLastChanged", Me._passwordLastChanged)
        _items.Add("UserPassword", Me._userPassword)
        _items.Add("PasswordVersion", Me._passwordVersion)
        _items.Add("PinSalt", Me._pinSalt)
        _items.Add("LogonsSinceExpiry", Me._logonsSinceExpiry)
        _items.Add("PasswordPolicyExempt", Me._passwordPolicyExempt)
        _items.Add("User_Email", Me._user_Email)
      End If
      Return _items
    End Get
  End Property
#End Region

#Region "Empty"

  Public Shared ReadOnly Property [Empty]() As BusinessUser
    Get
      ' Lazy creation that tolerates races: concurrent first callers may each build an instance,
      ' but CompareExchange stores only the first one into _empty, and every caller returns that
      ' stored value.
      If _empty Is Nothing Then
        Dim instance As New BusinessUser()
        With instance
          ' Sentinels mark every field as absent. The shared instance stays mutable, so a property
          ' written on Empty is seen by all callers.
          .UserID = Int64.MinValue
          .UserName = String.Empty
          .EntityID = Int64.MinValue
          .EntityTypeID = Int64.MinValue
          .FirstName = String.Empty
          .LastName = String.Empty
          .EmployeeID = Int64.MinValue
          .EmployeeNumber = String.Empty
          .IpAddress = String.Empty
          .PasswordLastChanged = MxConstants.DATETIME_NULL
          .LogonsSinceExpiry = Int32.MinValue
          .PasswordPolicyExempt = False
          .User_Email = String.Empty
        End With
        ' The Global prefix is required because this class's own System property shadows the
        ' System namespace inside the type.
        Global.System.Threading.Interlocked.CompareExchange(_empty, instance, Nothing)
      End If

      Return _empty
    End Get
  End Property

#End Region

#Region "PropertyInformation"
  ''' <summary>
  ''' Gets the property information
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    ' Built anew on each call by reflection. GetProperty returns Nothing for a name that matches
    ' no public property, so renaming a property means updating its string here as well.
    Dim res As New PropertyInfoCollection()
    Dim type As Type = GetType(BusinessUser)

    ' These thirteen properties form the set passed to the data reader that
    ' BusinessUserList.CreateReader builds; the password, salt, version and preference properties
    ' are left out.
    res.Add(type.GetProperty("UserID"))
    res.Add(type.GetProperty("UserName"))
    res.Add(type.GetProperty("EntityID"))
    res.Add(type.GetProperty("EntityTypeID"))
    res.Add(type.GetProperty("FirstName"))
    res.Add(type.GetProperty("LastName"))
    res.Add(type.GetProperty("EmployeeID"))
    res.Add(type.GetProperty("EmployeeNumber"))
    res.Add(type.GetProperty("IpAddress"))
    res.Add(type.GetProperty("PasswordLastChanged"))
    res.Add(type.GetProperty("LogonsSinceExpiry"))
    res.Add(type.GetProperty("PasswordPolicyExempt"))
    res.Add(type.GetProperty("User_Email"))

    Return res
  End Function

  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    ' Returns the same thirteen-property set as PropertyInformation; the list's CreateReader calls
    ' this entry point.
    Return PropertyInformation()
  End Function
#End Region

End Class
