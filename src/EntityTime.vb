' Holds one day-of-week time record for an entity: open and close times and two sales-peak windows
' kept as raw strings, two segment strings, and an integer closed flag. Instances are built from a
' data reader row, a dictionary, explicit values or another instance. Each column setter acts only
' when the value really changes: it clears the cached Items dictionary and raises
' OnPropertyChanged. GetEntityTimeComponent turns a chosen time string into a DateTime on a given
' calendar day, and the Adjusted properties hold such values, whose start and end pairs feed the
' peak-length calculations in minutes. Items and PropertyInformation expose the same twelve column
' values in one fixed order.
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' Marked for runtime serialization; the Items cache is excluded only from XML serialization, by
''' its XmlIgnore attribute.
''' </summary>
<Serializable()> _
Public Class EntityTime
    Inherits EntityBase

#Region " EntityBase (UI Support) "

    ''' <summary>
    ''' Lazily built cache of column name to value, filled by Items; every column setter sets it
    ''' back to Nothing so the next read of Items rebuilds it from the current fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Selects which of the six time strings GetEntityTimeComponentAsString returns; values outside
    ''' 0–5 fall to its Case Else and yield no time.
    ''' </summary>
    Public Enum EntityTimeComponent
        OpenTime = 0
        CloseTime = 1
        SalesPeak1StartTime = 2
        SalesPeak1EndTime = 3
        SalesPeak2StartTime = 4
        SalesPeak2EndTime = 5
    End Enum

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Overload for records without sales peaks: it delegates to the twelve-argument constructor
    ''' with Nothing for all four peak strings, so the peak Parsed properties and
    ''' GetEntityTimeComponent for any peak component return Nothing.
    ''' </summary>
    Public Sub New(ByVal entityTimeID As Long, ByVal entityID As Long, ByVal dayOfWeek As Integer, _
        ByVal openSegment As String, ByVal closeSegment As String, ByVal openTime As String, ByVal closeTime As String, ByVal isClosed As Integer)

        Me.New(entityTimeID, entityID, dayOfWeek, openSegment, closeSegment, openTime, closeTime, Nothing, Nothing, Nothing, Nothing, isClosed)

    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Backing fields for the Adjusted properties; they are not columns, so the constructors,
    ''' Items, Empty and PropertyInformation never touch them, and an instance made with the copy
    ''' constructor starts with all six as Nothing.
    ''' </summary>
    Dim _adjustedOpenTime As Nullable(Of DateTime)
    Dim _adjustedCloseTime As Nullable(Of DateTime)
    Dim _adjustedSalesPeak1StartTime As Nullable(Of DateTime)
    Dim _adjustedSalesPeak1EndTime As Nullable(Of DateTime)
    Dim _adjustedSalesPeak2StartTime As Nullable(Of DateTime)
    Dim _adjustedSalesPeak2EndTime As Nullable(Of DateTime)

    Public ReadOnly Property DayOfWeekVB() As System.DayOfWeek
        Get
            ' Subtracts one before the cast, so the stored day number is taken as 1-based with 1
            ' for Sunday: stored 1 gives Sunday (0), stored 7 gives Saturday (6).
            Return CType(DayOfWeek - 1, System.DayOfWeek)
        End Get
    End Property

    Public ReadOnly Property OpenTimeParsed() As String
        Get
            ' A bare colon stands for no time here and gives Nothing, while any other value,
            ' including an empty string or Nothing, is returned unchanged; the five Parsed
            ' properties below follow the same rule for their own column.
            If OpenTime <> ":" Then
                Return OpenTime
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property CloseTimeParsed() As String
        Get
            If CloseTime <> ":" Then
                Return CloseTime
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property SalesPeak1StartTimeParsed() As String
        Get
            If SalesPeak1StartTime <> ":" Then
                Return SalesPeak1StartTime
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property SalesPeak1EndTimeParsed() As String
        Get
            If SalesPeak1EndTime <> ":" Then
                Return SalesPeak1EndTime
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property SalesPeak2StartTimeParsed() As String
        Get
            If SalesPeak2StartTime <> ":" Then
                Return SalesPeak2StartTime
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property SalesPeak2EndTimeParsed() As String
        Get
            If SalesPeak2EndTime <> ":" Then
                Return SalesPeak2EndTime
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Reads the selected time string, parses it with DateTime.TryParse under the current culture,
    ''' keeps only its time of day and adds that to the date part of calendarDate. For example,
    ''' OpenTime "9:30 PM" with a calendarDate at 08:15 on some day yields that same day at 21:30,
    ''' and any date inside the string is discarded. Unparsable, empty or Nothing strings give
    ''' Nothing rather than an exception.
    ''' </summary>
    Public Function GetEntityTimeComponent(ByVal component As EntityTimeComponent, ByVal calendarDate As DateTime) As Nullable(Of DateTime)
        Dim componentAsDateTime As DateTime
        If DateTime.TryParse(GetEntityTimeComponentAsString(component), componentAsDateTime) Then
            Return calendarDate.Date.Add(componentAsDateTime.TimeOfDay)
        Else
            Return Nothing
        End If
    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Maps each enum member to its raw column string; the Case Else empty string cannot be parsed
    ''' by GetEntityTimeComponent, so an undefined component makes it return Nothing.
    ''' </summary>
    Private Function GetEntityTimeComponentAsString(ByVal component As EntityTimeComponent) As String
        Select Case component

            Case EntityTimeComponent.OpenTime
                Return OpenTime

            Case EntityTimeComponent.CloseTime
                Return CloseTime

            Case EntityTimeComponent.SalesPeak1StartTime
                Return SalesPeak1StartTime

            Case EntityTimeComponent.SalesPeak1EndTime
                Return SalesPeak1EndTime

            Case EntityTimeComponent.SalesPeak2StartTime
                Return SalesPeak2StartTime

            Case EntityTimeComponent.SalesPeak2EndTime
                Return SalesPeak2EndTime

            Case Else
                Return String.Empty

        End Select
    End Function

