' Holds one sales item's cost figures: identifiers, descriptive strings, and Double amounts,
' including its group's total sales. It is filled from a DataRow, from the current row of an
' IDataReader, from an IDictionary, or through the field constructor. Each setter raises
' OnPropertyChanged only on a real change and clears the cached Items dictionary.
' MarkoutPercentage is computed from two of the stored amounts on each read and is not part of
' Items or PropertyInformation.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Welmera
<Serializable()> _
Public Class TransactionSalesItemCost
    Inherits EntityBase

#Region " Constructors "
    Sub New()
    End Sub

    ''' <summary>
    ''' SalesItemId is the only Nullable field; it is assigned with the others without any
    ''' notification.
    ''' </summary>
    Sub New(ByVal salesItemId As Nullable(Of Int64), _
            ByVal description As String, _
            ByVal itemCode As String, _
            ByVal salesItemGroupID As Int64, _
            ByVal salesItemGroup As String, _
            ByVal salesAmt As Double, _
            ByVal markoutQty As Double, _
            ByVal markoutSalesCost As Double, _
            ByVal salesItemGroupSales As Double)
        Me._salesItemId = salesItemId
        Me._description = description
        Me._itemCode = itemCode
        Me._salesItemGroupID = salesItemGroupID
        Me._salesItemGroup = salesItemGroup
        Me._salesAmt = salesAmt
        Me._markoutQty = markoutQty
        Me._markoutSalesCost = markoutSalesCost
        Me._salesItemGroupSales = salesItemGroupSales
    End Sub

    ''' <summary>
    ''' Reads one DataRow by column name. Strings and SalesItemId fall back to Nothing,
    ''' SalesItemGroupID falls back to Int64.MinValue, and each Double falls back to
    ''' Double.MinValue; these are the same values Empty uses for numbers.
    ''' </summary>
    Sub New(ByVal row As DataRow)
        Me._salesItemId = DataHelper.TryGetValueFromRow(Of Nullable(Of Int64))(row, "SalesItemId", Nothing)
        Me._description = DataHelper.TryGetValueFromRow(Of String)(row, "Description", Nothing)
        Me._itemCode = DataHelper.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
        Me._salesItemGroupID = DataHelper.TryGetValueFromRow(Of Int64)(row, "SalesItemGroupID", Int64.MinValue)
        Me._salesItemGroup = DataHelper.TryGetValueFromRow(Of String)(row, "SalesItemGroup", Nothing)
        Me._salesAmt = DataHelper.TryGetValueFromRow(Of Double)(row, "SalesAmt", Double.MinValue)
        Me._markoutQty = DataHelper.TryGetValueFromRow(Of Double)(row, "MarkoutQty", Double.MinValue)
        Me._markoutSalesCost = DataHelper.TryGetValueFromRow(Of Double)(row, "MarkoutSalesCost", Double.MinValue)
        Me._salesItemGroupSales = DataHelper.TryGetValueFromRow(Of Double)(row, "SalesItemGroupSales", Double.MinValue)
    End Sub

    ''' <summary>
    ''' Passes True, so the reader is closed after this one row has been copied.
    ''' </summary>
    Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Uses the same names and fallbacks as the DataRow constructor, reading whichever row the
    ''' reader is positioned on.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me._salesItemId = DataHelper.TryGetValueFromReader(Of Nullable(Of Int64))(reader, "SalesItemId", Nothing)
        Me._description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        Me._itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        Me._salesItemGroupID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "SalesItemGroupID", Int64.MinValue)
        Me._salesItemGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesItemGroup", Nothing)
        Me._salesAmt = DataHelper.TryGetValueFromReader(Of Double)(reader, "SalesAmt", Double.MinValue)
        Me._markoutQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MarkoutQty", Double.MinValue)
        Me._markoutSalesCost = DataHelper.TryGetValueFromReader(Of Double)(reader, "MarkoutSalesCost", Double.MinValue)
        Me._salesItemGroupSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "SalesItemGroupSales", Double.MinValue)

        ' Closing here ends the reader for the caller, so code that still needs later rows has to
        ' pass False.
        If closeAfterRead = True Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only SalesItemId names its type explicitly, to get a Nullable(Of Int64) back. Strings fall
    ''' back to String.Empty here, not Nothing as in the row and reader constructors, so an absent
    ''' Description reads as "" from a dictionary.
    ''' </summary>
    Sub New(ByVal dictionary As IDictionary)
        Me._salesItemId = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int64))(dictionary, "SalesItemId", Nothing)
        Me._description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        Me._itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        Me._salesItemGroupID = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemGroupID", Int64.MinValue)
        Me._salesItemGroup = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemGroup", String.Empty)
        Me._salesAmt = DataHelper.TryGetValueFromDictionary(dictionary, "SalesAmt", Double.MinValue)
        Me._markoutQty = DataHelper.TryGetValueFromDictionary(dictionary, "MarkoutQty", Double.MinValue)
        Me._markoutSalesCost = DataHelper.TryGetValueFromDictionary(dictionary, "MarkoutSalesCost", Double.MinValue)
        Me._salesItemGroupSales = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemGroupSales", Double.MinValue)
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' The keys match the constructor and PropertyInformation names. Values are boxed copies taken
    ''' when the dictionary is first built, and callers receive the cached dictionary itself; every
    ''' setter sets _items to Nothing so the next read picks up current values.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("SalesItemId", _salesItemId)
                _items.Add("Description", _description)
                _items.Add("ItemCode", _itemCode)
                _items.Add("SalesItemGroupID", _salesItemGroupID)
                _items.Add("SalesItemGroup", _salesItemGroup)
                _items.Add("SalesAmt", _salesAmt)
                _items.Add("MarkoutQty", _markoutQty)
                _items.Add("MarkoutSalesCost", _markoutSalesCost)
                _items.Add("SalesItemGroupSales", _salesItemGroupSales)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Worked example: MarkoutSalesCost 25 and SalesItemGroupSales 200 give 25 / 200 * 100 = 12.5.
    ''' A zero group total returns 0 instead of dividing. Any other value, including the
    ''' Double.MinValue fallback, goes through the division.
    ''' </summary>
    Public ReadOnly Property MarkoutPercentage() As Double
        Get
            If SalesItemGroupSales <> 0 Then
                Return MarkoutSalesCost / SalesItemGroupSales * 100
            Else : Return 0
            End If
        End Get
    End Property
#End Region

#Region " Shared Methods "
    ''' <summary>
    ''' Builds one shared instance on first use and returns it on every call, so a change made
    ''' through any caller shows everywhere. Filling it through the setters raises notifications
    ''' wherever a field moves off its default, for example SalesItemGroupID from 0 to
    ''' Int64.MinValue; SalesItemId stays Nothing and raises nothing.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionSalesItemCost
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionSalesItemCost
                With emptyInstance
                    .SalesItemId = Nothing
                    .Description = String.Empty
                    .ItemCode = String.Empty
                    .SalesItemGroupID = Int64.MinValue
                    .SalesItemGroup = String.Empty
                    .SalesAmt = Double.MinValue
                    .MarkoutQty = Double.MinValue
                    .MarkoutSalesCost = Double.MinValue
                    .SalesItemGroupSales = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' A new collection per call, in the same order as Items. Type.GetProperty returns Nothing for
    ''' a name with no matching property, so a renamed property must also be renamed in these
    ''' strings. MarkoutPercentage is not listed.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim list As New PropertyInfoCollection
        Dim type As Type = GetType(TransactionSalesItemCost)
        list.Add(type.GetProperty("SalesItemId"))
        list.Add(type.GetProperty("Description"))
        list.Add(type.GetProperty("ItemCode"))
        list.Add(type.GetProperty("SalesItemGroupID"))
        list.Add(type.GetProperty("SalesItemGroup"))
        list.Add(type.GetProperty("SalesAmt"))
        list.Add(type.GetProperty("MarkoutQty"))
        list.Add(type.GetProperty("MarkoutSalesCost"))
        list.Add(type.GetProperty("SalesItemGroupSales"))
        Return list
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation; the list class's CreateReader is written
    ''' against this name.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

#Region " Private Members "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemId As Nullable(Of Int64)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemGroupID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemGroup As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesAmt As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _markoutQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _markoutSalesCost As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemGroupSales As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionSalesItemCost
    Private _items As Generic.Dictionary(Of String, Object)
#End Region

#Region " Public Properties "
    Public Overridable Property SalesItemId() As Nullable(Of Int64)
        Get
            Return Me._salesItemId
        End Get
        Set(ByVal Value As Nullable(Of Int64))
            ' Nothing to a value notifies; a value to Nothing notifies, because
            ' Int64.Equals(Nothing) is False; a value to a different value notifies. Nothing to
            ' Nothing fails both halves, and so does an equal value, since the boxed Nullable
            ' compares as Int64.
            If ((Me._salesItemId Is Nothing) AndAlso (Value IsNot Nothing)) OrElse ((Me._salesItemId IsNot Nothing) AndAlso (Not Me._salesItemId.Value.Equals(CObj(Value)))) Then
                Me._salesItemId = Value
                Me._items = Nothing
                OnPropertyChanged("SalesItemId")
            End If
        End Set
    End Property
    Public Overridable Property Description() As String
        Get
            Return Me._description
        End Get
        Set(ByVal Value As String)
            If (Me._description Is Nothing AndAlso Value IsNot Nothing OrElse _
            (Value IsNot Nothing AndAlso _
            (Not Me._description.Equals(Value))) OrElse (Value Is Nothing AndAlso Me._description IsNot Nothing)) Then
                Me._description = Value
                ' Cleared before the notification, so handlers that read Items inside
                ' OnPropertyChanged see the new values.
                Me._items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property
    Public Overridable Property ItemCode() As String
        Get
            Return Me._itemCode
        End Get
        Set(ByVal Value As String)
            ' Ordinal String.Equals decides, so changing only case (for example "ab1" to "AB1")
            ' still clears Items and notifies.
            If (Me._itemCode Is Nothing AndAlso Value IsNot Nothing OrElse _
            (Value IsNot Nothing AndAlso _
            (Not Me._itemCode.Equals(Value))) OrElse (Value Is Nothing AndAlso Me._itemCode IsNot Nothing)) Then
                Me._itemCode = Value
                Me._items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    Public Overridable Property SalesItemGroupID() As Int64
        Get
            Return Me._salesItemGroupID
        End Get
        Set(ByVal Value As Int64)
            ' A boxed Int64 is never Nothing, so only the Equals test decides whether the ID
            ' changed.
            If (CObj(Me._salesItemGroupID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
            (CObj(Value) IsNot Nothing AndAlso _
            (Not Me._salesItemGroupID.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._salesItemGroupID) IsNot Nothing)) Then
                Me._salesItemGroupID = Value
                Me._items = Nothing
                OnPropertyChanged("SalesItemGroupID")
            End If
        End Set
    End Property
    Public Overridable Property SalesItemGroup() As String
        Get
            Return Me._salesItemGroup
        End Get
        Set(ByVal Value As String)
            If (Me._salesItemGroup Is Nothing AndAlso Value IsNot Nothing OrElse _
            (Value IsNot Nothing AndAlso _
            (Not Me._salesItemGroup.Equals(Value))) OrElse (Value Is Nothing AndAlso Me._salesItemGroup IsNot Nothing)) Then
                Me._salesItemGroup = Value
                Me._items = Nothing
                OnPropertyChanged("SalesItemGroup")
            End If
        End Set
    End Property
    Public Overridable Property SalesAmt() As Double
        Get
            Return Me._salesAmt
        End Get
        Set(ByVal Value As Double)
            ' A boxed Double is never Nothing, so Equals alone decides; Double.Equals treats NaN
            ' as equal to NaN, so assigning NaN over NaN raises nothing.
            If (CObj(Me._salesAmt) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
            (CObj(Value) IsNot Nothing AndAlso _
            (Not Me._salesAmt.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._salesAmt) IsNot Nothing)) Then
                Me._salesAmt = Value
                Me._items = Nothing
                OnPropertyChanged("SalesAmt")
            End If
        End Set
    End Property
    Public Overridable Property MarkoutQty() As Double
        Get
            Return Me._markoutQty
        End Get
        Set(ByVal Value As Double)
            If (CObj(Me._markoutQty) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
            (CObj(Value) IsNot Nothing AndAlso _
            (Not Me._markoutQty.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._markoutQty) IsNot Nothing)) Then
                Me._markoutQty = Value
                Me._items = Nothing
                OnPropertyChanged("MarkoutQty")
            End If
        End Set
    End Property
    Public Overridable Property MarkoutSalesCost() As Double
        Get
            Return Me._markoutSalesCost
        End Get
        Set(ByVal Value As Double)
            ' MarkoutPercentage reads this value, but only a "MarkoutSalesCost" notification is
            ' raised here.
            If (CObj(Me._markoutSalesCost) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
            (CObj(Value) IsNot Nothing AndAlso _
            (Not Me._markoutSalesCost.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._markoutSalesCost) IsNot Nothing)) Then
                Me._markoutSalesCost = Value
                Me._items = Nothing
                OnPropertyChanged("MarkoutSalesCost")
            End If
        End Set
    End Property
    Public Overridable Property SalesItemGroupSales() As Double
        Get
            Return Me._salesItemGroupSales
        End Get
        Set(ByVal Value As Double)
            ' A change here also alters MarkoutPercentage and decides whether it returns 0, though
            ' no notification names that property.
            If (CObj(Me._salesItemGroupSales) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
            (CObj(Value) IsNot Nothing AndAlso _
            (Not Me._salesItemGroupSales.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._salesItemGroupSales) IsNot Nothing)) Then
                Me._salesItemGroupSales = Value
                Me._items = Nothing
                OnPropertyChanged("SalesItemGroupSales")
            End If
        End Set
    End Property
#End Region

End Class
End Namespace
