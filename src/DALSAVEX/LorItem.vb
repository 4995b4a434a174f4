' Holds one row of eleven values (a quantity, an amount, seven text fields and two dates), built
' from explicit arguments, from the current row of an IDataReader, or from an IDictionary. Missing
' numeric and date values get Long.MinValue, Decimal.MinValue and DATETIME_NULL as fallbacks. Each
' setter acts only on a real change: it clears the cached Items dictionary and raises a
' property-changed notification, so Items is rebuilt from the fields on its next read.
' PropertyInformation lists the same eleven properties by reflection for reader-style consumers,
' and Empty hands out one lazily built shared instance filled with the sentinel values.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

Namespace DALSAVEX

    ''' <summary>
    ''' Marked Serializable for whole-object serialization, while Items carries XmlIgnore so XML
    ''' serialization writes only the individual properties.
    ''' </summary>
    <Serializable()> Public Class LorItem
        Inherits Brinofen.Common.Domain.EntityBase

#Region "private members"
        ''' <summary>
        ''' DebuggerBrowsable Never hides each backing field from debugger windows, so only the
        ''' matching property shows.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _quantity As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _amount As Decimal

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _destination As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _brand As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lORType As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lORID As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lORDescription As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lORCategoryID As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lORCategory As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _beginDateTime As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _businessDay As Date
        ''' <summary>
        ''' Cached name-to-value snapshot built lazily by Items; every property setter resets it to
        ''' Nothing, so a stale snapshot is not returned after a change made through a property.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
#End Region

#Region "public properties"

        Public Overridable Property Quantity() As Long
            Get
                Return _quantity
            End Get
            Set(ByVal value As Long)
                ' Value types compare with =, so assigning the current value does nothing: no
                ' cache reset and no change notification.
                If Not _quantity = value Then
                    _quantity = value
                    _items = Nothing
                    OnPropertyChanged("Quantity")
                End If
            End Set
        End Property

        Public Overridable Property Amount() As Decimal
            Get
                Return _amount
            End Get
            Set(ByVal value As Decimal)
                If Not _amount = value Then
                    _amount = value
                    _items = Nothing
                    OnPropertyChanged("Amount")
                End If
            End Set
        End Property

        Public Overridable Property Destination() As String
            Get
                Return _destination
            End Get
            Set(ByVal value As String)
                ' Null-safe change test: Nothing to "A" matches the first clause and "A" to
                ' Nothing the third, so Equals in the second clause only runs when both are
                ' non-null; two Nothings match no clause, and "abc" to "ABC" counts as a change
                ' because String.Equals is ordinal and case-sensitive.
                If (_destination Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _destination.Equals(value)) OrElse (value Is Nothing AndAlso _destination IsNot Nothing) Then
                    _destination = value
                    _items = Nothing
                    OnPropertyChanged("Destination")
                End If
            End Set
        End Property

        Public Overridable Property Brand() As String
            Get
                Return _brand
            End Get
            Set(ByVal value As String)
                If (_brand Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _brand.Equals(value)) OrElse (value Is Nothing AndAlso _brand IsNot Nothing) Then
                    _brand = value
                    _items = Nothing
                    OnPropertyChanged("Brand")
                End If
            End Set
        End Property

        Public Overridable Property LORType() As String
            Get
                Return _lORType
            End Get
            Set(ByVal value As String)
                If (_lORType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _lORType.Equals(value)) OrElse (value Is Nothing AndAlso _lORType IsNot Nothing) Then
                    _lORType = value
                    _items = Nothing
                    OnPropertyChanged("LORType")
                End If
            End Set
        End Property

        Public Overridable Property LORID() As String
            Get
                Return _lORID
            End Get
            Set(ByVal value As String)
                If (_lORID Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _lORID.Equals(value)) OrElse (value Is Nothing AndAlso _lORID IsNot Nothing) Then
                    _lORID = value
                    _items = Nothing
                    OnPropertyChanged("LORID")
                End If
            End Set
        End Property

        Public Overridable Property LORDescription() As String
            Get
                Return _lORDescription
            End Get
            Set(ByVal value As String)
                If (_lORDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _lORDescription.Equals(value)) OrElse (value Is Nothing AndAlso _lORDescription IsNot Nothing) Then
                    _lORDescription = value
                    _items = Nothing
                    OnPropertyChanged("LORDescription")
                End If
            End Set
        End Property

        Public Overridable Property LORCategoryID() As String
            Get
                Return _lORCategoryID
            End Get
            Set(ByVal value As String)
                If (_lORCategoryID Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _lORCategoryID.Equals(value)) OrElse (value Is Nothing AndAlso _lORCategoryID IsNot Nothing) Then
                    _lORCategoryID = value
                    _items = Nothing
                    OnPropertyChanged("LORCategoryID")
                End If
            End Set
        End Property

        Public Overridable Property LORCategory() As String
            Get
                Return _lORCategory
            End Get
            Set(ByVal value As String)
                If (_lORCategory Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _lORCategory.Equals(value)) OrElse (value Is Nothing AndAlso _lORCategory IsNot Nothing) Then
                    _lORCategory = value
                    _items = Nothing
                    OnPropertyChanged("LORCategory")
                End If
            End Set
        End Property

        Public Overridable Property BeginDateTime() As Date
            Get
                Return _beginDateTime
            End Get
            Set(ByVal value As Date)
                ' Date values compare by ticks, so the same calendar day at a different time of
                ' day counts as a change.
                If Not _beginDateTime = value Then
                    _beginDateTime = value
                    _items = Nothing
                    OnPropertyChanged("BeginDateTime")
                End If
            End Set
        End Property

        Public Overridable Property BusinessDay() As Date
            Get
                Return _businessDay
            End Get
            Set(ByVal value As Date)
                If Not _businessDay = value Then
                    _businessDay = value
                    _items = Nothing
                    OnPropertyChanged("BusinessDay")
                End If
            End Set
        End Property
