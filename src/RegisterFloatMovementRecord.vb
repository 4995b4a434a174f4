' Pairs a RegisterFloatMovementList with a RegisterFloatMovementSummaryList in one serializable
' business object. It is built from the two lists directly or from a dictionary holding them under
' the keys Movements and Summary. Items exposes both lists under those same keys, is built lazily,
' and is cleared whenever either list is replaced.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class RegisterFloatMovementRecord
	Inherits MxBusinessObject


#Region " Constructors "
    Public Sub New()
    End Sub

    Public Sub New( _
        ByVal movements As RegisterFloatMovementList, _
        ByVal summary As RegisterFloatMovementSummaryList _
      )
        _movements = movements
        _summary = summary
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' Nothing is passed as the last argument for both keys, and there is no reader
        ' constructor, so callers should allow for either list being Nothing.
        _movements = MxDataUtility.TryGetValueFromDictionary(dictionary, "Movements", DirectCast(Nothing, RegisterFloatMovementList))
        _summary = MxDataUtility.TryGetValueFromDictionary(dictionary, "Summary", DirectCast(Nothing, RegisterFloatMovementSummaryList))
    End Sub
#End Region

#Region " Public Properties "
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                ' Items stores references to the list objects, so items added to the current lists
                ' show through Items without a rebuild. Only replacing a list through its setter
                ' clears the cache.
                _items.Add("Movements", _movements)
                _items.Add("Summary", _summary)
            End If

            Return _items
        End Get
    End Property

    Private _movements As RegisterFloatMovementList
    Public Property Movements() As RegisterFloatMovementList
        Get
            Return _movements
        End Get

        Set(ByVal value As RegisterFloatMovementList)
            _movements = value
            _items = Nothing
        End Set
    End Property

    Private _summary As RegisterFloatMovementSummaryList
    Public Property Summary() As RegisterFloatMovementSummaryList
        Get
            Return _summary
        End Get

        Set(ByVal value As RegisterFloatMovementSummaryList)
            _summary = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Static Methods "
    Private Shared _empty As RegisterFloatMovementRecord
    Public Shared ReadOnly Property Empty() As RegisterFloatMovementRecord
        Get
            ' The shared Empty record has both lists set to Nothing rather than to empty lists, so
            ' code iterating them must check for Nothing first.
            If _empty Is Nothing Then
                Dim emptyInstance As New RegisterFloatMovementRecord
                With emptyInstance
                    .Movements = Nothing
                    .Summary = Nothing
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
#End Region

#Region " Private Members "
    Private _items As Generic.Dictionary(Of String, Object)
#End Region

End Class
