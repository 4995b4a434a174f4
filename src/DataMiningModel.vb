' Holds one data mining model record with an ID, a name and a description, and exposes these
' values as a name-keyed dictionary through Items for the MxBusinessObject base. Instances come
' from explicit values, from the current row of an IDataReader, or from an IDictionary. Every
' property setter clears the cached Items, so the next read rebuilds it from the fields. Empty
' returns one shared instance whose ID is Integer.MinValue and whose strings are empty.
Imports System.Xml.Serialization

Imports RENVATEC.Utilities

<Serializable()> Public Class DataMiningModel
	Inherits MxBusinessObject

	Public Property DataMiningModelID As Integer
		Get
			Return _dataMiningModelID
		End Get
		Set(value As Integer)
			_dataMiningModelID = value
			' The cache is cleared on every set, even when the value is unchanged, so Items never
			' returns a dictionary built from older field values.
			_items = Nothing
		End Set
	End Property : Private _dataMiningModelID As Integer

	Public Property Name As String
		Get
			Return _name
		End Get
		Set(value As String)
			_name = value
			_items = Nothing
		End Set
	End Property : Private _name As String

	Public Property Description As String
		Get
			Return _description
		End Get
		Set(value As String)
			_description = value
			_items = Nothing
		End Set
	End Property : Private _description As String


#Region "Constructors"

	''' <summary />
	Public Sub New()
	End Sub

	''' <summary />
	Public Sub New(dataMiningModelID As Integer, _
					name As String, _
					description As String)

		_dataMiningModelID = dataMiningModelID
		_name = name
		_description = description
	End Sub

	''' <summary /> 
	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		' Reads only the reader's current row, so the caller must already have called Read.
		' Integer.MinValue and Nothing are the fallbacks here, while the dictionary constructor
		' uses String.Empty for the text fields.
		_dataMiningModelID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DataMiningModelID", Integer.MinValue)
		_name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
		_description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	''' <summary /> 
	Public Sub New(dictionary As IDictionary)
		_dataMiningModelID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DataMiningModelID", Integer.MinValue)
		_name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
		_description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
	End Sub

#End Region

	<XmlIgnore()>
	Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' The dictionary is built lazily and kept until a setter sets it back to Nothing. Its
			' keys use the same strings as the reader columns.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("DataMiningModelID", _dataMiningModelID)
				_items.Add("Name", _name)
				_items.Add("Description", _description)
			End If

			Return _items
		End Get
	End Property
	Private _items As Dictionary(Of String, Object)

	Public Shared ReadOnly Property [Empty] As DataMiningModel
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New DataMiningModel()
				With emptyInstance
					.DataMiningModelID = Integer.MinValue
					.Name = String.Empty
					.Description = String.Empty
				End With
				_empty = emptyInstance
			End If

			Return _empty
		End Get
	End Property : Private Shared _empty As DataMiningModel

End Class
