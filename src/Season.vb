Imports System.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' A sales season (SalesItem.SeasonID points at it); SeasonCollection keys it by SeasonID.
''' </summary>
<Serializable()> _
Public Class Season
	Inherits EntityBase

	Private _seasonID As Nullable(Of Integer)

	Public Overridable Property SeasonID() As Nullable(Of Integer)
		Get
			Return _seasonID
		End Get
		Set(ByVal value As Nullable(Of Integer))
			' Raises PropertyChanged only on a real change: Nothing to a value, or a value to any
			' unequal value, Nothing included. Assigning an equal value, or Nothing over Nothing,
			' does nothing.
			If (Not _seasonID.HasValue AndAlso value.HasValue) OrElse (_seasonID.HasValue AndAlso Not _seasonID.Equals(value)) Then
				Me._seasonID = value
				Me.OnPropertyChanged("SeasonID")
			End If
		End Set
	End Property

	''' <summary>
	''' Key always mirrors SeasonID, so it is Nothing whenever SeasonID is.
	''' </summary>
	Public ReadOnly Property Key() As Nullable(Of Integer)
		Get
			Return Me.SeasonID
		End Get
	End Property

	Public Sub New()
	End Sub

	''' <summary>
	''' Reads only the reader's current row and never calls Read. The default closes the reader, so
	''' pass False when looping over rows.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		' Assigns the field directly, so construction raises no PropertyChanged event.
		Me._seasonID = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "SeasonID", Nothing)
		If closeAfterRead Then reader.Close()
	End Sub

	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim _info As New PropertyInfoCollection
		Dim _type As Type = GetType(Season)
		_info.Add(_type.GetProperty("SeasonID"))
		Return _info
	End Function

	''' <summary>
	''' Reader columns are the same single SeasonID property.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

End Class