#End Region

#Region "public methods"

        ''' <summary>
        ''' Leaves the fields at their type defaults (0, 0D, Nothing, Date.MinValue), which differ
        ''' from the Long.MinValue and Decimal.MinValue sentinels used by Empty and by the reader
        ''' constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        ''' Creates a LorItem with given values.  This constructor does not initialize 
        ''' default values.
        ''' </summary>
        Public Sub New(ByVal quantity As Long, _
        ByVal amount As Decimal, _
        ByVal destination As String, _
        ByVal brand As String, _
        ByVal lORType As String, _
        ByVal lORID As String, _
        ByVal lORDescription As String, _
        ByVal lORCategoryID As String, _
        ByVal lORCategory As String, _
        ByVal beginDateTime As DateTime, _
        ByVal businessDay As DateTime)

            ' Fields are written directly rather than through the setters, so no change
            ' notifications fire and Nothing strings are kept as given.
            MyBase.New()

            _quantity = quantity
            _amount = amount
            _destination = destination
            _brand = brand
            _lORType = lORType
            _lORID = lORID
            _lORDescription = lORDescription
            _lORCategoryID = lORCategoryID
            _lORCategory = lORCategory
            _beginDateTime = beginDateTime
            _businessDay = businessDay
        End Sub

        ''' <summary>
        ''' Closes the reader after this one row, so it suits only single-row reads and not a loop
        ''' over a result set.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the reader's current row without calling Read, so the caller must already have
        ''' positioned the reader on a row. The numeric columns get the MinValue fallbacks, the
        ''' string columns get Nothing and the dates get DATETIME_NULL.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Me.New()

            Me._quantity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "Quantity", Long.MinValue)
            Me._amount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Amount", Decimal.MinValue)
            Me._destination = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Destination", Nothing)
            Me._brand = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Brand", Nothing)
            Me._lORType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "LORType", Nothing)
            Me._lORID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "LORID", Nothing)
            Me._lORDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "LORDescription", Nothing)
            Me._lORCategoryID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "LORCategoryID", Nothing)
            Me._lORCategory = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "LORCategory", Nothing)
            Me._beginDateTime = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of DateTime)(reader, "BeginDateTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            Me._businessDay = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of DateTime)(reader, "BusinessDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            ' Closing here would stop any further iteration, which is why the list constructor
            ' passes False and closes the reader itself.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Fills the same fields from dictionary keys, but the string fallback is String.Empty
        ''' rather than the reader's Nothing. An absent Destination therefore yields "" here and
        ''' Nothing from a reader, while the numeric and date fallbacks match.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me.New()

            Me._quantity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "Quantity", Long.MinValue)
            Me._amount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Amount", Decimal.MinValue)
            Me._destination = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Destination", String.Empty)
            Me._brand = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Brand", String.Empty)
            Me._lORType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LORType", String.Empty)
            Me._lORID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LORID", String.Empty)
            Me._lORDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LORDescription", String.Empty)
            Me._lORCategoryID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LORCategoryID", String.Empty)
            Me._lORCategory = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LORCategory", String.Empty)
            Me._beginDateTime = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "BeginDateTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            Me._businessDay = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "BusinessDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        End Sub

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built on first read after construction or after any setter clears it.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Keys are added in the same order PropertyInformation lists the properties.
                    ' Each name is added once, so Add never meets a duplicate key.
                    _items.Add("Quantity", _quantity)
                    _items.Add("Amount", _amount)
                    _items.Add("Destination", _destination)
                    _items.Add("Brand", _brand)
                    _items.Add("LORType", _lORType)
                    _items.Add("LORID", _lORID)
                    _items.Add("LORDescription", _lORDescription)
                    _items.Add("LORCategoryID", _lORCategoryID)
                    _items.Add("LORCategory", _lORCategory)
                    _items.Add("BeginDateTime", _beginDateTime)
                    _items.Add("BusinessDay", _businessDay)
                End If
                ' Returns the same dictionary instance on every read until a setter resets the
                ' cache.
                Return _items
            End Get
        End Property