#End Region

#Region " Members "

#Region " Properties (without backing store) "

    ''' <summary>
    ''' The six Adjusted properties are plain nullable storage with no change notification and no
    ''' cache reset, unlike the column properties; whatever is set here is exactly what the
    ''' peak-length properties read.
    ''' </summary>
    Public Property AdjustedOpenTime() As Nullable(Of DateTime)
        Get
            Return _adjustedOpenTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _adjustedOpenTime = value
        End Set
    End Property

    Public Property AdjustedCloseTime() As Nullable(Of DateTime)
        Get
            Return _adjustedCloseTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _adjustedCloseTime = value
        End Set
    End Property

    Public Property AdjustedSalesPeak1StartTime() As Nullable(Of DateTime)
        Get
            Return _adjustedSalesPeak1StartTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _adjustedSalesPeak1StartTime = value
        End Set
    End Property

    Public Property AdjustedSalesPeak1EndTime() As Nullable(Of DateTime)
        Get
            Return _adjustedSalesPeak1EndTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _adjustedSalesPeak1EndTime = value
        End Set
    End Property

    Public Property AdjustedSalesPeak2StartTime() As Nullable(Of DateTime)
        Get
            Return _adjustedSalesPeak2StartTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _adjustedSalesPeak2StartTime = value
        End Set
    End Property

    Public Property AdjustedSalesPeak2EndTime() As Nullable(Of DateTime)
        Get
            Return _adjustedSalesPeak2EndTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _adjustedSalesPeak2EndTime = value
        End Set
    End Property

#End Region

#Region " Properties (Calculated) "

    ''' <summary>
    ''' Whole minutes from AdjustedSalesPeak1StartTime to AdjustedSalesPeak1EndTime, or 0 when
    ''' either is unset. Example: 11:30 to 13:15 on the same day gives 105. The nullable start is
    ''' converted implicitly for Subtract, the Double from TotalMinutes is rounded to the nearest
    ''' Integer on return, and an end earlier than the start gives a negative count because no day
    ''' wrap is applied.
    ''' </summary>
    Public ReadOnly Property AdjustedSalesPeak1Length() As Integer
        Get
            If AdjustedSalesPeak1StartTime.HasValue AndAlso AdjustedSalesPeak1EndTime.HasValue Then
                Dim adjustedSalesPeak1OverallTime As DateTime = CType(AdjustedSalesPeak1EndTime, DateTime)
                Return adjustedSalesPeak1OverallTime.Subtract(AdjustedSalesPeak1StartTime).TotalMinutes
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same calculation for the second peak window: 0 unless both ends are set, otherwise end minus
    ''' start in minutes rounded to an Integer, so 17:00 to 18:30 gives 90.
    ''' </summary>
    Public ReadOnly Property AdjustedSalesPeak2Length() As Integer
        Get
            If AdjustedSalesPeak2EndTime.HasValue AndAlso AdjustedSalesPeak2StartTime.HasValue Then
                Dim adjustedSalesPeak2OverallTime As DateTime = CType(AdjustedSalesPeak2EndTime, DateTime)
                Return adjustedSalesPeak2OverallTime.Subtract(AdjustedSalesPeak2StartTime).TotalMinutes
            Else
                Return 0
            End If
        End Get
    End Property

