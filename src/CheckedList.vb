' Holds a checklist definition of ID, title, description, report link name and active flag, and
' can be built from values, a DataRow, an IDataReader, an IDictionary or another instance. Each
' setter clears the cached Items dictionary, which the Items getter rebuilds from the fields on
' demand. Empty returns one lazily created, sentinel-filled shared instance. PropertyInformation
' gathers the five properties by reflection, and ReaderPropertyInformation returns that same
' result.
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common
Imports Brinofen.XsltExports.BusinessObjects
Imports RENVATEC.Utilities
<Serializable()> _
Public Class CheckedList
	Inherits MxBusinessObject


#Region " Variables & Properties "

	''' <summary>
	''' Cached name-to-value snapshot built by Items; Nothing means it must be rebuilt.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

''' <summary>
''' Overridable: an override that does not assign through the base setter would also skip the cache
''' reset below.
''' </summary>
Public Overridable Property CheckedListID As Integer
		Get
			Return _checkedListID
		End Get
		Set (value As Integer)
			_checkedListID = value

			' Forces the next Items read to rebuild, so the changed value appears in the
			' dictionary.
			_items = Nothing
		End Set
End Property
	Private _checkedListID As Integer
Public Overridable Property Title As String
		Get
			Return _title
		End Get
		Set (value As String)
			_title = value

			_items = Nothing
		End Set
End Property
	Private _title As String
Public Overridable Property Description As String
		Get
			Return _description
		End Get
		Set (value As String)
			_description = value

			_items = Nothing
		End Set
End Property
	Private _description As String
Public Overridable Property ReportLinkName As String
		Get
			Return _reportLinkName
		End Get
		Set (value As String)
			_reportLinkName = value

			_items = Nothing
		End Set
End Property
	Private _reportLinkName As String
Public Overridable Property Active As Boolean
		Get
			Return _active
		End Get
		Set (value As Boolean)
			_active = value

			_items = Nothing
		End Set
End Property
	Private _active As Boolean
	''' <summary>
	''' Leaves _checkedListID at 0 and the strings at Nothing; Empty is the instance that carries
	''' the Int32.MinValue and String.Empty sentinels.
	''' </summary>
	Public Sub New()

	End Sub

#End Region

#Region " Constructors "

	Public Sub New(checkedListID As Integer, title As String, description As String, reportLinkName As String, active As Boolean)

		_checkedListID = checkedListID
		_title = title
		_description = description
		_reportLinkName = reportLinkName
		_active = active

	End Sub

	''' <summary>
	''' Reads one DataRow with the same column names and fallbacks as the reader constructor, so a
	''' missing string stays Nothing.
	''' </summary>
	Public Sub New(ByVal row As DataRow)

		_checkedListID = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "CheckedListID", Int32.MinValue)
		_title = MxDataUtility.TryGetValueFromRow(Of String)(row, "Title", Nothing)
		_description = MxDataUtility.TryGetValueFromRow(Of String)(row, "Description", Nothing)
		_reportLinkName = MxDataUtility.TryGetValueFromRow(Of String)(row, "ReportLinkName", Nothing)
		_active = MxDataUtility.TryGetValueFromRow(Of Boolean)(row, "Active", False)


	End Sub

	Public Sub New(ByVal reader As IDataReader, Optional closeAfterRead As Boolean = True)

		_checkedListID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "CheckedListID", Int32.MinValue)
		_title = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
		_description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
		_reportLinkName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ReportLinkName", Nothing)
		_active = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Active", False)

		' Defaults to closing the reader after this one row; pass False when more rows follow.
		If closeAfterRead Then

			reader.Close()

		End If

	End Sub

	Public Sub New(ByVal dictionary As IDictionary)

		_checkedListID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "CheckedListID", Int32.MinValue)
		' On this path strings fall back to String.Empty rather than Nothing.
		_title = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
		_description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
		_reportLinkName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ReportLinkName", String.Empty)
		_active = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)

	End Sub

	''' <summary>
	''' Goes through the setters, so the new object's _items is cleared and any override of the
	''' properties runs.
	''' </summary>
	Public Sub New(ByVal source As CheckedList)

		Me.CheckedListID = source.CheckedListID
		Me.Title = source.Title
		Me.Description = source.Description
		Me.ReportLinkName = source.ReportLinkName
		Me.Active = source.Active

	End Sub


#End Region

#Region " Public Methods "


#End Region

#Region " Methods "

	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' Rebuilt only when a setter or the first read has left the cache as Nothing; the five
			' keys match the column names the constructors read.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)()

				_items.Add("CheckedListID", _checkedListID)
				_items.Add("Title", _title)
				_items.Add("Description", _description)
				_items.Add("ReportLinkName", _reportLinkName)
				_items.Add("Active", _active)

			End If
			Return _items
		End Get
	End Property


#End Region

#Region " Shared Properties "

Public Shared Shadows ReadOnly Property Empty As CheckedList
		Get
			' Created once and then shared by every caller, so changes made to it affect all later
			' uses of Empty.
			If _empty Is Nothing Then

				Dim emptyInstance As New CheckedList()


				With emptyInstance

					.CheckedListID = Int32.MinValue
					.Title = String.Empty
					.Description = String.Empty
					.ReportLinkName = String.Empty
					.Active = False

				End With
				_empty = emptyInstance

			End If

			Return _empty
		End Get
	End Property
	Private Shared _empty As CheckedList

#End Region

#Region " Shared Methods "

Public Shared Function PropertyInformation() As PropertyInfoCollection

		Dim info As New PropertyInfoCollection()

		' Each name below must match a declared property, since GetProperty returns Nothing when
		' no public property has that name.
		Dim type As Type = GetType(CheckedList)

		info.Add(type.GetProperty("CheckedListID"))
		info.Add(type.GetProperty("Title"))
		info.Add(type.GetProperty("Description"))
		info.Add(type.GetProperty("ReportLinkName"))
		info.Add(type.GetProperty("Active"))

		Return info

	End Function
''' <summary>
''' Builds a new collection on every call by delegating to PropertyInformation, so reader-based code
''' sees the same five properties.
''' </summary>
Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

		Return CheckedList.PropertyInformation

	End Function

#End Region

End Class