#End Region

#Region "public shared techniques"

        ''' <summary>
        ''' Builds a new collection on each call from reflected properties. Type.GetProperty returns
        ''' Nothing for an unknown name, so renaming a property without updating its string here
        ''' adds a Nothing entry.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim pInfoColl As New RENVATEC.Utilities.PropertyInfoCollection
            Dim pInfoType As Type = GetType(LorItem)

            pInfoColl.Add(pInfoType.GetProperty("Quantity"))
            pInfoColl.Add(pInfoType.GetProperty("Amount"))
            pInfoColl.Add(pInfoType.GetProperty("Destination"))
            pInfoColl.Add(pInfoType.GetProperty("Brand"))
            pInfoColl.Add(pInfoType.GetProperty("LORType"))
            pInfoColl.Add(pInfoType.GetProperty("LORID"))
            pInfoColl.Add(pInfoType.GetProperty("LORDescription"))
            pInfoColl.Add(pInfoType.GetProperty("LORCategoryID"))
            pInfoColl.Add(pInfoType.GetProperty("LORCategory"))
            pInfoColl.Add(pInfoType.GetProperty("BeginDateTime"))
            pInfoColl.Add(pInfoType.GetProperty("BusinessDay"))
            Return pInfoColl
        End Function

        ''' <summary>
        ''' Returns exactly what PropertyInformation returns, so the reader-facing column list and
        ''' order are the same eleven properties.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

#Region "shared members"
        ''' <summary>
        ''' One instance is shared by every caller of Empty across the whole application domain.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As LorItem
#End Region

#Region "shared properties"

        Public Shared ReadOnly Property Empty() As LorItem
            Get
                ' Created on first access and reused afterwards.
                If _empty Is Nothing Then
                    ' Filled through the public setters, so on this fresh instance most
                    ' assignments are real changes (for example Quantity 0 to Long.MinValue,
                    ' Destination Nothing to String.Empty) and each raises its notification.
                    Dim emptyInstance As New LorItem
                    With emptyInstance
                        .Quantity = Long.MinValue
                        .Amount = Decimal.MinValue
                        .Destination = String.Empty
                        .Brand = String.Empty
                        .LORType = String.Empty
                        .LORID = String.Empty
                        .LORDescription = String.Empty
                        .LORCategoryID = String.Empty
                        .LORCategory = String.Empty
                        .BeginDateTime = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .BusinessDay = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    End With
                    ' The shared field is set only after every value has been assigned.
                    _empty = emptyInstance
                End If
                ' Because the properties stay writable, a change made through this returned
                ' instance is seen by every later caller of Empty.
                Return _empty
            End Get
        End Property
#End Region

    End Class
End Namespace
