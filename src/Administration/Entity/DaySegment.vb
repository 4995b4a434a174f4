Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Data.SqlClient
Imports System.Data
Imports System.ComponentModel
Imports RENVATEC.Utilities

Namespace Administration.Entity 
''' <summary>
''' A numbered segment of the day with a start and end time. Loads from a DataRow, a reader or a
''' dictionary.
''' </summary>
<System.SerializableAttribute()> _
Public Class DaySegment
	Inherits EntityBase


#Region " Private members for properties "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _daySegmentID As System.Int32

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _startTime As System.DateTime

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _endTime As System.DateTime

#End Region

#Region " Public Properties "
	Public Overridable Property DaySegmentID() As System.Int32
		Get
			Return _daySegmentID
		End Get
		Set(ByVal value As System.Int32)
			' A boxed Int32 is never Nothing, so only Equals decides. Writing the current ID again
			' raises no change.
			If CObj(_daySegmentID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _daySegmentID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_daySegmentID) Is Nothing) Then
				_daySegmentID = value
				' Clearing the cache makes Items rebuild from the new field values on the next
				' read.
				_items = Nothing
				OnPropertyChanged("DaySegmentID")
			End If
		End Set
	End Property

	Public Overridable Property StartTime() As System.DateTime
		Get
			Return _startTime
		End Get
		Set(ByVal value As System.DateTime)
			' A boxed DateTime is never Nothing. DateTime.Equals compares ticks and ignores Kind,
			' so a Local and a Utc value with equal ticks are treated as unchanged.
			If CObj(_startTime) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _startTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_startTime) Is Nothing) Then
				_startTime = value
				_items = Nothing
				OnPropertyChanged("StartTime")
			End If
		End Set
	End Property

	Public Overridable Property EndTime() As System.DateTime
		Get
			Return _endTime
		End Get
		Set(ByVal value As System.DateTime)
			If CObj(_endTime) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _endTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_endTime) Is Nothing) Then
				_endTime = value
				_items = Nothing
				OnPropertyChanged("EndTime")
			End If
		End Set
	End Property
#End Region

#Region " Constructors "
	Public Sub New()
	End Sub

	Public Sub New(ByVal daySegmentID As System.Int32, ByVal startTime As System.DateTime, ByVal endTime As System.DateTime)
		_daySegmentID = daySegmentID
		_startTime = startTime
		_endTime = endTime
	End Sub

	''' <summary>
	''' Initializes a new instance using values from the DataRow
	''' </summary>
	Public Sub New(ByVal row As DataRow)
		' Works on a DataRow, with no reader to close. The fallbacks are the same as in the reader
		' and dictionary constructors.
		_daySegmentID = DataHelper.TryGetValueFromRow(row, "DaySegmentID", Int32.MinValue)
		_startTime = DataHelper.TryGetValueFromRow(row, "StartTime", MxConstants.DATETIME_NULL)
		_endTime = DataHelper.TryGetValueFromRow(row, "EndTime", MxConstants.DATETIME_NULL)
	End Sub

	''' <summary>
	''' Initializes a new instance using values from the reader
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		' Closes the reader after this one row.
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Initializes a new instance using values from the reader
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Reads only the current row, so the caller must have called Read.
		_daySegmentID = DataHelper.TryGetValueFromReader(reader, "DaySegmentID", Int32.MinValue)
		_startTime = DataHelper.TryGetValueFromReader(reader, "StartTime", MxConstants.DATETIME_NULL)
		_endTime = DataHelper.TryGetValueFromReader(reader, "EndTime", MxConstants.DATETIME_NULL)
		If closeAfterRead = True Then reader.Close()
	End Sub

	''' <summary>
	''' Initializes a new instance using the values in the dictionary
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		_daySegmentID = DataHelper.TryGetValueFromDictionary(dictionary, "DaySegmentID", Int32.MinValue)
		_startTime = DataHelper.TryGetValueFromDictionary(dictionary, "StartTime", MxConstants.DATETIME_NULL)
		_endTime = DataHelper.TryGetValueFromDictionary(dictionary, "EndTime", MxConstants.DATETIME_NULL)
	End Sub
#End Region

#Region " Methods "
	Private _items As Dictionary(Of String, Object)
	''' <summary>
	''' Gets a dictionary of key/value pairs representing the properties
	''' </summary>
	<System.Xml.Serialization.XmlIgnoreAttribute()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("DaySegmentID", _daySegmentID)
				_items.Add("StartTime", _startTime)
				_items.Add("EndTime", _endTime)
			End If
			Return _items
		End Get
	End Property
#End Region

#Region " Shared Methods "

	''' <summary>
	''' Property for returning an empty instance, it's unique per instance
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As DaySegment
	''' <summary>
	''' One instance, built on first access and shared by all callers. Changing it changes it
	''' everywhere.
	''' </summary>
	Public Shared ReadOnly Property Empty() As DaySegment
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New DaySegment
				With emptyInstance
					.DaySegmentID = Int32.MinValue
					.StartTime = MxConstants.DATETIME_NULL
					.EndTime = MxConstants.DATETIME_NULL
				End With
				_empty = emptyInstance
			End If

			Return _empty
		End Get
	End Property

	''' <summary>
	''' Creates a collection of information about the properties of Type DaySegment
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim pic As New PropertyInfoCollection
		Dim t As Type = GetType(DaySegment)
		' GetProperty returns Nothing for a name that matches no public property, so keep these in
		' step with any rename.
		pic.Add(t.GetProperty("DaySegmentID"))
		pic.Add(t.GetProperty("StartTime"))
		pic.Add(t.GetProperty("EndTime"))

	Return pic
	End Function

	''' <summary>
	''' Creates a collection of information on the various fields available from the reader. This is 
	''' used when loading a list of DaySegment rows.
	''' </summary>
	Public shared Function ReaderPropertyInformation() As PropertyInfoCollection

    Return DaySegment.PropertyInformation()
	End Function
#End Region
End Class
End Namespace
