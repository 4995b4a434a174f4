' Defines two serializable business objects and the keyed collections that load them.
' ApplicationEntity pairs an application ID string with a 64-bit entity ID, a status, a
' preferred-install flag and two timestamps. ApplicationInstallation records the machine IP,
' machine name, install date and a synced flag for an application and an entity. Both classes
' follow the same pattern: setters write a field and clear the cached Items dictionary;
' constructors load from scalars, a DataRow, an open IDataReader or an IDictionary; and a shared
' Empty instance holds MinValue, Guid.Empty and MxConstants.DATETIME_NULL markers. The two
' collections fill themselves from a reader or a DataTable.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics.CodeAnalysis
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.Conversion
Imports RENVATEC.Utilities.Extension
Imports RENVATEC.Utilities.ObjectConversion
Imports System.Runtime.Serialization.Formatters.Binary
Imports Brinofen.Common

#Region " ClientApplicationCollection "

''' <summary>
''' Keyed by ClientApplication.ApplicationId using the default string comparer. Keys that differ
''' only in letter case are therefore distinct, and adding a second item with an existing ID makes
''' Add throw ArgumentException.
''' </summary>
<Serializable>
Public Class ClientApplicationCollection
	Inherits KeyedCollection(Of String, ClientApplication)

#Region " Constructors "

	Public Sub New()
	End Sub

	Protected Overrides Function GetKeyForItem(item As ClientApplication) As String
           Return item.ApplicationId
	End Function

	''' <summary>
	''' Loads every remaining row, passing False so the per-row constructor leaves the reader open
	''' for the next Read, and then closes the reader itself if it is still open. There is no
	''' closeAfterRead option and no Finally block, so the reader is closed only when the loop
	''' finishes normally.
	''' </summary>
	Public Sub New(reader As IDataReader)
		While reader.Read()
			Add(New ClientApplication(reader, False))
		End While
		If Not reader.IsClosed Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Walks table.Rows in order and builds each item with the DataRow constructor. The table
	''' itself is left unchanged.
	''' </summary>
	Public Sub New(table As DataTable)
		For Each row As DataRow In table.Rows
			Add(New ClientApplication(row))
		Next
	End Sub

#End Region

End Class

#End Region

#Region " ApplicationEntity "

''' <summary>
''' All seven fields appear in Items. This class has no Key property; ApplicationEntityCollection
''' reads ApplicationEntityId directly instead.
''' </summary>
<Serializable()> Public Class ApplicationEntity
	Inherits MxBusinessObject

#Region " Properties "

	Private _applicationEntityId As System.Int32
	Public Property ApplicationEntityId() As System.Int32
		Get
			Return _applicationEntityId
		End Get
		Set(ByVal Value As System.Int32)
			_applicationEntityId = value
			_items = Nothing
		End Set
	End Property

	Private _applicationId As String
       Public Property ApplicationId() As String
		Get
               Return _applicationId
		End Get
           Set(ByVal Value As String)
			_applicationId = value
               _items = Nothing
		End Set
	End Property

	Private _entityId As Int64
	Public Property EntityId() As Int64
		Get
			Return _entityId
		End Get
		Set(ByVal Value As Int64)
			_entityId = value
			_items = Nothing
		End Set
	End Property

    ''' <summary>
    ''' Plain Int32 with no range check. The load paths and Empty use Integer.MinValue as its
    ''' default.
    ''' </summary>
    Private _status As Int32
    Public Property Status() As Int32
        Get
            Return _status
        End Get
        Set(value As Int32)
            _status = value
            _items = Nothing
        End Set
    End Property

    Private _isPreferredInstallVersion As Boolean
    Public Property IsPreferredInstallVersion() As Boolean
           Get
               Return _isPreferredInstallVersion
           End Get
           Set(value As Boolean)
               _isPreferredInstallVersion = value
               _items = Nothing
           End Set
       End Property

	''' <summary>
	''' Non-nullable Date, so a missing value is represented by MxConstants.DATETIME_NULL in every
	''' load path and in Empty, not by Nothing. Updated follows the same rule.
	''' </summary>
	Private _created As Date
	Public Property Created() As Date
		Get
			Return _created
		End Get
		Set(ByVal Value As Date)
			_created = value
			_items = Nothing
		End Set
	End Property

	Private _updated As Date
	Public Property Updated() As Date
		Get
			Return _updated
		End Get
		Set(ByVal Value As Date)
			_updated = value
			_items = Nothing
		End Set
	End Property

#End Region

#Region " Constructors (Protected) "

	Public Sub New()
	End Sub

       ''' <summary>
       ''' Assigns the fields directly without touching _items, which is still Nothing on a new
       ''' object.
       ''' </summary>
       Public Sub New(applicationEntityId As Int32, applicationId As String, entityId As Int64, status as Int32, isPreferredInstallVersion As Boolean, created As Date, updated As Date)
		_applicationEntityId = applicationEntityId
           _applicationId = applicationId
		_entityId = entityId
           _status = status
           _isPreferredInstallVersion = isPreferredInstallVersion
		_created = created
		_updated = updated
	End Sub

       ''' <summary>
	''' Data Row Constructor
	''' </summary>
	Public Sub New(ByVal row As DataRow)
           ' Reads by column name from the row. Strings default to Nothing here and in the reader
           ' constructor, but to String.Empty in the dictionary constructor and in Empty, so a
           ' missing ApplicationId may be either Nothing or String.Empty depending on the source.
           _applicationEntityId = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "ApplicationEntityId", Integer.MinValue)
           _applicationId = MxDataUtility.TryGetValueFromRow(Of String)(row, "ApplicationId", Nothing)
           _entityId = MxDataUtility.TryGetValueFromRow(Of Int64)(row, "EntityId", Long.MinValue)
           _status = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "Status", Integer.MinValue)
           _isPreferredInstallVersion = MxDataUtility.TryGetValueFromRow(Of Boolean)(row, "IsPreferredInstallVersion", False)
           _created = MxDataUtility.TryGetValueFromRow(Of Date)(row, "Created", MxConstants.DATETIME_NULL)
           _updated = MxDataUtility.TryGetValueFromRow(Of Date)(row, "Updated", MxConstants.DATETIME_NULL)
	End Sub

	''' <summary>
	''' Data Reader Constructor
	''' </summary>
	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
           _applicationEntityId = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "ApplicationEntityId", Integer.MinValue)
           _applicationId = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ApplicationId", Nothing)
           _entityId = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityId", Long.MinValue)
           _status = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "Status", Integer.MinValue)
           _isPreferredInstallVersion = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IsPreferredInstallVersion", False)
           _created = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "Created", MxConstants.DATETIME_NULL)
           _updated = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "Updated", MxConstants.DATETIME_NULL)
		' ApplicationEntityCollection passes False so that its Read loop can continue. A direct
		' caller that keeps the default of True gets the reader closed after this single row.
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Dictionary Constructor
	''' </summary>
	Public Sub New(dictionary As IDictionary)
           ' Uses the same seven key names that Items produces, so a dictionary taken from another
           ' instance's Items supplies a value under every key this constructor looks up.
           _applicationEntityId = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "ApplicationEntityId", Integer.MinValue)
           _applicationId = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ApplicationId", String.Empty)
           _entityId = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityId", Long.MinValue)
           _status = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "Status", Integer.MinValue)
           _isPreferredInstallVersion = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsPreferredInstallVersion", False)
           _created = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "Created", MxConstants.DATETIME_NULL)
           _updated = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "Updated", MxConstants.DATETIME_NULL)
	End Sub