#End Region

#Region " Properites (by column name) "

    ''' <summary>
    ''' Each backing field below is hidden from the debugger's variable view, so only its property
    ''' is shown.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityTimeID As Long
    Public Overridable Property EntityTimeID() As Long
        Get
            Return _entityTimeID
        End Get
        Set(ByVal Value As Long)
            ' The three OrElse alternatives cover Nothing to a value, two unequal values, and a
            ' value to Nothing; a Long boxed by CObj is never Nothing, so only the Equals test
            ' decides here. Assigning the current value changes nothing: no event fires and the
            ' cache is kept.
            If CObj(_entityTimeID) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _entityTimeID.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_entityTimeID) Is Nothing Then
                _entityTimeID = Value
                ' Dropping the cache keeps Items in step with the fields; without it Items would
                ' keep returning the values from when it was last built.
                _items = Nothing
                OnPropertyChanged("EntityTimeID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Long)
            If CObj(_entityID) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _entityID.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing Then
                _entityID = Value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dayOfWeek As Integer
    Public Overridable Property DayOfWeek() As Integer
        Get
            Return _dayOfWeek
        End Get
        Set(ByVal Value As Integer)
            If CObj(_dayOfWeek) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _dayOfWeek.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_dayOfWeek) Is Nothing Then
                _dayOfWeek = Value
                _items = Nothing
                OnPropertyChanged("DayOfWeek")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _openSegment As String
    Public Overridable Property OpenSegment() As String
        Get
            Return _openSegment
        End Get
        Set(ByVal Value As String)
            ' For strings, AndAlso binds tighter than OrElse, so Equals runs only when Value is
            ' set and the field is not Nothing, because the first clause already covers a Nothing
            ' field. Equals is an ordinal, case-sensitive comparison, so "9:00" to "09:00" counts
            ' as a change and raises OnPropertyChanged.
            If _openSegment Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _openSegment.Equals(Value) OrElse Value Is Nothing AndAlso Not _openSegment Is Nothing Then
                _openSegment = Value
                _items = Nothing
                OnPropertyChanged("OpenSegment")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _closeSegment As String
    Public Overridable Property CloseSegment() As String
        Get
            Return _closeSegment
        End Get
        Set(ByVal Value As String)
            If _closeSegment Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _closeSegment.Equals(Value) OrElse Value Is Nothing AndAlso Not _closeSegment Is Nothing Then
                _closeSegment = Value
                _items = Nothing
                OnPropertyChanged("CloseSegment")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _openTime As String
    Public Overridable Property OpenTime() As String
        Get
            Return _openTime
        End Get
        Set(ByVal Value As String)
            ' OpenTimeParsed and GetEntityTimeComponent read this field fresh on every call, so
            ' clearing Items is the only derived state a change must reset.
            If _openTime Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _openTime.Equals(Value) OrElse Value Is Nothing AndAlso Not _openTime Is Nothing Then
                _openTime = Value
                _items = Nothing
                OnPropertyChanged("OpenTime")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _closeTime As String
    Public Overridable Property CloseTime() As String
        Get
            Return _closeTime
        End Get
        Set(ByVal Value As String)
            If _closeTime Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _closeTime.Equals(Value) OrElse Value Is Nothing AndAlso Not _closeTime Is Nothing Then
                _closeTime = Value
                _items = Nothing
                OnPropertyChanged("CloseTime")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesPeak1StartTime As String
    Public Overridable Property SalesPeak1StartTime() As String
        Get
            Return _salesPeak1StartTime
        End Get
        Set(ByVal Value As String)
            If _salesPeak1StartTime Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _salesPeak1StartTime.Equals(Value) OrElse Value Is Nothing AndAlso Not _salesPeak1StartTime Is Nothing Then
                _salesPeak1StartTime = Value
                _items = Nothing
                OnPropertyChanged("SalesPeak1StartTime")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesPeak1EndTime As String
    Public Overridable Property SalesPeak1EndTime() As String
        Get
            Return _salesPeak1EndTime
        End Get
        Set(ByVal Value As String)
            If _salesPeak1EndTime Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _salesPeak1EndTime.Equals(Value) OrElse Value Is Nothing AndAlso Not _salesPeak1EndTime Is Nothing Then
                _salesPeak1EndTime = Value
                _items = Nothing
                OnPropertyChanged("SalesPeak1EndTime")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesPeak2StartTime As String
    Public Overridable Property SalesPeak2StartTime() As String
        Get
            Return _salesPeak2StartTime
        End Get
        Set(ByVal Value As String)
            If _salesPeak2StartTime Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _salesPeak2StartTime.Equals(Value) OrElse Value Is Nothing AndAlso Not _salesPeak2StartTime Is Nothing Then
                _salesPeak2StartTime = Value
                _items = Nothing
                OnPropertyChanged("SalesPeak2StartTime")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesPeak2EndTime As String
    Public Overridable Property SalesPeak2EndTime() As String
        Get
            Return _salesPeak2EndTime
        End Get
        Set(ByVal Value As String)
            If _salesPeak2EndTime Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _salesPeak2EndTime.Equals(Value) OrElse Value Is Nothing AndAlso Not _salesPeak2EndTime Is Nothing Then
                _salesPeak2EndTime = Value
                _items = Nothing
                OnPropertyChanged("SalesPeak2EndTime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0, which is also the fallback the reader and dictionary constructors and Empty use
    ''' for this column.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isClosed As Integer = 0
    Public Overridable Property IsClosed() As Integer
        Get
            Return _isClosed
        End Get
        Set(ByVal Value As Integer)
            If CObj(_isClosed) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _isClosed.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_isClosed) Is Nothing Then
                _isClosed = Value
                _items = Nothing
                OnPropertyChanged("IsClosed")
            End If
        End Set
    End Property

