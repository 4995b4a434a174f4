' Holds a record of three Int64 IDs, an Int32 class ID and an account code, filled from arguments,
' the current IDataReader row, an IDictionary or another instance. Each property setter clears the
' cached Items dictionary, so it is rebuilt from the current fields when it is next read. Empty
' hands out one shared instance with MinValue numbers and an empty code.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class ExportEntityAccSystemAccountClass
	Inherits MxBusinessObject

#Region " Class Member Declarations "

	Private _exportEntityID As Int64
	Private _entityID As Int64
	Private _accSystemID As Int64
	Private _accountClassID As Int32
	Private _accountCode As String

	Private Shared _empty As ExportEntityAccSystemAccountClass
	''' <summary>
	''' Lazily built name-value view behind Items; any setter resets it to Nothing.
	''' </summary>
	Private _items As Dictionary(Of String, Object)


#End Region

#Region " Properties "

	Public Property ExportEntityID() As Int64
		Get
			Return _exportEntityID
		End Get
		Set(ByVal Value As Int64)
			_exportEntityID = Value
			_items = Nothing
		End Set
	End Property

	Public Property EntityID() As Int64
		Get
			Return _entityID
		End Get
		Set(ByVal Value As Int64)
			_entityID = Value
			_items = Nothing
		End Set
	End Property

	Public Property AccSystemID() As Int64
		Get
			Return _accSystemID
		End Get
		Set(ByVal Value As Int64)
			_accSystemID = Value
			_items = Nothing
		End Set
	End Property

	Public Property AccountClassID() As Int32
		Get
			Return _accountClassID
		End Get
		Set(ByVal Value As Int32)
			_accountClassID = Value
			_items = Nothing
		End Set
	End Property

	Public Property AccountCode() As String
		Get
			Return _accountCode
		End Get
		Set(ByVal Value As String)
			_accountCode = Value
			_items = Nothing
		End Set
	End Property


#End Region

#Region " Constructors "

#Region " Default "
	Public Sub New()
		MyBase.New()
	End Sub

#End Region

#Region " Instance "


	''' <summary>
	''' Assigns the fields directly; the cache is still Nothing at this point, so nothing needs
	''' clearing.
	''' </summary>
	Public Sub New( _
			ByVal exportEntityID As Int64, _
			ByVal entityID As Int64, _
			ByVal accSystemID As Int64, _
			ByVal accountClassID As Int32, _
			ByVal accountCode As String _
			)
		MyBase.New()

		_exportEntityID = exportEntityID
		_entityID = entityID
		_accSystemID = accSystemID
		_accountClassID = accountClassID
		_accountCode = accountCode

	End Sub

#End Region

#Region " IDataReader "

	''' <summary>
	''' Reads the reader's current row without calling Read, so the caller must position the reader
	''' first. The fallback values passed are MinValue for the IDs and Nothing for AccountCode.
	''' closeAfterRead defaults to True, so reading several rows needs False, as
	''' ExportEntityAccSystemAccountClassList passes.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		MyBase.New()

		_exportEntityID = MxDataUtility.TryGetValueFromReader(reader, "ExportEntityID", Int64.MinValue)
		_entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
		_accSystemID = MxDataUtility.TryGetValueFromReader(reader, "AccSystemID", Int64.MinValue)
		_accountClassID = MxDataUtility.TryGetValueFromReader(reader, "AccountClassID", Int32.MinValue)
		_accountCode = MxDataUtility.TryGetValueFromReader(reader, "AccountCode", CType(Nothing, String))

		If closeAfterRead Then reader.Close()

	End Sub

#End Region

#Region " Hashtable "

	Public Sub New(ByVal dictionary As IDictionary)
		MyBase.New()

		_exportEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExportEntityID", Int64.MinValue)
		_entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
		_accSystemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccSystemID", Int64.MinValue)
		_accountClassID = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountClassID", Int32.MinValue)
		' AccountCode falls back to String.Empty here, while the reader constructor passes
		' Nothing, so code that tests AccountCode should handle both Nothing and String.Empty.
		_accountCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountCode", String.Empty)

	End Sub

#End Region

#Region "Copy"

	''' <summary>
	''' Copies through the public properties, so each assignment also clears the cache; the new
	''' object shares the source's AccountCode string, and .NET strings are immutable.
	''' </summary>
	Public Sub New(ByVal source As ExportEntityAccSystemAccountClass)
		Me.New()

		ExportEntityID = source.ExportEntityID
		EntityID = source.EntityID
		AccSystemID = source.AccSystemID
		AccountClassID = source.AccountClassID
		AccountCode = source.AccountCode

	End Sub

#End Region

#End Region


	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get

			' Example: after AccountClassID is set to 7, _items is Nothing, so the next read
			' builds a fresh dictionary holding 7 under AccountClassID.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)

				_items.Add("ExportEntityID", _exportEntityID)
				_items.Add("EntityID", _entityID)
				_items.Add("AccSystemID", _accSystemID)
				_items.Add("AccountClassID", _accountClassID)
				_items.Add("AccountCode", _accountCode)

			End If

			Return _items
		End Get
	End Property

#Region " Shared Properties "

	''' <summary>
	''' Created once on first access and returned on every call after that; because its setters are
	''' public, a change made through one caller is seen by all.
	''' </summary>
	Public Shared ReadOnly Property Empty() As ExportEntityAccSystemAccountClass
		Get

			If _empty Is Nothing Then
				Dim emptyInstance As New ExportEntityAccSystemAccountClass

				With emptyInstance
					.ExportEntityID = Int64.MinValue
					.EntityID = Int64.MinValue
					.AccSystemID = Int64.MinValue
					.AccountClassID = Int32.MinValue
					.AccountCode = String.Empty
				End With
				_empty = emptyInstance

			End If

			Return _empty

		End Get

	End Property

#End Region

End Class