#End Region

#Region " Lazy Load Objects and Collections as necessary "

#End Region

#Region " Items Dictionary "

	Private _items As Dictionary(Of String, Object)
	''' <summary>
	''' Built in field order on the first read after construction or after any setter call. The
	''' returned dictionary is the cache itself, so edits made to it stay in place until the next
	''' setter clears it.
	''' </summary>
	<XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then
                   _items = New Dictionary(Of String, Object)()
                   _items.Add("ApplicationEntityId", _applicationEntityId)
                   _items.Add("ApplicationId", _applicationId)
				_items.Add("EntityId", _entityId)
				_items.Add("Status", _status)
                   _items.Add("IsPreferredInstallVersion", _isPreferredInstallVersion)
				_items.Add("Created", _created)
				_items.Add("Updated", _updated)
			End If
			Return _items
		End Get
	End Property
#End Region

#Region " Empty "

	Private Shared _empty As ApplicationEntity
	''' <summary>
	''' Created once on first access and then shared. Because each setter clears _items, building
	''' the instance through the setters leaves its Items unbuilt until the first read. The
	''' parameterless constructor gives 0 and Nothing instead, so a new ApplicationEntity does not
	''' match these values.
	''' </summary>
	Public Shared ReadOnly Property Empty() As ApplicationEntity
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New ApplicationEntity
				With emptyInstance
                       .ApplicationEntityId = Integer.MinValue
                       .ApplicationId = String.Empty
					.EntityId = Long.MinValue
					.Status = Integer.MinValue
                       .IsPreferredInstallVersion = False
					.Created = MxConstants.DATETIME_NULL
					.Updated = MxConstants.DATETIME_NULL
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
#End Region

#Region " Property Information "

#End Region

#Region " Methods "

#End Region

End Class

#End Region

#Region " ApplicationEntityCollection "

''' <summary>
''' Keyed by the Int32 ApplicationEntityId. Two rows that both end up with Integer.MinValue as their
''' ID share a key, and the second Add throws ArgumentException.
''' </summary>
<Serializable()> Public Class ApplicationEntityCollection
	Inherits KeyedCollection(Of Int32, ApplicationEntity)

#Region " Constructors "

	Public Sub New()
	End Sub

	Protected Overrides Function GetKeyForItem(item As ApplicationEntity) As Int32
           Return item.ApplicationEntityId
	End Function

	''' <summary>
	''' Same pattern as ClientApplicationCollection: passing False keeps the reader open between
	''' rows, and the collection closes the reader once Read returns False.
	''' </summary>
	Public Sub New(reader As IDataReader)
		While reader.Read()
			Add(New ApplicationEntity(reader, False))
		End While
		If Not reader.IsClosed Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Creates one ApplicationEntity per DataRow through the row constructor. Duplicate
	''' ApplicationEntityId values throw here just as they do on the reader path.
	''' </summary>
	Public Sub New(table As DataTable)
		For Each row As DataRow In table.Rows
			Add(New ApplicationEntity(row))
		Next
	End Sub

#End Region

End Class

#End Region

#Region " ApplicationInstallation "

   ''' <summary>
   ''' Identified by a Guid, with Guid.Empty as the default in every load path and in Empty.
   ''' </summary>
   <Serializable()> Public Class ApplicationInstallation
       Inherits MxBusinessObject

