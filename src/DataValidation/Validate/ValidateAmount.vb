' Holds an amount and a quantity for one entity and business day, and either value may be absent.
' The record fills itself from a reader row, from a dictionary or from direct values, and its
' setters compare nullable values by whether they have a value and by the value itself.
' ValidateAmountList reads a multi-row reader into records and can expose them again as a reader
' through the property set from PropertyInformation. Items boxes the fields into a cached
' dictionary that every real change clears.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace DataValidation.Validate

    <Serializable()> _
    Public Class ValidateAmount
        Inherits EntityBase

        Public Sub New()
        End Sub

        Public Sub New(ByVal entityID As Long, ByVal businessDay As Date, ByVal amount As Nullable(Of Decimal), ByVal quantity As Nullable(Of Double))
            _entityID = entityID
            _businessDay = businessDay
            _amount = amount
            _quantity = quantity
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Read must already have been called. An absent Amount or Quantity is looked up with a
        ''' Nullable that has no value as its second argument, unlike the MinValue markers used for
        ''' non-nullable fields.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _entityID = reader.TryGetValueFromReader("EntityID", CLng(0))
            _businessDay = reader.TryGetValueFromReader("BusinessDay", MxConstants.DATETIME_NULL)
            _amount = reader.TryGetValueFromReader("Amount", New Nullable(Of Decimal))
            _quantity = reader.TryGetValueFromReader("Quantity", New Nullable(Of Double))
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            _entityID = dictionary.TryGetValueFromDictionary("EntityID", CLng(0))
            _businessDay = dictionary.TryGetValueFromDictionary("BusinessDay", MxConstants.DATETIME_NULL)
            _amount = dictionary.TryGetValueFromDictionary("Amount", New Nullable(Of Decimal))
            _quantity = dictionary.TryGetValueFromDictionary("Quantity", New Nullable(Of Double))
        End Sub

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _businessDay As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _amount As Nullable(Of Decimal)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _quantity As Nullable(Of Double)

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ValidateAmount
        Private _items As Dictionary(Of String, Object)

        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                If Not _entityID.Equals(value) Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property BusinessDay() As Date
            Get
                Return _businessDay
            End Get
            Set(ByVal value As Date)
                If Not _businessDay.Equals(value) Then
                    _businessDay = value
                    _items = Nothing
                    OnPropertyChanged("BusinessDay")
                End If
            End Set
        End Property

        Public Overridable Property Amount() As Nullable(Of Decimal)
            Get
                Return _amount
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' A change means a different HasValue, or two values that differ. Nothing to 5
                ' raises; 5 to 5 does not; 5 to 7 raises; Nothing to Nothing stops at the first
                ' test, because HasValue is False on both sides and AndAlso skips .Value.
                If _amount.HasValue <> value.HasValue OrElse (_amount.HasValue AndAlso _amount.Value <> value.Value) Then
                    _amount = value
                    _items = Nothing
                    OnPropertyChanged("Amount")
                End If
            End Set
        End Property

        Public Overridable Property Quantity() As Nullable(Of Double)
            Get
                Return _quantity
            End Get
            Set(ByVal value As Nullable(Of Double))
                ' With Double, NaN <> NaN is True, so assigning NaN over NaN raises an event every
                ' time.
                If _quantity.HasValue <> value.HasValue OrElse (_quantity.HasValue AndAlso _quantity.Value <> value.Value) Then
                    _quantity = value
                    _items = Nothing
                    OnPropertyChanged("Quantity")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A Nullable that has no value is boxed as Nothing, so Items("Amount") and
        ''' Items("Quantity") hold Nothing for an absent value.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("EntityID", _entityID)
                    _items.Add("BusinessDay", _businessDay)
                    _items.Add("Amount", _amount)
                    _items.Add("Quantity", _quantity)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' EntityID 0 and the two empty Nullables already match a new instance, so those setters
        ''' raise no event. The one instance is shared by every caller.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As ValidateAmount
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New ValidateAmount
                    With emptyInstance
                        .EntityID = CLng(0)
                        .BusinessDay = MxConstants.DATETIME_NULL
                        .Amount = New Nullable(Of Decimal)
                        .Quantity = New Nullable(Of Double)
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Each call returns a new collection in the order listed. GetProperty returns Nothing for
        ''' any name that has no public property.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

            Dim result As New PropertyInfoCollection
            With GetType(ValidateAmount)
                result.Add(.GetProperty("EntityID"))
                result.Add(.GetProperty("BusinessDay"))
                result.Add(.GetProperty("Amount"))
                result.Add(.GetProperty("Quantity"))
            End With
            Return result
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class


    <Serializable()> _
    Public Class ValidateAmountList
        Inherits System.Collections.Generic.List(Of ValidateAmount)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of ValidateAmount))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Rows are built with closeAfterRead False so the reader survives until the loop ends.
        ''' Finally then closes it if closeAfterRead is True and it is still open, even after an
        ''' exception.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read
                    MyBase.Add(New ValidateAmount(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' The copy holds the same record objects, typed as the base class.
        ''' </summary>
        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of ValidateAmount)
            Return New MxBusinessObjectDataReader(Of ValidateAmount)(Me, ValidateAmount.ReaderPropertyInformation)
        End Function

    End Class

End Namespace
