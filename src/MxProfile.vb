Imports System
Imports System.Web
Imports System.Web.Profile
Imports System.Threading
Imports System.Security.Principal
Imports System.Configuration

''' <summary>
''' Forwards to a wrapped ProfileBase and adds typed access to the BusinessUser and ExternalUser
''' profile properties.
''' </summary>
Public Class MxProfile


  ''' <summary>
  ''' Default constructor.
  ''' </summary>
  Public Sub New()
    ' untyped profilebase
    Me._profileBase = New ProfileBase
  End Sub

  ''' <summary>
  ''' ProfileBase constructor.
  ''' </summary>
  ''' <param name="profileBase"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal profileBase As ProfileBase)
    ' wrapped underlying profilebase
    Me._profileBase = profileBase
  End Sub

#Region " Static Interface "

  ''' <summary>
  ''' Get current business user.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Overridable Property BusinessUser() As BusinessUser
    Get
      ' Reads the "BusinessUser" profile property. Current checks that this property is defined
      ' before reading it from the request profile.
      Return CType(Me.GetPropertyValue("BusinessUser"), BusinessUser)
    End Get
    Set(ByVal Value As BusinessUser)
      Me.SetPropertyValue("BusinessUser", Value)
    End Set
  End Property

  ''' <summary>
  ''' Shared Accessor.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Shared ReadOnly Property Current() As MxProfile
    Get
      ' The request profile is tried first, then the thread principal, and otherwise Nothing is
      ' returned. The request profile counts only when its BusinessUser is set with a nonzero
      ' UserID, since UserID 0 means no user.
      If (HttpContext.Current IsNot Nothing) AndAlso (System.Web.Profile.ProfileBase.Properties("BusinessUser") IsNot Nothing) Then
        Dim profile As New MxProfile(HttpContext.Current.Profile)
        If profile.BusinessUser IsNot Nothing AndAlso profile.BusinessUser.UserID <> 0 Then
          Return profile
        End If
      End If
      ' Reached outside a request, when "BusinessUser" is not a defined property, or when no
      ' user is signed in. The principal's profile is returned without the UserID check.
      Dim principal As MxPrincipal = TryCast(Thread.CurrentPrincipal, MxPrincipal)
      If principal IsNot Nothing Then
        Return principal.Profile
      End If

      Return Nothing
    End Get
  End Property

  Public Shared ReadOnly Property CurrentUser() As BusinessUser
    Get
      ' Repeats the UserID check because the principal path skips it. Each read of Current
      ' builds a new wrapper and repeats the lookup.
      If (Current IsNot Nothing) AndAlso (Current.BusinessUser IsNot Nothing) AndAlso (Current.BusinessUser.UserID <> 0) Then
        Return Current.BusinessUser
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Get current external user.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Overridable Property Contact() As Contact
    Get
      ' The "ExternalUser" profile property holds a Contact.
      Return CType(Me.GetPropertyValue("ExternalUser"), Contact)
    End Get
    Set(ByVal Value As Contact)
      Me.SetPropertyValue("ExternalUser", Value)
    End Set
  End Property

  ''' <summary>
  ''' Shared Accessor.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Shared ReadOnly Property CurrentExternal() As MxProfile
    Get
      ' Same order as Current, but for external users. ContactID 0 means no external user.
      If (HttpContext.Current IsNot Nothing) AndAlso (System.Web.Profile.ProfileBase.Properties("ExternalUser") IsNot Nothing) Then
        Dim profile As New MxProfile(HttpContext.Current.Profile)
        If profile.Contact.ContactID <> 0 Then
          Return profile
        End If
      End If
      ' The principal's profile is returned whether it holds a business user or a contact.
      Dim principal As MxPrincipal = TryCast(Thread.CurrentPrincipal, MxPrincipal)
      If principal IsNot Nothing Then
        Return principal.Profile
      End If

      Return Nothing
    End Get
  End Property

  Public Shared ReadOnly Property CurrentExternalUser() As Contact
    Get
      ' Repeats the ContactID check, since the principal path skips it.
      If (CurrentExternal IsNot Nothing) AndAlso (CurrentExternal.Contact.ContactID <> 0) Then
        Return CurrentExternal.Contact
      End If
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' If current user nothing use system user
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared ReadOnly Property CurrentOrSystemUser() As BusinessUser
    Get
      ' Falls back to BusinessUser.System when no current user is found. Use CurrentUser to tell
      ' whether someone is actually signed in.
      If CurrentUser IsNot Nothing Then
        Return CurrentUser
      Else
        Return BusinessUser.System
      End If
    End Get
  End Property

#End Region


#Region " ProfileBase Interface "

  ''' <summary>
  ''' Untyped reference to the wrapped ProfileBase class.
  ''' </summary>
  Private _profileBase As ProfileBase

  ''' <summary>
  ''' Wrapped ProfileBase instance.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Overridable ReadOnly Property ProfileBase() As ProfileBase
    Get
      Return Me._profileBase
    End Get
  End Property

  ''' <summary>
  ''' Accessor to named Property.
  ''' </summary>
  ''' <param name="propertyName"></param>
  ''' <value></value>
  ''' <remarks></remarks>
  Default Public Overridable Property Item(ByVal propertyName As String) As Object
    Get
      Return Me._profileBase.Item(propertyName)
    End Get
    Set(ByVal Value As Object)
      Me._profileBase.Item(propertyName) = Value
    End Set
  End Property

  ''' <summary>
  ''' Name of the current user.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Overridable ReadOnly Property UserName() As String
    Get
      Return Me._profileBase.UserName
    End Get
  End Property

  ''' <summary>
  ''' Signifies whether the current user is anonymous.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Overridable ReadOnly Property IsAnonymous() As Boolean
    Get
      Return Me._profileBase.IsAnonymous
    End Get
  End Property

  ''' <summary>
  ''' Signfies whether this profile has been dirtied.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Overridable ReadOnly Property IsDirty() As Boolean
    Get
      Return Me._profileBase.IsDirty
    End Get
  End Property

  ''' <summary>
  ''' Specifies when this profile was last accessed.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Overridable ReadOnly Property LastActivityDate() As Date
    Get
      Return Me._profileBase.LastActivityDate
    End Get
  End Property

  ''' <summary>
  ''' Specifies when this profile was last written.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Overridable ReadOnly Property LastUpdatedDate() As Date
    Get
      Return Me._profileBase.LastUpdatedDate
    End Get
  End Property

  ''' <summary>
  ''' Collection of available Providers.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Overridable ReadOnly Property Providers() As SettingsProviderCollection
    Get
      Return Me._profileBase.Providers
    End Get
  End Property

  ''' <summary>
  ''' Collection of available Properties.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Overridable ReadOnly Property PropertyValues() As SettingsPropertyValueCollection
    Get
      Return Me._profileBase.PropertyValues
    End Get
  End Property

  Public Overridable ReadOnly Property Context() As SettingsContext
    Get
      Return Me._profileBase.Context
    End Get
  End Property

  Public Overridable ReadOnly Property IsSynchronized() As Boolean
    Get
      Return Me._profileBase.IsSynchronized
    End Get
  End Property

  ''' <summary>
  ''' Collection of Defined Properties.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Shared ReadOnly Property Properties() As SettingsPropertyCollection
    Get
      ' The defined properties are shared by all profiles, not held per instance.
      Return System.Web.Profile.ProfileBase.Properties
    End Get
  End Property

  ''' <summary>
  ''' Does not use this instance. It wraps a new profile created for the given user name.
  ''' </summary>
  Public Overridable Function GetProfile(ByVal username As String) As MxProfile
    Return New MxProfile(System.Web.Profile.ProfileBase.Create(username))
  End Function

  Public Overridable Function GetPropertyValue(ByVal propertyName As String) As Object
    Return Me._profileBase.GetPropertyValue(propertyName)
  End Function

  Public Overridable Sub SetPropertyValue(ByVal propertyName As String, ByVal propertyValue As Object)
    Me._profileBase.SetPropertyValue(propertyName, propertyValue)
  End Sub

  Public Overridable Function GetProfileGroup(ByVal groupName As String) As ProfileGroupBase
    Return Me._profileBase.GetProfileGroup(groupName)
  End Function

  Public Overridable Sub Initialize(ByVal username As String, ByVal isAuthenticated As Boolean)
    Me._profileBase.Initialize(username, isAuthenticated)
  End Sub

  Public Overridable Sub Save()
    Me._profileBase.Save()
  End Sub

  Public Overridable Sub Initialize(ByVal context As SettingsContext, ByVal properties As SettingsPropertyCollection, ByVal providers As SettingsProviderCollection)
    Me._profileBase.Initialize(context, properties, providers)
  End Sub

  ''' <summary>
  ''' Returns a synchronized wrapper. It does not replace this object's ProfileBase.
  ''' </summary>
  Public Shared Function Synchronized(ByVal settingsBase As SettingsBase) As SettingsBase
    Return System.Configuration.SettingsBase.Synchronized(settingsBase)
  End Function

  ''' <summary>
  ''' Returns the raw ProfileBase, unwrapped. Use GetProfile to get an MxProfile.
  ''' </summary>
  Public Shared Function Create(ByVal userName As String) As ProfileBase
    Return System.Web.Profile.ProfileBase.Create(userName)
  End Function

  Public Shared Function Create(ByVal userName As String, ByVal isAuthenticated As Boolean) As ProfileBase
    Return System.Web.Profile.ProfileBase.Create(userName, isAuthenticated)
  End Function
#End Region

End Class
