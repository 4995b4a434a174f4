' Holds one item's quantity figures: start and end counts, transfers in and out, purchases, a
' Decimal sales amount and UPTQty. It is an EntityBase with change notification, and a typed list
' loads these objects from a data reader. Constructors write fields directly and raise no
' notifications. Setters raise OnPropertyChanged only when the value really changes, and they
' discard the cached Items dictionary so its next read rebuilds it from the current fields. The
' reader constructor, the dictionary constructor and Empty all use MinValue for the numeric
' fields, and PropertyInformation lists the same nine properties for reader-based consumers.
Imports System
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Collections.Generic

<Serializable()> _
Public Class EntityItemUPTCalculation
    Inherits EntityBase

#Region " private variables "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startCountQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferInQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferOutQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchases As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endCountQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _uPTQty As Double

    ''' <summary>
    ''' Lazily built snapshot behind Items. Every setter that changes a value resets it to Nothing,
    ''' so stale values are never served after a change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "public properties "

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse. When the old value is Nothing and the new one is
            ' not, the first clause succeeds and _itemCode.Equals is never called on Nothing. Two
            ' Nothing values, or two strings equal under an ordinal case-sensitive comparison,
            ' leave the field, the cache and notifications untouched.
            If _itemCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not (_itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing)) Then
                _itemCode = value
                Me._items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' Same null-guarded comparison as ItemCode. Assigning Nothing over Nothing, or an
            ' equal string, raises no notification and keeps the cached Items.
            If _description Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not (_description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing)) Then
                _description = value
                Me._items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property StartCountQty() As Double
        Get
            Return _startCountQty
        End Get
        Set(ByVal value As Double)
            ' A boxed Double is never Nothing, so every null test here is false and the condition
            ' reduces to Not _startCountQty.Equals(value). Double.Equals treats NaN as equal to
            ' NaN and 0.0 as equal to -0.0, so assigning NaN over NaN, or -0.0 over 0.0, raises no
            ' change.
            If CObj(_startCountQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_startCountQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_startCountQty) IsNot Nothing)) Then
                _startCountQty = value
                Me._items = Nothing
                OnPropertyChanged("StartCountQty")
            End If
        End Set
    End Property

    Public Overridable Property TransferInQty() As Double
        Get
            Return _transferInQty
        End Get
        Set(ByVal value As Double)
            If CObj(_transferInQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_transferInQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferInQty) IsNot Nothing)) Then
                _transferInQty = value
                Me._items = Nothing
                OnPropertyChanged("TransferInQty")
            End If
        End Set
    End Property

    Public Overridable Property TransferOutQty() As Double
        Get
            Return _transferOutQty
        End Get
        Set(ByVal value As Double)
            If CObj(_transferOutQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_transferOutQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferOutQty) IsNot Nothing)) Then
                _transferOutQty = value
                Me._items = Nothing
                OnPropertyChanged("TransferOutQty")
            End If
        End Set
    End Property

    Public Overridable Property Purchases() As Double
        Get
            Return _purchases
        End Get
        Set(ByVal value As Double)
            ' Same Equals-only test as the other Double setters. For example, setting Purchases to
            ' 12.5 when it already holds 12.5 leaves the Items cache in place.
            If CObj(_purchases) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_purchases.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_purchases) IsNot Nothing)) Then
                _purchases = value
                Me._items = Nothing
                OnPropertyChanged("Purchases")
            End If
        End Set
    End Property

    Public Overridable Property EndCountQty() As Double
        Get
            Return _endCountQty
        End Get
        Set(ByVal value As Double)
            If CObj(_endCountQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_endCountQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_endCountQty) IsNot Nothing)) Then
                _endCountQty = value
                Me._items = Nothing
                OnPropertyChanged("EndCountQty")
            End If
        End Set
    End Property

    Public Overridable Property Sales() As Decimal
        Get
            Return _sales
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares by value, so 1.0 and 1.00 count as equal here. Replacing one
            ' with the other keeps the old stored scale and raises no change.
            If CObj(_sales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_sales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales) IsNot Nothing)) Then
                _sales = value
                Me._items = Nothing
                OnPropertyChanged("Sales")
            End If
        End Set
    End Property

    Public Overridable Property UPTQty() As Double
        Get
            Return _uPTQty
        End Get
        Set(ByVal value As Double)
            ' Same Equals-only test as the other Double setters. Changing UPTQty from 3 to 3.5
            ' clears Items and notifies once.
            If CObj(_uPTQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_uPTQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_uPTQty) IsNot Nothing)) Then
                _uPTQty = value
                Me._items = Nothing
                OnPropertyChanged("UPTQty")
            End If
        End Set
    End Property

#End Region

#Region "constructors"

    ''' <summary>
    ''' Fields stay at their language defaults (Nothing, 0.0, 0D). That differs from Empty, whose
    ''' numbers are MinValue and whose strings are String.Empty.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub 'New

    ''' <summary>
    ''' Writes the fields directly rather than through the setters. No OnPropertyChanged fires, and
    ''' Items is built fresh on its first read.
    ''' </summary>
    Public Sub New(ByVal itemCode As String, ByVal description As String, ByVal startCountQty As Double, ByVal transferInQty As Double, ByVal transferOutQty As Double, ByVal purchases As Double, ByVal endCountQty As Double, ByVal sales As Decimal, ByVal uPTQty As Double)
        Me._itemCode = itemCode
        Me._description = description
        Me._startCountQty = startCountQty
        Me._transferInQty = transferInQty
        Me._transferOutQty = transferOutQty
        Me._purchases = purchases
        Me._endCountQty = endCountQty
        Me._sales = sales
        Me._uPTQty = uPTQty
    End Sub 'New

    ''' <summary>
    ''' Closes the reader after taking the current row. That would end a read loop early, which is
    ''' why the list type calls the two-argument overload with False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub 'New

    ''' <summary>
    ''' Maps the reader's current row by column name and never calls Read, so the caller must
    ''' position the reader first. The string fields get Nothing as the helper's third argument,
    ''' whereas the dictionary constructor passes String.Empty. closeAfterRead closes the reader
    ''' without first checking IsClosed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me._itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        Me._description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        Me._startCountQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "StartCountQty", Double.MinValue)
        Me._transferInQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransferInQty", Double.MinValue)
        Me._transferOutQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransferOutQty", Double.MinValue)
        Me._purchases = DataHelper.TryGetValueFromReader(Of Double)(reader, "Purchases", Double.MinValue)
        Me._endCountQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "EndCountQty", Double.MinValue)
        Me._sales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Sales", Decimal.MinValue)
        Me._uPTQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "UPTQty", Double.MinValue)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub 'New

    ''' <summary>
    ''' Same field mapping keyed by dictionary entry names. Strings get String.Empty as the third
    ''' argument, which matches Empty rather than the reader constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        Me._description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        Me._startCountQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StartCountQty", Double.MinValue)
        Me._transferInQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferInQty", Double.MinValue)
        Me._transferOutQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferOutQty", Double.MinValue)
        Me._purchases = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Purchases", Double.MinValue)
        Me._endCountQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "EndCountQty", Double.MinValue)
        Me._sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales", Decimal.MinValue)
        Me._uPTQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "UPTQty", Double.MinValue)
    End Sub 'New

#End Region

#Region "Items"
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first access and reused until a setter clears it. Entries are boxed copies
            ' of the field values at build time, so editing the returned dictionary never writes
            ' back to the fields.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("ItemCode", Me._itemCode)
                Me._items.Add("Description", Me._description)
                Me._items.Add("StartCountQty", Me._startCountQty)
                Me._items.Add("TransferInQty", Me._transferInQty)
                Me._items.Add("TransferOutQty", Me._transferOutQty)
                Me._items.Add("Purchases", Me._purchases)
                Me._items.Add("EndCountQty", Me._endCountQty)
                Me._items.Add("Sales", Me._sales)
                Me._items.Add("UPTQty", Me._uPTQty)
            End If
            Return Me._items
        End Get
    End Property
#End Region

#Region "static defaults"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntityItemUPTCalculation
    Public Shared ReadOnly Property Empty() As EntityItemUPTCalculation
        Get
            ' Created once and cached in a Shared field. Every later call returns this same
            ' instance, so a change made through its setters is seen by all later callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityItemUPTCalculation
                With emptyInstance
                    ' Values go through the setters. Each one differs from the fresh defaults
                    ' (e.g. 0.0 to Double.MinValue, Nothing to String.Empty), so each raises
                    ' OnPropertyChanged on the new instance.
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .StartCountQty = Double.MinValue
                    .TransferInQty = Double.MinValue
                    .TransferOutQty = Double.MinValue
                    .Purchases = Double.MinValue
                    .EndCountQty = Double.MinValue
                    .Sales = Decimal.MinValue
                    .UPTQty = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


#End Region

#Region "PropertyInfo"

    ''' <summary>
    ''' Builds a new collection on every call by looking up each property by name in a fixed order.
    ''' The names are string literals, so renaming a property without updating it here makes
    ''' GetProperty return Nothing, and Nothing is then added as an entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        Dim t As Type = GetType(EntityItemUPTCalculation)
        properties.Add(t.GetProperty("ItemCode"))
        properties.Add(t.GetProperty("Description"))
        properties.Add(t.GetProperty("StartCountQty"))
        properties.Add(t.GetProperty("TransferInQty"))
        properties.Add(t.GetProperty("TransferOutQty"))
        properties.Add(t.GetProperty("Purchases"))
        properties.Add(t.GetProperty("EndCountQty"))
        properties.Add(t.GetProperty("Sales"))
        properties.Add(t.GetProperty("UPTQty"))
        Return properties
    End Function 'PropertyInformation

    ''' <summary>
    ''' Delegates to PropertyInformation, so the reader's property set and the full property list
    ''' are always identical.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function 'ReaderPropertyInformation
