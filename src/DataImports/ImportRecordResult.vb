' Holds the outcome of importing one record as two flags: whether processing should stop and
' whether the import succeeded. The flags can be set through constructors, property setters or a
' dictionary. A setter that changes a value discards the cached Items dictionary and raises a
' change notification, so the next Items read rebuilds it. Shared members give a lazily created
' empty instance and the reflected property list used for reader-style access.
Imports System.Reflection
Imports RENVATEC.Utilities

Namespace DataImports
<Serializable()> _
Public Class ImportRecordResult
	Inherits Brinofen.Common.Domain.EntityBase

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _stopProcessing As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _importSuccessfull As Boolean
	Private _items As Dictionary(Of String, Object)

#Region ".   Properties   "

	Public Overridable Property StopProcessing() As Boolean
		Get
			Return _stopProcessing
		End Get
		Set(ByVal value As Boolean)
			' Boxing a Boolean never yields Nothing, so only the Equals test decides. Setting True
			' over False stores the value, clears the cache and notifies, while setting the same
			' value does nothing.
			If (CObj(_stopProcessing) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _stopProcessing.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_stopProcessing) IsNot Nothing)) Then
				_stopProcessing = value
				_items = Nothing
				OnPropertyChanged("StopProcessing")
			End If
		End Set
	End Property

	Public Overridable Property ImportSuccessfull() As Boolean
		Get
			Return _importSuccessfull
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_importSuccessfull) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _importSuccessfull.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importSuccessfull) IsNot Nothing)) Then
				_importSuccessfull = value
				_items = Nothing
				OnPropertyChanged("ImportSuccessfull")
			End If
		End Set
	End Property

#End Region

#Region ".   Constructors   "

	Sub New()

	End Sub

	Public Sub New(ByVal stopProcessing As Boolean, ByVal importSuccessfull As Boolean)
		_stopProcessing = stopProcessing
		_importSuccessfull = importSuccessfull
	End Sub


	Public Sub New(ByVal dictionary As IDictionary)
		' Keys missing from the dictionary fall back to False.
		_stopProcessing = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "StopProcessing", False)
		_importSuccessfull = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "ImportSuccessfull", False)
	End Sub


#End Region

#Region ".   Shared Properties   "

	<Xml.Serialization.XmlIgnore> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' Built on the first read from the current fields, and kept until a setter clears it.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("StopProcessing", _stopProcessing)
				_items.Add("ImportSuccessfull", _importSuccessfull)
			End If
			Return _items
		End Get
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As ImportRecordResult
	Public Shared ReadOnly Property Empty() As ImportRecordResult
		Get
			' Created once and shared by every caller. Setting False over the default False raises
			' no change events.
			If _empty Is Nothing Then
				Dim emptyInstance As New ImportRecordResult
				With emptyInstance
					.StopProcessing = False
					.ImportSuccessfull = False
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property


#End Region

#Region ".   Shared Functions   "

	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim result As New PropertyInfoCollection
		With GetType(ImportRecordResult)
			' GetProperty looks properties up by name, so a renamed property would add Nothing
			' here.
			result.Add(.GetProperty("StopProcessing"))
			result.Add(.GetProperty("ImportSuccessfull"))
		End With
		Return result
	End Function

	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()

	End Function


#End Region

End Class '.   ImportRecordResult   ################################################################

End Namespace
