Imports Brinofen.Common.Exceptions
Imports System.Web
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.Validation

''' <summary>
''' Unit of measure record. Int16.MinValue marks an ID that was not loaded, both as the loader
''' fallback and in Empty.
''' </summary>
<Serializable()> _
Public Class UnitOfMeasure
	Inherits EntityBase

#Region " Constructors "

	''' <summary>
	''' Creates a new, empty <see cref="UnitOfMeasure"/> instance.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Creates a new <see cref="UnitOfMeasure"/> instance loaded with the specified property values.
	''' </summary>
	''' <param name="unitOfMeasureID">Value of UnitOfMeasureID used to create the UnitOfMeasure.</param>
	''' <param name="uomName">Value of UomName used to create the UnitOfMeasure.</param>
	''' <param name="uomDescription">Value of UomDescription used to create the UnitOfMeasure.</param>
	Public Sub New(ByVal unitOfMeasureID As Int16, ByVal uomName As String, ByVal uomDescription As String)
		_unitOfMeasureID = unitOfMeasureID
		_uomName = uomName
		_uomDescription = uomDescription
	End Sub

	''' <summary>
	''' Creates a new <see cref="UnitOfMeasure"/> instance with the specified DataRow.
	''' </summary>
	''' <param name="row">DataRow containing the data to load for the UnitOfMeasure.</param>
	Public Sub New(ByVal row As DataRow)
		' A missing value falls back to Int16.MinValue and, for the strings, Nothing. The
		' Dictionary constructor uses String.Empty instead, so the same gap loads differently
		' by source.
		_unitOfMeasureID = DataHelper.TryGetValueFromRow(row, "UnitOfMeasureID", Int16.MinValue)
		_uomName = DataHelper.TryGetValueFromRow(row, "UomName", CType(Nothing, String))
		_uomDescription = DataHelper.TryGetValueFromRow(row, "UomDescription", CType(Nothing, String))
	End Sub

	''' <summary>
	''' Creates a new <see cref="UnitOfMeasure"/> instance containing the data loaded from the specified <see cref="IDataReader"/>.
	''' </summary>
	''' <param name="reader">IDataReader containing the data to load for the UnitOfMeasure.</param>
	Public Sub New(ByVal reader As IDataReader)
		' This overload closes the reader after one row, so it cannot be used while looping
		' over a result set.
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Creates a new <see cref="UnitOfMeasure"/> instance containing the data loaded from the specified <see cref="IDataReader"/>.
	''' </summary>
	''' <param name="reader">IDataReader containing the data to load for the UnitOfMeasure.</param>
	''' <param name="closeAfterRead">If True, the DataReader will be Closed after the read.</param>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Reads the current row only. Read is never called here, so the caller must already
		' have positioned the reader.
		_unitOfMeasureID = DataHelper.TryGetValueFromReader(reader, "UnitOfMeasureID", Int16.MinValue)
		_uomName = DataHelper.TryGetValueFromReader(reader, "UomName", CType(Nothing, String))
		_uomDescription = DataHelper.TryGetValueFromReader(reader, "UomDescription", CType(Nothing, String))
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Creates a new <see cref="UnitOfMeasure"/> instance with the specified Dictionary.  Added as collections are considered readonly, and loaded from Dictionary instances.
	''' </summary>
	''' <param name="dictionary">Dictionary containing the data to load for the UnitOfMeasure.</param>
	Public Sub New(ByVal dictionary As Collections.IDictionary)
		_unitOfMeasureID = DataHelper.TryGetValueFromDictionary(dictionary, "UnitOfMeasureID", Int16.MinValue)
		_uomName = DataHelper.TryGetValueFromDictionary(dictionary, "UomName", String.Empty)
		_uomDescription = DataHelper.TryGetValueFromDictionary(dictionary, "UomDescription", String.Empty)
	End Sub

#End Region

#Region " Properties "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _unitOfMeasureID As Int16

	Public Overridable Property UnitOfMeasureID() As Int16
		Get
			Return _unitOfMeasureID
		End Get
		Set(ByVal value As Int16)

			' Boxing an Int16 never gives Nothing, so only Equals decides. Assigning the
			' current value raises no notification and keeps the cached Items.
			If CObj(_unitOfMeasureID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
				(Not CObj(value) Is Nothing AndAlso Not _unitOfMeasureID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_unitOfMeasureID) Is Nothing) Then
				_unitOfMeasureID = value
				' Drops the cached Items dictionary so the next read rebuilds it with the new
				' value.
				_items = Nothing
				OnPropertyChanged("UnitOfMeasureID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _uomName As String

	Public Overridable Property UomName() As String
		Get
			Return _uomName
		End Get
		Set(ByVal value As String)

			' String.Equals here is ordinal and case-sensitive, so "kg" to "KG" counts as a
			' change. Nothing to String.Empty does too.
			If _uomName Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _uomName.Equals(value) OrElse value Is Nothing AndAlso Not _uomName Is Nothing) Then
				_uomName = value
				_items = Nothing
				OnPropertyChanged("UomName")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _uomDescription As String

	Public Overridable Property UomDescription() As String
		Get
			Return _uomDescription
		End Get
		Set(ByVal value As String)

			If _uomDescription Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _uomDescription.Equals(value) OrElse value Is Nothing AndAlso Not _uomDescription Is Nothing) Then
				_uomDescription = value
				_items = Nothing
				OnPropertyChanged("UomDescription")
			End If
		End Set
	End Property
#End Region

#Region " Methods "

#End Region

#Region " Child Classes "

#End Region

#Region " Public Interface "

	Private _items As Generic.Dictionary(Of String, Object)

	<Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
		Get
			' Built once and cached until a setter clears it. A dictionary already handed out
			' keeps the old values after a later change.
			If _items Is Nothing Then
				_items = New Generic.Dictionary(Of String, Object)
				_items.Add("UnitOfMeasureID", _unitOfMeasureID)
				_items.Add("UomName", _uomName)
				_items.Add("UomDescription", _uomDescription)
			End If
			Return _items
		End Get
	End Property

	''' <summary>
	''' One instance is shared by every caller. Its setters are public, so a change made to it
	''' is seen by all later users of Empty.
	''' </summary>
	Public Shared ReadOnly Property Empty() As UnitOfMeasure
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New UnitOfMeasure
				With emptyInstance
					.UnitOfMeasureID = Int16.MinValue
					.UomName = String.Empty
					.UomDescription = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As UnitOfMeasure

#End Region

#Region "Readonly Property Information"

	''' <summary>
	''' Returns a newly populated <see cref="PropertyInfoCollection"/> containing
	''' the <see cref="PropertyInfo"/> objects for every property in the 
	''' <see cref="UnitOfMeasure"/>.
	''' </summary>
	''' <returns></returns>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim pic As New PropertyInfoCollection
		Dim t As Type = GetType(UnitOfMeasure)
		' Properties are looked up by name. A rename must be made here too, or GetProperty
		' returns Nothing and Nothing is added.
		pic.Add(t.GetProperty("UnitOfMeasureID"))
		pic.Add(t.GetProperty("UomName"))
		pic.Add(t.GetProperty("UomDescription"))
		Return pic
	End Function

	''' <summary>
	''' Returns a newly populated <see cref="PropertyInfoCollection"/> containing
	''' the <see cref="PropertyInfo"/> objects for every Not Nullable property in the 
	''' <see cref="UnitOfMeasure"/>.
	''' </summary>
	''' <returns></returns>
	''' <remarks>For a Reader, it is not necessary to load every column in a table;
	''' it is only necessary to load the property information for the columns
	''' which MUST be present according to table definition.</remarks>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		' Returns the full set, so every property counts as a required reader column.
		Return PropertyInformation()
	End Function

#End Region

End Class