#Region " Properties "

       Private _applicationInstallationId As System.Guid
       Public Property ApplicationInstallationId() As System.Guid
           Get
               Return _applicationInstallationId
           End Get
           Set(ByVal Value As System.Guid)
               _applicationInstallationId = value
               _items = Nothing
           End Set
       End Property

       Private _applicationId As String
       Public Property ApplicationId() As String
           Get
               Return _applicationId
           End Get
           Set(ByVal Value As String)
               _applicationId = value
               _items = Nothing
           End Set
       End Property

       Private _entityId As Int64
       Public Property EntityId() As Int64
           Get
               Return _entityId
           End Get
           Set(ByVal Value As Int64)
               _entityId = value
               _items = Nothing
           End Set
       End Property

       ''' <summary>
       ''' Held as text with no format check, so any string, including Nothing, is accepted.
       ''' </summary>
       Private _machineIP As String
       Public Property MachineIP() As String
           Get
               Return _machineIP
           End Get
           Set(ByVal Value As String)
               _machineIP = value
               _items = Nothing
           End Set
       End Property

       Private _machineName As String
       Public Property MachineName() As String
           Get
               Return _machineName
           End Get
           Set(ByVal Value As String)
               _machineName = value
               _items = Nothing
           End Set
       End Property

       ''' <summary>
       ''' Non-nullable Date, so a missing value is represented by MxConstants.DATETIME_NULL rather
       ''' than by Nothing.
       ''' </summary>
       Private _installDate As Date
       Public Property InstallDate() As Date
           Get
               Return _installDate
           End Get
           Set(ByVal Value As Date)
               _installDate = value
               _items = Nothing
           End Set
       End Property

       ''' <summary>
       ''' Defaults to False in every load path and in Empty.
       ''' </summary>
       Private _synced As Boolean
       Public Property Synced() As Boolean
           Get
               Return _synced
           End Get
           Set(ByVal Value As Boolean)
               _synced = value
               _items = Nothing
           End Set
       End Property

#End Region

