Imports System.Xml.Serialization

Imports Brinofen.Common.Domain
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <remarks>Created from XSLT template</remarks>
<Serializable()> Public Class AppSettings
   Inherits EntityBase

#Region "Fields"

   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _settingName As String
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _settingKey As String
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _settingValue As String
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _settingDescription As String

   Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

   Public Overridable Property SettingName() As String
      Get
         Return _settingName
      End Get
      Set(ByVal value As String)
         ' A change is counted only when the value really differs, and Nothing is handled on
         ' both sides. Setting Nothing over Nothing, or an equal string, raises nothing and
         ' keeps the cache. String.Equals is ordinal and case-sensitive, so "abc" to "ABC"
         ' counts as a change.
         If (_settingName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _settingName.Equals(value)) OrElse (value Is Nothing AndAlso _settingName IsNot Nothing) Then
            _settingName = value
            ' Clearing the cache makes Items rebuild from the current fields on its next read.
            ' Without this, Items would keep returning the old value.
            _items = Nothing
            OnPropertyChanged("SettingName")
         End If
      End Set
   End Property

   Public Overridable Property SettingKey() As String
      Get
         Return _settingKey
      End Get
      Set(ByVal value As String)
         If (_settingKey Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _settingKey.Equals(value)) OrElse (value Is Nothing AndAlso _settingKey IsNot Nothing) Then
            _settingKey = value
            _items = Nothing
            OnPropertyChanged("SettingKey")
         End If
      End Set
   End Property

   Public Overridable Property SettingValue() As String
      Get
         Return _settingValue
      End Get
      Set(ByVal value As String)
         If (_settingValue Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _settingValue.Equals(value)) OrElse (value Is Nothing AndAlso _settingValue IsNot Nothing) Then
            _settingValue = value
            _items = Nothing
            OnPropertyChanged("SettingValue")
         End If
      End Set
   End Property

   Public Overridable Property SettingDescription() As String
      Get
         Return _settingDescription
      End Get
      Set(ByVal value As String)
         If (_settingDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _settingDescription.Equals(value)) OrElse (value Is Nothing AndAlso _settingDescription IsNot Nothing) Then
            _settingDescription = value
            _items = Nothing
            OnPropertyChanged("SettingDescription")
         End If
      End Set
   End Property

#End Region

#Region "Constructors"

   ''' <summary>
   ''' Creates a new instance of AppSettings.
   ''' </summary>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New()
      MyBase.New()
   End Sub

   ''' <summary>
   ''' Creates a new instance of AppSettings.
   ''' </summary>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New( _
   ByVal settingName As String, _
   ByVal settingKey As String, _
   ByVal settingValue As String, _
   ByVal settingDescription As String _
   )
      MyBase.New()
      ' Fields are assigned directly, so this constructor raises no PropertyChanged. The Items
      ' cache is still unset here.
      _settingName = settingName
      _settingKey = settingKey
      _settingValue = settingValue
      _settingDescription = settingDescription
   End Sub

   ''' <summary>
   ''' Creates a new instance of AppSettings.
   ''' </summary>
   ''' <param name="reader">The IDataReader containing the values</param>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New(ByVal reader As IDataReader)
      ' The single-argument form closes the reader after reading one row.
      Me.New(reader, True)
   End Sub

   ''' <summary>
   ''' Creates a new instance of AppSettings.
   ''' </summary>
   ''' <param name="reader">The IDataReader containing the values</param>
   ''' <param name="closeAfterRead">Whether to close the IDataReader after loading the object.</param>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      MyBase.New()

      ' Only the current row is read; Read is never called here, so the caller must position
      ' the reader first. A missing value becomes Nothing here, while the dictionary
      ' constructor uses String.Empty instead.
      _settingName = DataHelper.TryGetValueFromReader(Of String)(reader, "SettingName", Nothing)
      _settingKey = DataHelper.TryGetValueFromReader(Of String)(reader, "SettingKey", Nothing)
      _settingValue = DataHelper.TryGetValueFromReader(Of String)(reader, "SettingValue", Nothing)
      _settingDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "SettingDescription", Nothing)

      ' With True the reader is closed after this single row. List loaders must pass False.
      If closeAfterRead Then
         reader.Close()
      End If
   End Sub

   ''' <summary>
   ''' Creates a new instance of AppSettings.
   ''' </summary>
   ''' <param name="dictionary">The IDictionary containing the values</param>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New(ByVal dictionary As IDictionary)
      MyBase.New()

      ' Missing keys become String.Empty, not Nothing as in the reader constructor. The same
      ' data can therefore load differently by source.
      _settingName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SettingName", String.Empty)
      _settingKey = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SettingKey", String.Empty)
      _settingValue = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SettingValue", String.Empty)
      _settingDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SettingDescription", String.Empty)
   End Sub

#End Region

#Region "Constructors"

   <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
      Get
         ' Items is built lazily and cached. Keys match the property names. Values are the
         ' field values at build time and are rebuilt only after a setter clears the cache.
         If _items Is Nothing Then
            _items = New Dictionary(Of String, Object)

            _items.Add("SettingName", _settingName)
            _items.Add("SettingKey", _settingKey)
            _items.Add("SettingValue", _settingValue)
            _items.Add("SettingDescription", _settingDescription)

         End If
         Return _items
      End Get
   End Property

   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As AppSettings
   Public Shared ReadOnly Property Empty() As AppSettings
      Get
         ' Every caller gets this same shared instance, so a change made to it is seen through
         ' Empty everywhere. Its values are set through the setters, so PropertyChanged is
         ' raised on it when it is first created.
         If _empty Is Nothing Then
            Dim emptyInstance As New AppSettings

            With emptyInstance
               .SettingName = String.Empty
               .SettingKey = String.Empty
               .SettingValue = String.Empty
               .SettingDescription = String.Empty
            End With
            _empty = emptyInstance

         End If
         Return _empty
      End Get
   End Property

   ''' <summary>
   ''' Gets a PropertyInfoCollection for this object.
   ''' </summary>
   ''' <returns>A PropertyInfoCollection containing the PropertyInfo for each property on this object</returns>
   ''' <remarks>Created from XSLT template</remarks>
   Public Shared Function PropertyInformation() As PropertyInfoCollection
      ' create the collection
      Dim info As New PropertyInfoCollection
      ' get the type
      Dim type As Type = GetType(AppSettings)

      ' The order added here is the column order given to the data reader. Each name must match
      ' a property exactly, since GetProperty returns Nothing for an unknown name.
      info.Add(type.GetProperty("SettingName"))
      info.Add(type.GetProperty("SettingKey"))
      info.Add(type.GetProperty("SettingValue"))
      info.Add(type.GetProperty("SettingDescription"))

      Return info
   End Function

#End Region

#Region "Methods"

   ''' <summary>
   ''' Gets the PropertyInfoCollection used when creating a data reader over this object.
   ''' </summary>
   ''' <returns>A PropertyInfoCollection containing the PropertyInfo for each property on this object</returns> 
   ''' <remarks>Created from XSLT template</remarks>
   Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      ' The reader columns are exactly the PropertyInformation list, in the same order.
      Return PropertyInformation()
   End Function

#End Region

End Class
