' Models a timed segment that is preceded by a preparation window: preparation runs from
' PreparationStartTime until the segment starts, the segment runs from SegmentStartTime to
' SegmentEndTime, and CalculationStartTime is stored separately. Instances come from explicit
' times, an IDataReader, an IDictionary or another PrepSegment. Setters clear the cached _items,
' so Items is rebuilt from the current fields. MoveSegment shifts the three window times through
' those setters. PropertyInformation lists the four stored properties by reflection, and Empty
' gives one shared instance with every time set to DATETIME_NULL.
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports Brinofen.XsltExports.BusinessObjects
Imports Brinofen.Common.Core.MessageNotifier
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxDataUtility
Imports System.Collections

<Serializable()> Public Class PrepSegment
	Inherits MxBusinessObject

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _preparationStartTime As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _segmentStartTime As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _segmentEndTime As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _calculationStartTime As DateTime
	Private _items As System.Collections.Generic.Dictionary(Of String, Object)

	''' <summary>
	''' Leaves CalculationStartTime at the default DateTime value rather than the DATETIME_NULL that
	''' Empty assigns.
	''' </summary>
	Sub New(preparationStartTime As DateTime, segmentStartTime As DateTime, segmentEndTime As DateTime)
		_preparationStartTime = preparationStartTime
		_segmentStartTime = segmentStartTime
		_segmentEndTime = segmentEndTime
	End Sub

	''' <summary>
	''' Not stored: it always equals SegmentStartTime, so it follows any change to that property,
	''' including those made by MoveSegment.
	''' </summary>
	Public ReadOnly Property PreparationEndTime As DateTime
		Get
			Return Me.SegmentStartTime
		End Get
	End Property

	''' <summary>
	''' Adds moveMinutes to the preparation start, segment start and segment end but leaves
	''' CalculationStartTime unchanged. For example, 15 turns a 06:30AM preparation for
	''' 07:00AM–07:30AM into 06:45AM for 07:15AM–07:45AM, and a negative value moves the window
	''' earlier.
	''' </summary>
	Public Sub MoveSegment(moveMinutes As Integer)
		Me.PreparationStartTime = Me.PreparationStartTime.AddMinutes(moveMinutes)
		Me.SegmentStartTime = Me.SegmentStartTime.AddMinutes(moveMinutes)
		Me.SegmentEndTime = Me.SegmentEndTime.AddMinutes(moveMinutes)
	End Sub

	Public ReadOnly Property Name As String
		Get
			' "hh:mmtt" gives a two-digit 12-hour clock with the AM/PM designator attached
			' directly, as in "06:30AM for 07:00AM to 07:30AM". No date is shown, so segments on
			' different days can have the same name.
			Return String.Format("{0:hh:mmtt} for {1:hh:mmtt} to {2:hh:mmtt}", PreparationStartTime, SegmentStartTime, SegmentEndTime)
		End Get
	End Property

	''' <exclude/> 
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As PrepSegment
	''' <summary>
	''' Built once and cached in _empty; the same instance is returned every time, so changes made
	''' through its setters are seen by every later caller.
	''' </summary>
	Public Shared ReadOnly Property Empty() As PrepSegment
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New PrepSegment

				With emptyInstance
					.PreparationStartTime = MxConstants.DATETIME_NULL
					.SegmentStartTime = MxConstants.DATETIME_NULL
					.SegmentEndTime = MxConstants.DATETIME_NULL
					.CalculationStartTime = MxConstants.DATETIME_NULL

				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Builds a new collection on each call with the four stored properties in a fixed order; the
	''' derived PreparationEndTime and Name are left out. GetProperty returns Nothing for a name
	''' with no matching public property, so renaming a property without updating its string here
	''' would add Nothing to the collection.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim returnValue As New PropertyInfoCollection
		Dim t As Type = GetType(PrepSegment)
		returnValue.Add(t.GetProperty("PreparationStartTime"))
		returnValue.Add(t.GetProperty("SegmentStartTime"))
		returnValue.Add(t.GetProperty("SegmentEndTime"))
		returnValue.Add(t.GetProperty("CalculationStartTime"))

		Return returnValue
	End Function

	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

	Public Overridable Property PreparationStartTime() As DateTime
		Get
			Return _preparationStartTime
		End Get
		Set(ByVal value As DateTime)
			_preparationStartTime = value
			_items = Nothing
		End Set
	End Property


	Public Overridable Property SegmentStartTime() As DateTime
		Get
			Return _segmentStartTime
		End Get
		Set(ByVal value As DateTime)
			_segmentStartTime = value
			_items = Nothing
		End Set
	End Property


	Public Overridable Property SegmentEndTime() As DateTime
		Get
			Return _segmentEndTime
		End Get
		Set(ByVal value As DateTime)
			_segmentEndTime = value
			_items = Nothing
		End Set
	End Property


	Public Overridable Property CalculationStartTime() As DateTime
		Get
			Return _calculationStartTime
		End Get
		Set(ByVal value As DateTime)
			_calculationStartTime = value
			_items = Nothing
		End Set
	End Property


	Public Sub New()
	End Sub


	Public Sub New( _
	  ByVal preparationStartTime As System.DateTime, _
	  ByVal segmentStartTime As System.DateTime, _
	  ByVal segmentEndTime As System.DateTime, _
	  ByVal calculationStartTime As System.DateTime)


		_preparationStartTime = preparationStartTime
		_segmentStartTime = segmentStartTime
		_segmentEndTime = segmentEndTime
		_calculationStartTime = calculationStartTime


	End Sub


	''' <summary>
	''' Reads the reader's current record. closeAfterRead defaults to True, so a caller that reads
	''' several segments from one reader must pass False.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

		_preparationStartTime = TryGetValueFromReader(Of DateTime)(reader, "PreparationStartTime", MxConstants.DATETIME_NULL)

		_segmentStartTime = TryGetValueFromReader(Of DateTime)(reader, "SegmentStartTime", MxConstants.DATETIME_NULL)

		_segmentEndTime = TryGetValueFromReader(Of DateTime)(reader, "SegmentEndTime", MxConstants.DATETIME_NULL)

		_calculationStartTime = TryGetValueFromReader(Of DateTime)(reader, "CalculationStartTime", MxConstants.DATETIME_NULL)

		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' The keys match those produced by Items, so an Items dictionary can be passed here to rebuild
	''' an equal segment.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		_preparationStartTime = TryGetValueFromDictionary(Of DateTime)(dictionary, "PreparationStartTime", MxConstants.DATETIME_NULL)
		_segmentStartTime = TryGetValueFromDictionary(Of DateTime)(dictionary, "SegmentStartTime", MxConstants.DATETIME_NULL)
		_segmentEndTime = TryGetValueFromDictionary(Of DateTime)(dictionary, "SegmentEndTime", MxConstants.DATETIME_NULL)
		_calculationStartTime = TryGetValueFromDictionary(Of DateTime)(dictionary, "CalculationStartTime", MxConstants.DATETIME_NULL)

	End Sub

	''' <summary>
	''' Copies through the setters rather than the fields. source is read immediately, so passing
	''' Nothing throws a NullReferenceException.
	''' </summary>
	Public Sub New( _
	  ByVal source As PrepSegment)

		PreparationStartTime = source.PreparationStartTime
		SegmentStartTime = source.SegmentStartTime
		SegmentEndTime = source.SegmentEndTime
		CalculationStartTime = source.CalculationStartTime
       End Sub

       ''' <summary>
       ''' Built on first read and kept until a setter clears it; XmlIgnore keeps this cache out of
       ''' XML serialization.
       ''' </summary>
       <System.Xml.Serialization.XmlIgnore()>
       Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
           Get
               If _items Is Nothing Then
                   _items = New System.Collections.Generic.Dictionary(Of String, Object)
                   _items.Add("PreparationStartTime", Me._preparationStartTime)
                   _items.Add("SegmentStartTime", Me._segmentStartTime)
                   _items.Add("SegmentEndTime", Me._segmentEndTime)
                   _items.Add("CalculationStartTime", Me._calculationStartTime)
               End If
               Return _items
           End Get
       End Property
   End Class