#Region " Constructors (Protected) "

       Public Sub New()
       End Sub

       ''' <summary>
       ''' Assigns the fields directly. _items is still Nothing at this point, so no cache needs
       ''' clearing.
       ''' </summary>
       Public Sub New(applicationInstallationId As System.Guid, applicationId As String, entityId As Int64, machineIP As String, machineName As String, installDate As Date, synced As Boolean)
           _applicationInstallationId = applicationInstallationId
           _applicationId = applicationId
           _entityId = entityId
           _machineIP = machineIP
           _machineName = machineName
           _installDate = installDate
           _synced = synced
       End Sub

       ''' <summary>
       ''' Data Row Constructor
       ''' </summary>
       Public Sub New(ByVal row As DataRow)
           ' Column names match the property names. The row and reader constructors default
           ' strings to Nothing, while the dictionary constructor defaults them to String.Empty.
           _applicationInstallationId = MxDataUtility.TryGetValueFromRow(Of System.Guid)(row, "ApplicationInstallationId", Guid.Empty)
           _applicationId = MxDataUtility.TryGetValueFromRow(Of String)(row, "ApplicationId", Nothing)
           _entityId = MxDataUtility.TryGetValueFromRow(Of Int64)(row, "EntityId", Long.MinValue)
           _machineIP = MxDataUtility.TryGetValueFromRow(Of String)(row, "MachineIP", Nothing)
           _machineName = MxDataUtility.TryGetValueFromRow(Of String)(row, "MachineName", Nothing)
           _installDate = MxDataUtility.TryGetValueFromRow(Of Date)(row, "InstallDate", MxConstants.DATETIME_NULL)
           _synced = MxDataUtility.TryGetValueFromRow(Of Boolean)(row, "Synced", False)
       End Sub

       ''' <summary>
       ''' Data Reader Constructor
       ''' </summary>
       Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
           _applicationInstallationId = MxDataUtility.TryGetValueFromReader(Of System.Guid)(reader, "ApplicationInstallationId", Guid.Empty)
           _applicationId = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ApplicationId", Nothing)
           _entityId = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityId", Long.MinValue)
           _machineIP = MxDataUtility.TryGetValueFromReader(Of String)(reader, "MachineIP", Nothing)
           _machineName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "MachineName", Nothing)
           _installDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "InstallDate", MxConstants.DATETIME_NULL)
           _synced = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Synced", False)
           ' Skipped when a caller passes False to keep the reader open, for example while looping
           ' over several rows.
           If closeAfterRead Then
               reader.Close()
           End If
       End Sub

       ''' <summary>
       ''' Dictionary Constructor
       ''' </summary>
       Public Sub New(dictionary As IDictionary)
           ' Looks up the same seven key names that Items produces, with Guid.Empty and
           ' Long.MinValue as the ID defaults.
           _applicationInstallationId = MxDataUtility.TryGetValueFromDictionary(Of System.Guid)(dictionary, "ApplicationInstallationId", Guid.Empty)
           _applicationId = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ApplicationId", String.Empty)
           _entityId = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityId", Long.MinValue)
           _machineIP = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "MachineIP", String.Empty)
           _machineName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "MachineName", String.Empty)
           _installDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "InstallDate", MxConstants.DATETIME_NULL)
           _synced = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Synced", False)
       End Sub

#End Region

#Region " Lazy Load Objects and Collections as necessary "

#End Region

#Region " Items Dictionary "

       Private _items As Dictionary(Of String, Object)
       ''' <summary>
       ''' Rebuilt on the first read after any setter call, because each setter sets _items to
       ''' Nothing. Callers share this cached dictionary until it is next cleared.
       ''' </summary>
       <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
           Get
               If _items Is Nothing Then
                   _items = New Dictionary(Of String, Object)()
                   _items.Add("ApplicationInstallationId", _applicationInstallationId)
                   _items.Add("ApplicationId", _applicationId)
                   _items.Add("EntityId", _entityId)
                   _items.Add("MachineIP", _machineIP)
                   _items.Add("MachineName", _machineName)
                   _items.Add("InstallDate", _installDate)
                   _items.Add("Synced", _synced)
               End If
               Return _items
           End Get
       End Property
#End Region

#Region " Empty "

       Private Shared _empty As ApplicationInstallation
       ''' <summary>
       ''' Shared instance built once. ApplicationInstallationId equals Guid.Empty here, but an
       ''' object created with the parameterless constructor also holds Guid.Empty, because that is
       ''' the default value of Guid, so the ID alone does not tell the two apart.
       ''' </summary>
       Public Shared ReadOnly Property Empty() As ApplicationInstallation
           Get
               If _empty Is Nothing Then
                   Dim emptyInstance As New ApplicationInstallation
                   With emptyInstance
                       .ApplicationInstallationId = Guid.Empty
                       .ApplicationId = String.Empty
                       .EntityId = Long.MinValue
                       .MachineIP = String.Empty
                       .MachineName = String.Empty
                       .InstallDate = MxConstants.DATETIME_NULL
                       .Synced = False
                   End With
                   _empty = emptyInstance
               End If
               Return _empty
           End Get
       End Property
#End Region

   End Class

#End Region