#End Region


#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves every column field at its type default (0 for numbers, Nothing for strings), which
    ''' differs from the MinValue and empty-string values that Empty holds.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal entityTimeID As Long,
                    ByVal entityID As Long,
                    ByVal dayOfWeek As Integer,
                    ByVal openSegment As String,
                    ByVal closeSegment As String,
                    ByVal openTime As String,
                    ByVal closeTime As String,
                    ByVal salesPeak1StartTime As String,
                    ByVal salesPeak1EndTime As String,
                    ByVal salesPeak2StartTime As String,
                    ByVal salesPeak2EndTime As String,
                    ByVal isClosed As Integer)

        ' Writes the fields directly rather than through the properties, so building an instance
        ' raises no OnPropertyChanged events and leaves _items as Nothing.
        MyBase.New()
        Me._entityTimeID = entityTimeID
        Me._entityID = entityID
        Me._dayOfWeek = dayOfWeek
        Me._openSegment = openSegment
        Me._closeSegment = closeSegment
        Me._openTime = openTime
        Me._closeTime = closeTime
        Me._salesPeak1StartTime = salesPeak1StartTime
        Me._salesPeak1EndTime = salesPeak1EndTime
        Me._salesPeak2StartTime = salesPeak2StartTime
        Me._salesPeak2EndTime = salesPeak2EndTime
        Me._isClosed = isClosed

    End Sub

    ''' <summary>
    ''' Reads the reader's current row and then closes the reader; a caller that goes on to further
    ''' rows must use the overload with closeAfterRead set to False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Never calls Read, so the reader must already be positioned on a row. The third argument of
    ''' each helper call is the fallback for that column: MinValue for the two IDs and the day,
    ''' Nothing for strings, and 0 for IsClosed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        Me._entityTimeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityTimeID", Long.MinValue)
        Me._entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        Me._dayOfWeek = DataHelper.TryGetValueFromReader(Of Integer)(reader, "DayOfWeek", Integer.MinValue)
        Me._openSegment = DataHelper.TryGetValueFromReader(Of String)(reader, "OpenSegment", Nothing)
        Me._closeSegment = DataHelper.TryGetValueFromReader(Of String)(reader, "CloseSegment", Nothing)
        Me._openTime = DataHelper.TryGetValueFromReader(Of String)(reader, "OpenTime", Nothing)
        Me._closeTime = DataHelper.TryGetValueFromReader(Of String)(reader, "CloseTime", Nothing)
        Me._salesPeak1StartTime = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesPeak1StartTime", Nothing)
        Me._salesPeak1EndTime = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesPeak1EndTime", Nothing)
        Me._salesPeak2StartTime = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesPeak2StartTime", Nothing)
        Me._salesPeak2EndTime = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesPeak2EndTime", Nothing)
        Me._isClosed = DataHelper.TryGetValueFromReader(Of Integer)(reader, "IsClosed", 0)

        ' Closing comes only after every column has been read, since a closed reader can no longer
        ' supply values.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Same mapping as the reader constructor, but string columns fall back to an empty string
    ''' instead of Nothing. GetEntityTimeComponent still returns Nothing for a missing time, while
    ''' the Parsed properties return an empty string here where the reader version returns Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()

        Me._entityTimeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityTimeID", Long.MinValue)
        Me._entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        Me._dayOfWeek = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DayOfWeek", Integer.MinValue)
        Me._openSegment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OpenSegment", "")
        Me._closeSegment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CloseSegment", "")
        Me._openTime = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OpenTime", "")
        Me._closeTime = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CloseTime", "")
        Me._salesPeak1StartTime = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesPeak1StartTime", "")
        Me._salesPeak1EndTime = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesPeak1EndTime", "")
        Me._salesPeak2StartTime = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesPeak2StartTime", "")
        Me._salesPeak2EndTime = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesPeak2EndTime", "")
        Me._isClosed = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "IsClosed", 0)

    End Sub

    ''' <summary>
    ''' Copies through the public setters rather than the fields, so each value that differs from
    ''' the new instance's defaults raises OnPropertyChanged. Only the twelve column values are
    ''' copied, and the Adjusted times stay Nothing.
    ''' </summary>
    Public Sub New(ByVal source As EntityTime)
        MyBase.New()

        Me.EntityTimeID = source.EntityTimeID
        Me.EntityID = source.EntityID
        Me.DayOfWeek = source.DayOfWeek
        Me.OpenSegment = source.OpenSegment
        Me.CloseSegment = source.CloseSegment
        Me.OpenTime = source.OpenTime
        Me.CloseTime = source.CloseTime
        Me.SalesPeak1StartTime = source.SalesPeak1StartTime
        Me.SalesPeak1EndTime = source.SalesPeak1EndTime
        Me.SalesPeak2StartTime = source.SalesPeak2StartTime
        Me.SalesPeak2EndTime = source.SalesPeak2EndTime
        Me.IsClosed = source.IsClosed

    End Sub

#End Region

#Region "EntityBase (UI Support)"
    ' Generated region this is used for supporting UI design, exclude from automation if any elements are manually maintained

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once on first read from the fields, in the same order as PropertyInformation;
            ' Adjusted and Parsed values are not included. Values are captured at build time, and
            ' each setter resets _items so the next read reflects current data.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityTimeID", _entityTimeID)
                _items.Add("EntityID", _entityID)
                _items.Add("DayOfWeek", _dayOfWeek)
                _items.Add("OpenSegment", _openSegment)
                _items.Add("CloseSegment", _closeSegment)
                _items.Add("OpenTime", _openTime)
                _items.Add("CloseTime", _closeTime)
                _items.Add("SalesPeak1StartTime", _salesPeak1StartTime)
                _items.Add("SalesPeak1EndTime", _salesPeak1EndTime)
                _items.Add("SalesPeak2StartTime", _salesPeak2StartTime)
                _items.Add("SalesPeak2EndTime", _salesPeak2EndTime)
                _items.Add("IsClosed", _isClosed)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntityTime

    ''' <summary>
    ''' Single shared instance, created on the first call and returned on every later call. Its IDs
    ''' and day are MinValue, matching the reader and dictionary fallbacks for those columns, and
    ''' its strings are empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As EntityTime
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityTime
                ' Set through the properties, so each assignment that changes a default raises
                ' OnPropertyChanged on the new instance; IsClosed = 0 matches its default and
                ' raises none.
                With emptyInstance
                    .EntityTimeID = Long.MinValue
                    .EntityID = Long.MinValue
                    .DayOfWeek = Integer.MinValue
                    .OpenSegment = String.Empty
                    .CloseSegment = String.Empty
                    .OpenTime = String.Empty
                    .CloseTime = String.Empty
                    .SalesPeak1StartTime = String.Empty
                    .SalesPeak1EndTime = String.Empty
                    .SalesPeak2StartTime = String.Empty
                    .SalesPeak2EndTime = String.Empty
                    .IsClosed = 0
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Collects reflection info for the twelve column properties in the same order as Items.
    ''' GetProperty returns Nothing for a name with no matching public property, so renaming a
    ''' property without updating its string here would pass Nothing to Add.
    ''' </summary>
    Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
        Dim infoCollection As New PropertyInfoCollection
        Dim type As Type = GetType(EntityTime)

        infoCollection.Add(type.GetProperty("EntityTimeID"))
        infoCollection.Add(type.GetProperty("EntityID"))
        infoCollection.Add(type.GetProperty("DayOfWeek"))
        infoCollection.Add(type.GetProperty("OpenSegment"))
        infoCollection.Add(type.GetProperty("CloseSegment"))
        infoCollection.Add(type.GetProperty("OpenTime"))
        infoCollection.Add(type.GetProperty("CloseTime"))
        infoCollection.Add(type.GetProperty("SalesPeak1StartTime"))
        infoCollection.Add(type.GetProperty("SalesPeak1EndTime"))
        infoCollection.Add(type.GetProperty("SalesPeak2StartTime"))
        infoCollection.Add(type.GetProperty("SalesPeak2EndTime"))
        infoCollection.Add(type.GetProperty("IsClosed"))

        Return infoCollection
    End Function

    ''' <summary>
    ''' Reader columns use exactly the same property set, so this returns the PropertyInformation
    ''' result unchanged.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
