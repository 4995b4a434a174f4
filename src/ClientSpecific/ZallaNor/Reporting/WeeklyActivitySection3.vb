' Holds one row of a weekly activity report section with text fields for store, destination type,
' day part, recommendation and comments, alongside survey ID, order date and average score, plus a
' list type that loads such rows from a data reader. Values enter through constructors, which
' write fields directly, or through setters, which act only on a real change, clear the cached
' Items dictionary and raise OnPropertyChanged. Items rebuilds lazily from the fields, and
' PropertyInformation names the same properties in the same order for CreateReader. The list
' constructor walks the reader row by row, keeping it open until every row is read.
#Region "Namespaces"

Imports System.Reflection
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports System.Data
Imports System.Collections.ObjectModel
Imports System.DateTime
Imports System.Xml.Serialization

#End Region

Namespace ClientSpecific.ZallaNor.Reporting

    ''' <summary>
    ''' The properties, constructor parameters, Items keys and PropertyInformation all put
    ''' DestinationType before DayPart; keeping one order across them keeps Items and
    ''' PropertyInformation listing properties alike.
    ''' </summary>
    <Serializable()> _
    Public Class WeeklyActivitySection3
        Inherits EntityBase

        ''' <summary>
        ''' Holds the lazily created Empty instance; it stays Nothing until Empty is first read.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private Shared _empty As WeeklyActivitySection3
        ''' <summary>
        ''' Items cache; Nothing marks it for rebuild, and every setter sets it to Nothing after
        ''' changing a field.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        Public Overridable Property StoreNumber() As String
            Get
                Return _storeNumber
            End Get
            Set(ByVal value As String)
                ' Three cases count as a change: Nothing to a value, a value to an unequal one, or
                ' a value to Nothing. String.Equals is ordinal and case-sensitive, so changing
                ' "abc" to "ABC" raises an event, while writing the same text again does not.
                If _storeNumber Is Nothing AndAlso value IsNot Nothing OrElse _
                   (value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
                    _storeNumber = value
                    _items = Nothing
                    Me.OnPropertyChanged("StoreNumber")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _storeNumber As String

        Public Overridable Property SurveyID() As Long
            Get
                Return _surveyID
            End Get
            Set(ByVal value As Long)
                ' Long is a value type, so the boxed CObj tests never see Nothing, and only the
                ' Equals clause can be True.
                If CObj(_surveyID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                     (CObj(value) IsNot Nothing AndAlso Not _surveyID.Equals(value)) OrElse _
                     (CObj(value) Is Nothing AndAlso CObj(_surveyID) IsNot Nothing) Then
                    _surveyID = value
                    _items = Nothing
                    Me.OnPropertyChanged("SurveyID")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _surveyID As Long = 0

        Public Overridable Property DestinationType() As String
            Get
                Return _destinationType
            End Get
            Set(ByVal value As String)
                If _destinationType Is Nothing AndAlso value IsNot Nothing OrElse _
                   (value IsNot Nothing AndAlso Not _destinationType.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _destinationType IsNot Nothing) Then
                    _destinationType = value
                    _items = Nothing
                    Me.OnPropertyChanged("DestinationType")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _destinationType As String

        Public Overridable Property DayPart() As String
            Get
                Return _dayPart
            End Get
            Set(ByVal value As String)
                If _dayPart Is Nothing AndAlso value IsNot Nothing OrElse _
                   (value IsNot Nothing AndAlso Not _dayPart.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _dayPart IsNot Nothing) Then
                    _dayPart = value
                    _items = Nothing
                    Me.OnPropertyChanged("DayPart")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _dayPart As String

        Public Overridable Property OrderDate() As DateTime
            Get
                Return _orderDate
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks only, so a new value whose only difference is
                ' Kind is ignored and the stored Kind stays.
                If CObj(_orderDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                     (CObj(value) IsNot Nothing AndAlso Not _orderDate.Equals(value)) OrElse _
                     (CObj(value) Is Nothing AndAlso CObj(_orderDate) IsNot Nothing) Then
                    _orderDate = value
                    _items = Nothing
                    Me.OnPropertyChanged("OrderDate")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _orderDate As DateTime

        Public Overridable Property AverageScore() As Decimal
            Get
                Return _averageScore
            End Get
            Set(ByVal value As Decimal)
                ' A scale-only difference, such as 2.5 against 2.50, is equal under
                ' Decimal.Equals, so the stored 2.5 is kept and no event fires.
                If CObj(_averageScore) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                     (CObj(value) IsNot Nothing AndAlso Not _averageScore.Equals(value)) OrElse _
                     (CObj(value) Is Nothing AndAlso CObj(_averageScore) IsNot Nothing) Then
                    _averageScore = value
                    _items = Nothing
                    Me.OnPropertyChanged("AverageScore")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _averageScore As Decimal = 0

        Public Overridable Property Recommended() As String
            Get
                Return _recommended
            End Get
            Set(ByVal value As String)
                If _recommended Is Nothing AndAlso value IsNot Nothing OrElse _
                   (value IsNot Nothing AndAlso Not _recommended.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _recommended IsNot Nothing) Then
                    _recommended = value
                    _items = Nothing
                    Me.OnPropertyChanged("Recommended")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _recommended As String

        Public Overridable Property Comments() As String
            Get
                Return _comments
            End Get
            Set(ByVal value As String)
                ' Nothing and String.Empty are distinct here, so setting Comments from Nothing to
                ' an empty string counts as a change, clears the cache and raises the event.
                If _comments Is Nothing AndAlso value IsNot Nothing OrElse _
                   (value IsNot Nothing AndAlso Not _comments.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _comments IsNot Nothing) Then
                    _comments = value
                    _items = Nothing
                    Me.OnPropertyChanged("Comments")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _comments As String

        ' <summary>
        ''' Creates a new instance of "WeeklyActivitySection3".
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ' <summary>
        ''' Creates a new instance of "WeeklyActivitySection3".
        ''' </summary>
        Public Sub New(ByVal storeNumber As String, _
                       ByVal surveyID As Long, _
                       ByVal destinationType As String, _
                       ByVal dayPart As String, _
                       ByVal orderDate As DateTime, _
                       ByVal averageScore As Decimal, _
                       ByVal recommended As String, _
                       ByVal comments As String)

            ' Fields are assigned directly, bypassing the setters, so no change events fire while
            ' constructing.
            MyBase.New()
            Me._storeNumber = storeNumber
            Me._surveyID = surveyID
            Me._destinationType = destinationType
            Me._dayPart = dayPart
            Me._orderDate = orderDate
            Me._averageScore = averageScore
            Me._recommended = recommended
            Me._comments = comments
        End Sub

        ' <summary>
        ''' Creates a new instance of "WeeklyActivitySection3" from the <paramref name="reader"/>.
        ''' </summary>
        ''' <remarks>Calling this constructor is identical to calling "WeeklyActivitySection3(reader, true)".</remarks>
        Public Sub New(ByVal reader As IDataReader)
            ' This overload closes the reader right after this one row is read.
            Me.New(reader, True)
        End Sub

        ' <summary>
        ''' Creates a new instance of "WeeklyActivitySection3" from the <paramref name="reader"/>.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Reads the row the reader is already on; Read must have been called and returned True
            ' before this runs, and the third DataHelper argument is each column's fallback.
            MyBase.New()
            Me._storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
            Me._surveyID = DataHelper.TryGetValueFromReader(Of Long)(reader, "SurveyID", 0)
            Me._destinationType = DataHelper.TryGetValueFromReader(Of String)(reader, "DestinationType", Nothing)
            Me._dayPart = DataHelper.TryGetValueFromReader(Of String)(reader, "DayPart", Nothing)
            Me._orderDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "OrderDate", MxConstants.DATETIME_NULL)
            Me._averageScore = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AverageScore", 0)
            Me._recommended = DataHelper.TryGetValueFromReader(Of String)(reader, "Recommended", Nothing)
            ' Comments, like the other text columns, falls back to Nothing here but to
            ' String.Empty in the dictionary constructor.
            Me._comments = DataHelper.TryGetValueFromReader(Of String)(reader, "Comments", Nothing)

            'guard code
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ' <summary>
        ''' Creates a new instance of "WeeklyActivitySection3" from the <paramref name="dictionary"/>.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            Me._storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
            Me._surveyID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SurveyID", 0)
            Me._destinationType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DestinationType", String.Empty)
            Me._dayPart = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DayPart", String.Empty)
            Me._orderDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "OrderDate", MxConstants.DATETIME_NULL)
            Me._averageScore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AverageScore", 0)
            ' Here Recommended falls back to String.Empty like the other text fields, matching its
            ' value in Empty below.
            Me._recommended = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Recommended", String.Empty)
            Me._comments = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Comments", String.Empty)
        End Sub

        ' <summary>
        ''' Objects as dictionary
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built from the fields only when missing and reused until a setter clears it.
                ' Entries hold the values at build time, and changing the dictionary does not
                ' touch the fields.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("StoreNumber", Me._storeNumber)
                    _items.Add("SurveyID", Me._surveyID)
                    _items.Add("DestinationType", Me._destinationType)
                    _items.Add("DayPart", Me._dayPart)
                    _items.Add("OrderDate", Me._orderDate)
                    _items.Add("AverageScore", Me._averageScore)
                    _items.Add("Recommended", Me._recommended)
                    _items.Add("Comments", Me._comments)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Returns an empty version of WeeklyActivitySection3.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As WeeklyActivitySection3
            Get
                ' Shared, lazily created instance: every call after the first returns the same
                ' object, so changes made to it persist for all callers.
                If _empty Is Nothing Then
                    Dim emptyInstance As New WeeklyActivitySection3
                    With emptyInstance
                        .StoreNumber = String.Empty
                        .SurveyID = 0
                        .DestinationType = String.Empty
                        .DayPart = String.Empty
                        .OrderDate = MxConstants.DATETIME_NULL
                        .AverageScore = 0
                        ' Recommended and Comments go from Nothing to String.Empty, which passes
                        ' the setter test, so each raises OnPropertyChanged on the new instance,
                        ' as do StoreNumber, DestinationType and DayPart.
                        .Recommended = String.Empty
                        .Comments = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Overrides for Property display names
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

            'required
            Dim piColl As New PropertyInfoCollection

            'localize the type
            Dim type As Type = GetType(WeeklyActivitySection3)

            'add properties
            piColl.Add(type.GetProperty("StoreNumber"))
            ' Type.GetProperty matches these literal strings against the public properties; a
            ' renamed property yields Nothing here unless its string is updated too.
            piColl.Add(type.GetProperty("SurveyID"))
            piColl.Add(type.GetProperty("DestinationType"))
            piColl.Add(type.GetProperty("DayPart"))
            piColl.Add(type.GetProperty("OrderDate"))
            piColl.Add(type.GetProperty("AverageScore"))
            piColl.Add(type.GetProperty("Recommended"))
            piColl.Add(type.GetProperty("Comments"))

            'return the collection
            Return piColl

        End Function

        ''' <summary>
        ''' Overrides for Property display names in datareader
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Builds a new collection on each call by delegating to PropertyInformation.
            Return PropertyInformation()
        End Function

    End Class

    ''' <summary>
    ''' List of WeeklyActivitySection3 rows that can be loaded from a data reader and converted to a
    ''' base-type list or a reader.
    ''' </summary>
    <Serializable()> _
    Public Class WeeklyActivitySection3List
        Inherits List(Of WeeklyActivitySection3)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of WeeklyActivitySection3))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()

            Try
                Do While reader.Read()
                    ' Each row gets closeAfterRead False; closing inside the loop would end the
                    ' reader after its first row.
                    MyBase.Add(New WeeklyActivitySection3(reader, False))
                Loop
            Finally
                ' Runs even if a row fails to load. The reader is closed only when it is still
                ' open and closeAfterRead is True; otherwise the caller keeps it.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Function ToBaseList() As List(Of EntityBase)
            ' New list over the same entity references; adding or removing in either list leaves
            ' the other unchanged.
            Return New List(Of EntityBase)(ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of WeeklyActivitySection3)
            ' Wraps this list with the properties returned by ReaderPropertyInformation.
            Return New MxBusinessObjectDataReader(Of WeeklyActivitySection3)(Me, WeeklyActivitySection3.ReaderPropertyInformation)
        End Function

    End Class

End Namespace
