' Represents one account mapping for an export entity under an accounting system: its type, name,
' number and three further key strings, plus a list type filled from a data reader. Every setter
' clears a lazily built name-to-value dictionary exposed through Items, so a read of Items after
' any change sees the new values. Instances come from explicit values, the reader's current row, a
' dictionary or a copy of another mapping. Empty returns one shared sentinel instance.
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ExportEntityAccSystemAccountMapping
	Inherits MxBusinessObject

#Region " Properties "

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

	Private _accSystemID As Long
	Public Property AccSystemID As Long
		Get
			Return Me._accSystemID
		End Get
		Set(value As Long)
			Me._accSystemID = value
			Me._items = Nothing
		End Set
	End Property

	''' <summary>
	''' Integer, unlike the two Long IDs, so its sentinel in the constructors and in Empty is
	''' Integer.MinValue.
	''' </summary>
	Private _accountMappingID As Integer
	Public Property AccountMappingID As Integer
		Get
			Return Me._accountMappingID
		End Get
		Set(value As Integer)
			Me._accountMappingID = value
			Me._items = Nothing
		End Set
	End Property

	Private _accountType As String
	Public Property AccountType As String
		Get
			Return Me._accountType
		End Get
		Set(value As String)
			Me._accountType = value
			Me._items = Nothing
		End Set
	End Property

	Private _accountName As String
	Public Property AccountName As String
		Get
			Return Me._accountName
		End Get
		Set(value As String)
			Me._accountName = value
			Me._items = Nothing
		End Set
	End Property

	Private _accountNumber As String
	Public Property AccountNumber As String
		Get
			Return Me._accountNumber
		End Get
		Set(value As String)
			Me._accountNumber = value
			Me._items = Nothing
		End Set
	End Property

	Private _accountKey3 As String
	Public Property AccountKey3 As String
		Get
			Return Me._accountKey3
		End Get
		Set(value As String)
			Me._accountKey3 = value
			Me._items = Nothing
		End Set
	End Property

	Private _accountKey4 As String
	Public Property AccountKey4 As String
		Get
			Return Me._accountKey4
		End Get
		Set(value As String)
			Me._accountKey4 = value
			Me._items = Nothing
		End Set
	End Property

	Private _accountKey5 As String
	Public Property AccountKey5 As String
		Get
			Return Me._accountKey5
		End Get
		Set(value As String)
			Me._accountKey5 = value
			Me._items = Nothing
		End Set
	End Property

#End Region

