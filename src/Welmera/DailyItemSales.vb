' Holds one row of per-item sales figures (item code, business day, revenue centre, sales,
' quantity and gross sales) and fills it from a DataRow, from the current row of an IDataReader,
' from a dictionary or from explicit arguments. Each property setter stores a new value only when
' it differs from the stored one. It then clears the cached Items dictionary and raises a change
' notification, and the next read of Items rebuilds the dictionary from the fields.
' PropertyInformation names the same six properties through reflection. The shared Empty instance
' is built once, through those setters.
Imports System.Xml.Serialization
Imports System.Reflection
Imports RENVATEC.Utilities

Namespace Welmera
    <Serializable()> _
    Public Class DailyItemSales
        Inherits Brinofen.Common.Domain.EntityBase
#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Writes the arguments straight into the fields instead of going through the setters, so
        ''' no change notification fires while the object is being built.
        ''' </summary>
        Public Sub New(ByVal itemCode As String, ByVal businessDay As Date, ByVal revenueCentre As String, ByVal sales As Nullable(Of Decimal), ByVal quantity As Nullable(Of Long), ByVal grossSales As Nullable(Of Decimal))
            MyBase.New()
            _itemCode = itemCode
            _businessDay = businessDay
            _revenueCentre = revenueCentre
            _sales = sales
            _quantity = quantity
            _grossSales = grossSales
        End Sub
        Public Sub New(ByVal row As DataRow)
            MyBase.New()
            ' The last argument is the default handed to the helper. The row and reader forms pass
            ' Nothing for the strings, but the dictionary form passes String.Empty, so an item
            ' built from a row and one built from a dictionary can differ in ItemCode and
            ' RevenueCentre whenever those defaults are used.
            _itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
            _businessDay = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Date)(row, "BusinessDay", MxConstants.DATETIME_NULL)
            _revenueCentre = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "RevenueCentre", Nothing)
            _sales = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Nullable(Of Decimal))(row, "Sales", Nothing)
            _quantity = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Nullable(Of Long))(row, "Quantity", Nothing)
            _grossSales = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Nullable(Of Decimal))(row, "GrossSales", Nothing)
        End Sub
        Public Sub New(ByVal reader As IDataReader)
            ' This form closes the reader after one row. Code that loops over many rows must use
            ' the two-argument form with False, as DailyItemSalesList does.
            Me.New(reader, True)
        End Sub
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Reads only the row the reader is already on and never calls Read, so the caller must
            ' have advanced the reader to a row first.
            _itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
            _businessDay = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Date)(reader, "BusinessDay", MxConstants.DATETIME_NULL)
            _revenueCentre = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "RevenueCentre", Nothing)
            _sales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Decimal))(reader, "Sales", Nothing)
            _quantity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "Quantity", Nothing)
            _grossSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Decimal))(reader, "GrossSales", Nothing)

            ' Once the reader is closed, no later rows can be read, so passing True only suits a
            ' result that holds a single row.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub
        Public Sub New(ByVal dictionary As IDictionary)
            ' Looks up the same key names that Items produces.
            _itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
            _businessDay = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
            _revenueCentre = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RevenueCentre", String.Empty)
            _sales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "Sales", Nothing)
            _quantity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "Quantity", Nothing)
            _grossSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "GrossSales", Nothing)
        End Sub

#End Region