#End Region

End Class

<Serializable()> _
Public Class EntityItemUPTCalculationList
    Inherits List(Of EntityItemUPTCalculation)

    Public Sub New()
        MyBase.New()
    End Sub 'New

    Public Sub New(ByVal collection As IEnumerable(Of EntityItemUPTCalculation))
        MyBase.New(collection)
    End Sub 'New

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub 'New

    ''' <summary>
    ''' Hands each remaining row to the entity constructor with closeAfterRead False, so the reader
    ''' stays open for the next Read. The Finally block closes it once at the end, or when a row
    ''' throws, if closeAfterRead is set and it is still open. On an exception the partly filled
    ''' list is lost because construction does not complete.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read
                Me.Add(New EntityItemUPTCalculation(reader, False))
            Loop
        Finally
            If Not (reader.IsClosed) Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub 'New

    ''' <summary>
    ''' ToArray copies references, so the returned list holds the same entity instances typed as
    ''' EntityBase. It is still a separate list, so adding or removing entries there does not change
    ''' this one.
    ''' </summary>
    Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Passes this list itself, not a copy, along with ReaderPropertyInformation, i.e. the nine
    ''' properties in declaration order.
    ''' </summary>
    Function CreateReader() As MxBusinessObjectDataReader(Of EntityItemUPTCalculation)
        Return New MxBusinessObjectDataReader(Of EntityItemUPTCalculation)(Me, EntityItemUPTCalculation.ReaderPropertyInformation)
    End Function

End Class
