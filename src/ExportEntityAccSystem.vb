' Holds one pairing of an accounting system with an export entity, as two IDs plus their names,
' and a list type that loads many such rows from a data reader. Each property setter clears a
' cached name-to-value dictionary that Items rebuilds on demand, so a read of Items after any
' change sees the current field values. Objects can be built from explicit values, the reader's
' current row, a dictionary or another instance. Empty supplies one shared instance whose IDs are
' Long.MinValue and whose names are empty strings.
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ExportEntityAccSystem
	Inherits MxBusinessObject

#Region " Properties "

	Private _accSystemID As Long
	Public Property AccSystemID As Long
		Get
			Return Me._accSystemID
		End Get
		Set(value As Long)
			Me._accSystemID = value
			' Dropping the cache here keeps Items in step with the field; without it Items would
			' keep returning the old value.
			Me._items = Nothing
		End Set
	End Property

	Private _accSystem As String
	Public Property AccSystem As String
		Get
			Return Me._accSystem
		End Get
		Set(value As String)
			Me._accSystem = value
			Me._items = Nothing
		End Set
	End Property

	Private _exportEntityID As Long
	Public Property ExportEntityID As Long
		Get
			Return Me._exportEntityID
		End Get
		Set(value As Long)
			Me._exportEntityID = value
			Me._items = Nothing
		End Set
	End Property

	Private _entity As String
	Public Property Entity As String
		Get
			Return Me._entity
		End Get
		Set(value As String)
			Me._entity = value
			Me._items = Nothing
		End Set
	End Property

#End Region

#Region " Constructors "

	Public Sub New()

	End Sub

	Public Sub New(ByVal accSystemID As Long, _
								 ByVal accSystem As String, _
								 ByVal exportEntityID As Long, _
								 ByVal entity As String)
		Me._accSystemID = accSystemID
		Me._accSystem = accSystem
		Me._exportEntityID = exportEntityID
		Me._entity = entity
	End Sub

	''' <summary>
	''' Reads only the current row, so the caller must already have advanced the reader. IDs fall
	''' back to Long.MinValue and names to Nothing, whereas the dictionary constructor uses
	''' String.Empty for names. With closeAfterRead left True the reader is closed on return, and no
	''' further rows can be read from it.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		Me._accSystemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "AccSystemID", Long.MinValue)
		Me._accSystem = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccSystem", Nothing)
		Me._exportEntityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ExportEntityID", Long.MinValue)
		Me._entity = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
		If (closeAfterRead) Then
			reader.Close()
		End If
	End Sub

	Public Sub New(ByVal dictionary As IDictionary)
		Me._accSystemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "AccSystemID", Long.MinValue)
		Me._accSystem = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccSystem", String.Empty)
		Me._exportEntityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ExportEntityID", Long.MinValue)
		Me._entity = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
	End Sub

	''' <summary>
	''' Copies through the public setters rather than the fields, so the new instance starts with no
	''' cached Items of its own.
	''' </summary>
	Public Sub New(ByVal source As ExportEntityAccSystem)
		Me.AccSystemID = source.AccSystemID
		Me.AccSystem = source.AccSystem
		Me.ExportEntityID = source.ExportEntityID
		Me.Entity = source.Entity
	End Sub

#End Region

#Region " Methods "

	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' Built lazily and then reused; the Long values are boxed copies taken at build time,
			' which is why every setter resets the cache.
			If (Me._items Is Nothing) Then
				Me._items = New Dictionary(Of String, Object)()
				Me._items.Add("AccSystemID", Me._accSystemID)
				Me._items.Add("AccSystem", Me._accSystem)
				Me._items.Add("ExportEntityID", Me._exportEntityID)
				Me._items.Add("Entity", Me._entity)
			End If
			Return Me._items
		End Get
	End Property

#End Region

#Region " Empty Property "

	Private Shared _empty As ExportEntityAccSystem
	Public Shared ReadOnly Property Empty() As ExportEntityAccSystem
		Get
			If (_empty Is Nothing) Then
				Dim emptyInstance As New ExportEntityAccSystem()
				With emptyInstance
					.AccSystemID = Long.MinValue
					.AccSystem = String.Empty
					.ExportEntityID = Long.MinValue
					.Entity = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

#End Region

End Class

<Serializable()> _
Public Class ExportEntityAccSystemList
	Inherits List(Of ExportEntityAccSystem)

#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes False so each row's constructor leaves the reader open for the next Read; the list
	''' closes it once Read returns False. An empty result set gives an empty list.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		MyBase.New()
		While (reader.Read())
			MyBase.Add(New ExportEntityAccSystem(reader, False))
		End While
		If (Not reader.IsClosed) Then
			reader.Close()
		End If
	End Sub

#End Region

#Region " Methods "

	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(MyBase.ToArray())
	End Function

#End Region

End Class