#Region " Properties "
        Public Overridable Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                ' The first clause handles a Nothing field before the second clause can call
                ' Equals on it, and OrElse stops at the first true clause, so this order keeps
                ' Equals off a Nothing field. String.Equals is case-sensitive: changing "ab" to
                ' "AB" counts as a change, while Nothing to Nothing does not.
                If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing)) Then
                    _itemCode = value
                    ' Clearing the cache makes the next read of Items rebuild from the current
                    ' fields; without this, Items would go on reporting the old value.
                    _items = Nothing
                    OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property
        Public Overridable Property BusinessDay() As Date
            Get
                Return _businessDay
            End Get
            Set(ByVal value As Date)
                ' A boxed Date is never Nothing, so every Is Nothing clause is false and the test
                ' comes down to whether the new date differs from the stored one.
                If (CObj(_businessDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _businessDay.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_businessDay) IsNot Nothing)) Then
                    _businessDay = value
                    _items = Nothing
                    OnPropertyChanged("BusinessDay")
                End If
            End Set
        End Property
        Public Overridable Property RevenueCentre() As String
            Get
                Return _revenueCentre
            End Get
            Set(ByVal value As String)
                If (_revenueCentre Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _revenueCentre.Equals(value)) OrElse (value Is Nothing AndAlso _revenueCentre IsNot Nothing)) Then
                    _revenueCentre = value
                    _items = Nothing
                    OnPropertyChanged("RevenueCentre")
                End If
            End Set
        End Property
        Public Overridable Property Sales() As Nullable(Of Decimal)
            Get
                Return _sales
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' Traced cases: Nothing to 5 passes the first clause. 5 to Nothing and 5 to 7 pass
                ' the second, because Equals returns False. Nothing to Nothing and 5 to 5 pass
                ' neither, so no field changes and no notification is raised.
                If (Not _sales.HasValue AndAlso value.HasValue) OrElse (_sales.HasValue AndAlso Not _sales.Equals(value)) Then
                    _sales = value
                    _items = Nothing
                    OnPropertyChanged("Sales")
                End If
            End Set
        End Property
        Public Overridable Property Quantity() As Nullable(Of Long)
            Get
                Return _quantity
            End Get
            Set(ByVal value As Nullable(Of Long))
                ' Uses the same test as Sales, applied to the Long quantity.
                If (Not _quantity.HasValue AndAlso value.HasValue) OrElse (_quantity.HasValue AndAlso Not _quantity.Equals(value)) Then
                    _quantity = value
                    _items = Nothing
                    OnPropertyChanged("Quantity")
                End If
            End Set
        End Property
        Public Overridable Property GrossSales() As Nullable(Of Decimal)
            Get
                Return _grossSales
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                ' Uses the same test again, so setting Nothing over Nothing leaves the cache in
                ' place.
                If (Not _grossSales.HasValue AndAlso value.HasValue) OrElse (_grossSales.HasValue AndAlso Not _grossSales.Equals(value)) Then
                    _grossSales = value
                    _items = Nothing
                    OnPropertyChanged("GrossSales")
                End If
            End Set
        End Property
        <XmlIgnoreAttribute()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built on the first read after construction or after any setter change. The
                ' dictionary holds the field values as they stood at build time, under the same
                ' six names and in the same order as PropertyInformation.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("BusinessDay", _businessDay)
                    _items.Add("RevenueCentre", _revenueCentre)
                    _items.Add("Sales", _sales)
                    _items.Add("Quantity", _quantity)
                    _items.Add("GrossSales", _grossSales)
                End If
                Return _items
            End Get
        End Property
        ''' <summary>
        '''	Returns an Empty DailyItemSales Object
        ''' </summary>
        Public Shared ReadOnly Property Empty() As DailyItemSales
            Get
                ' Created lazily on first access and kept in a shared field, so every caller gets
                ' the same instance, and assigning to its properties changes Empty for all later
                ' callers.
                If _empty Is Nothing Then
                    _empty = New DailyItemSales()
                    With _empty
                        ' Going through the setters means ItemCode and RevenueCentre, which are
                        ' Nothing after the parameterless constructor, change to String.Empty and
                        ' raise notifications. The Nothing assignments to the nullable properties
                        ' raise none because those fields are already empty.
                        .ItemCode = String.Empty
                        .BusinessDay = MxConstants.DATETIME_NULL
                        .RevenueCentre = String.Empty
                        .Sales = Nothing
                        .Quantity = Nothing
                        .GrossSales = Nothing
                    End With
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region " Static Methods "
        '''-----------------------------------------------------------------------------
        ''' <summary>
        ''' Returns a Property Information Collection for the DailyItemSales object.
        ''' </summary>
        '''-----------------------------------------------------------------------------
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' A new collection is built by reflection on each call. Type.GetProperty returns
            ' Nothing for a name that matches no public property, so renaming a property means
            ' updating these strings as well.
            Dim t As Type = GetType(DailyItemSales)
            Dim props As New PropertyInfoCollection()
            props.Add(t.GetProperty("ItemCode"))
            props.Add(t.GetProperty("BusinessDay"))
            props.Add(t.GetProperty("RevenueCentre"))
            props.Add(t.GetProperty("Sales"))
            props.Add(t.GetProperty("Quantity"))
            props.Add(t.GetProperty("GrossSales"))
            Return props
        End Function
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Consumers of the reader get exactly the same property set, in the same order, as
            ' PropertyInformation.
            Return DailyItemSales.PropertyInformation
        End Function
#End Region

#Region " Data Members "
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _businessDay As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _revenueCentre As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sales As Nullable(Of Decimal)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _quantity As Nullable(Of Long)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _grossSales As Nullable(Of Decimal)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As DailyItemSales
        ''' <summary>
        ''' Cache behind Items. Nothing means it must be rebuilt, and every setter that changes a
        ''' value resets it.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
#End Region

    End Class
End Namespace
