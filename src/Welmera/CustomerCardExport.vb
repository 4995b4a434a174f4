' Holds one customer card record with a customer information ID, a card number and a card status,
' filled from constructor arguments, the current row of a data reader, or a dictionary. Each
' setter stores a value only when it differs from the current one, then drops the cached Items map
' and raises a change notification. Items rebuilds that name-to-value map from the fields on its
' next read. Empty hands out one shared placeholder instance, and PropertyInformation supplies the
' property list that CustomerCardExportList.CreateReader uses to expose a list as a reader.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace Welmera
<Serializable()>
Public Class CustomerCardExport
    Inherits EntityBase

#Region " Class Member Declarations "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _customerInformationID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _cardNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _cardStatus As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As CustomerCardExport
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "
    Public Sub New()
    End Sub

    Public Sub New(customerInformationID As Long, cardNumber As String, cardStatus As String)
        _customerInformationID = customerInformationID
        _cardNumber = cardNumber
        _cardStatus = cardStatus
    End Sub


    Public Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on and never calls Read. Columns that cannot be
    ''' read fall back to Long.MinValue for the ID and Nothing for the strings.
    ''' CustomerCardExportList passes False here so the reader stays open for the next row.
    ''' </summary>
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        _customerInformationID = DataHelper.TryGetValueFromReader(reader, "CustomerInformationID", Long.MinValue)
        _cardNumber = DataHelper.TryGetValueFromReader(reader, "CardNumber", CType(Nothing, String))
        _cardStatus = DataHelper.TryGetValueFromReader(reader, "CardStatus", CType(Nothing, String))

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Missing keys give String.Empty for the strings, unlike Nothing from the reader constructor,
    ''' so the two sources can differ for the same absent field.
    ''' </summary>
    Public Sub New(dictionary As IDictionary)
        _customerInformationID = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerInformationID", Long.MinValue)
        _cardNumber = DataHelper.TryGetValueFromDictionary(dictionary, "CardNumber", String.Empty)
        _cardStatus = DataHelper.TryGetValueFromDictionary(dictionary, "CardStatus", String.Empty)
    End Sub

#End Region

#Region " Public Properties "

    Public Overridable Property CustomerInformationID() As Long
        Get
            Return _customerInformationID
        End Get
        Set (ByVal value As Long)
            ' For a Long, Nothing means 0, so the three clauses together just test value <>
            ' current. For example, current 5 and value 0 matches the third clause and assigns.
            ' Current 0 and value 0 matches none, so nothing is raised.
            If _customerInformationID = Nothing AndAlso value <> Nothing OrElse _
                (value <> Nothing AndAlso Not _customerInformationID.Equals(value)) OrElse _
                (value = Nothing AndAlso _customerInformationID <> Nothing) Then
                    _customerInformationID = value
                    ' Without this reset, Items would keep returning the old value after a change.
                    _items = Nothing
                    OnPropertyChanged("CustomerInformationID")
            End If
        End Set
    End Property

    Public Overridable Property CardNumber() As String
        Get
            Return _cardNumber
        End Get
        Set (ByVal value As String)
            ' The first clause catches a Nothing field before the second clause calls Equals on
            ' it. The comparison is case-sensitive, so "a" replacing "A" counts as a change.
            If _cardNumber Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _cardNumber.Equals(value)) OrElse _
                (value Is Nothing AndAlso _cardNumber IsNot Nothing) Then
                    _cardNumber = value
                    _items = Nothing
                    OnPropertyChanged("CardNumber")
            End If
        End Set
    End Property

    Public Overridable Property CardStatus() As String
        Get
            Return _cardStatus
        End Get
        Set (ByVal value As String)
            If _cardStatus Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _cardStatus.Equals(value)) OrElse _
                (value Is Nothing AndAlso _cardStatus IsNot Nothing) Then
                    _cardStatus = value
                    _items = Nothing
                    OnPropertyChanged("CardStatus")
            End If
        End Set
    End Property

#End Region

#Region " Base Class Overrides "

    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built lazily as a snapshot of the fields and reused until a setter sets it back to
            ' Nothing.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("CardNumber", _cardNumber)
                _items.Add("CardStatus", _cardStatus)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Public Shared Properties "
    Public Shared ReadOnly Property Empty() As CustomerCardExport
        Get
            ' Created on first use and then returned to every caller as the same object. Its
            ' placeholders, Long.MinValue and String.Empty, match the dictionary constructor's
            ' defaults.
            If _empty Is Nothing Then
                Dim emptyInstance As New CustomerCardExport()
                With emptyInstance
                    .CustomerInformationID = Long.MinValue
                    .CardNumber = String.Empty
                    .CardStatus = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Public Shared Methods "
    ''' <summary>
    ''' Builds a new collection by reflection on each call, in the order ID, card number, card
    ''' status. ReaderPropertyInformation returns this same list.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyCollection As New PropertyInfoCollection()
        Dim typeHelper As Type = GetType(CustomerCardExport)
        propertyCollection.Add(typeHelper.GetProperty("CustomerInformationID"))
        propertyCollection.Add(typeHelper.GetProperty("CardNumber"))
        propertyCollection.Add(typeHelper.GetProperty("CardStatus"))

        Return propertyCollection
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
End Namespace