#Region " Constructors "

	''' <summary>
	''' Leaves the IDs at 0 and the strings at Nothing, so its values differ from the MinValue and
	''' String.Empty values that Empty holds.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Assigns fields directly, bypassing the setters; _items is still Nothing at this point, so no
	''' cache needs clearing.
	''' </summary>
	Public Sub New(ByVal exportEntityID As Long, _
								 ByVal accSystemID As Long, _
								 ByVal accountMappingID As Integer, _
								 ByVal accountType As String, _
								 ByVal accountName As String, _
								 ByVal accountNumber As String, _
								 ByVal accountKey3 As String, _
								 ByVal accountKey4 As String, _
								 ByVal accountKey5 As String)
		Me._exportEntityID = exportEntityID
		Me._accSystemID = accSystemID
		Me._accountMappingID = accountMappingID
		Me._accountType = accountType
		Me._accountName = accountName
		Me._accountNumber = accountNumber
		Me._accountKey3 = accountKey3
		Me._accountKey4 = accountKey4
		Me._accountKey5 = accountKey5
	End Sub

	''' <summary>
	''' Takes values from the reader's current row, with MinValue fallbacks for the numeric IDs and
	''' Nothing for the strings. Pass closeAfterRead as False when more rows must be read, as the
	''' list constructor does; otherwise the reader is closed on return.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		Me._exportEntityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ExportEntityID", Long.MinValue)
		Me._accSystemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "AccSystemID", Long.MinValue)
		Me._accountMappingID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "AccountMappingID", Integer.MinValue)
		Me._accountType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountType", Nothing)
		Me._accountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountName", Nothing)
		Me._accountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountNumber", Nothing)
		Me._accountKey3 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountKey3", Nothing)
		Me._accountKey4 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountKey4", Nothing)
		Me._accountKey5 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountKey5", Nothing)
		If (closeAfterRead) Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' String fallbacks here are String.Empty rather than Nothing, matching Empty but not the
	''' reader constructor, so a missing key yields an empty string. Numeric fallbacks match the
	''' reader constructor.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		Me._exportEntityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ExportEntityID", Long.MinValue)
		Me._accSystemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "AccSystemID", Long.MinValue)
		Me._accountMappingID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "AccountMappingID", Integer.MinValue)
		Me._accountType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountType", String.Empty)
		Me._accountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountName", String.Empty)
		Me._accountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountNumber", String.Empty)
		Me._accountKey3 = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountKey3", String.Empty)
		Me._accountKey4 = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountKey4", String.Empty)
		Me._accountKey5 = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountKey5", String.Empty)
	End Sub

	''' <summary>
	''' Strings are shared by reference, and since .NET strings are immutable, later changes to one
	''' object never reach the other.
	''' </summary>
	Public Sub New(ByVal source As ExportEntityAccSystemAccountMapping)
		Me.ExportEntityID = source.ExportEntityID
		Me.AccSystemID = source.AccSystemID
		Me.AccountMappingID = source.AccountMappingID
		Me.AccountType = source.AccountType
		Me.AccountName = source.AccountName
		Me.AccountNumber = source.AccountNumber
		Me.AccountKey3 = source.AccountKey3
		Me.AccountKey4 = source.AccountKey4
		Me.AccountKey5 = source.AccountKey5
	End Sub

#End Region

#Region " Methods "

	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' The nine keys match the property names, and the dictionary is reused until a setter
			' sets _items back to Nothing. Adding to or changing the returned dictionary alters
			' the cached copy, not the fields.
			If (Me._items Is Nothing) Then
				Me._items = New Dictionary(Of String, Object)()
				Me._items.Add("ExportEntityID", Me._exportEntityID)
				Me._items.Add("AccSystemID", Me._accSystemID)
				Me._items.Add("AccountMappingID", Me._accountMappingID)
				Me._items.Add("AccountType", Me._accountType)
				Me._items.Add("AccountName", Me._accountName)
				Me._items.Add("AccountNumber", Me._accountNumber)
				Me._items.Add("AccountKey3", Me._accountKey3)
				Me._items.Add("AccountKey4", Me._accountKey4)
				Me._items.Add("AccountKey5", Me._accountKey5)
			End If
			Return Me._items
		End Get
	End Property

#End Region

#Region " Empty Property "

	Private Shared _empty As ExportEntityAccSystemAccountMapping
	Public Shared ReadOnly Property Empty() As ExportEntityAccSystemAccountMapping
		Get
			' Created on the first call and then shared by every caller; since its setters are
			' public, a change made through one reference is seen by all later users of Empty.
			If (_empty Is Nothing) Then
				Dim emptyInstance As New ExportEntityAccSystemAccountMapping()
				With emptyInstance
					.ExportEntityID = Long.MinValue
					.AccSystemID = Long.MinValue
					.AccountMappingID = Integer.MinValue
					.AccountType = String.Empty
					.AccountName = String.Empty
					.AccountNumber = String.Empty
					.AccountKey3 = String.Empty
					.AccountKey4 = String.Empty
					.AccountKey5 = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

#End Region

End Class

<Serializable()> _
Public Class ExportEntityAccSystemAccountMappingList
	Inherits List(Of ExportEntityAccSystemAccountMapping)

#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Reads until the reader is exhausted, building each mapping with closeAfterRead False so the
	''' reader stays open between rows, then closes it if still open. No rows gives an empty list.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		MyBase.New()
		While (reader.Read())
			MyBase.Add(New ExportEntityAccSystemAccountMapping(reader, False))
		End While
		If (Not reader.IsClosed) Then
			reader.Close()
		End If
	End Sub
#End Region

#Region " Methods "
	''' <summary>
	''' ToArray takes a snapshot, so the returned list is separate from this one, though both hold
	''' the same mapping objects.
	''' </summary>
	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(MyBase.ToArray())
	End Function
#End Region

End Class
