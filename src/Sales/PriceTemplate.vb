' Holds one price template as an EntityBase. The template carries promotion links, day and time
' limits and order channel IDs. Its setters store a value, clear the cached Items dictionary and
' raise OnPropertyChanged only when the value really differs. Constructors fill it from arguments,
' the current row of an IDataReader, an IDictionary or another PriceTemplate, and
' PriceTemplateList loads result sets and makes copies. DaysOfWeek and TimesOfDay are kept as
' comma-separated strings; DaysOfWeekList and TimesOfDayList parse them into lists and write lists
' back through those setters. A shared Empty instance carries the sentinel values for absent data.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Utils
Imports RENVATEC.Utilities

Namespace Sales
''' <summary>
''' PriceTemplate
''' </summary>
<Serializable()> _
Public Class PriceTemplate
    Inherits EntityBase

#Region " Fields "


    Private _priceTemplateID As Integer
    Private _title As String
    Private _description As String
    Private _active As Boolean
    Private _targetPromotion As Boolean
    Private _promotionID As Long
    Private _promotionTitle As String
    Private _promotionNumber As Integer
    Private _copyFromPriceTemplateID As Integer
    Private _daysOfWeek As String
    Private _timesOfDay As String
    ''' <summary>
    ''' Held by reference. The setter, the copy constructor and Copy all store the caller's array
    ''' itself, not its contents.
    ''' </summary>
    Private _orderChannelIDs() As Short
    Private _isDeal As Boolean

    ''' <summary>
    ''' Backing store for Empty. It stays Nothing until that property is first read.
    ''' </summary>
    Private Shared _empty As PriceTemplate

#End Region

#Region " Properties "

    Public Overridable Property PriceTemplateID() As Integer
        Get
            Return _priceTemplateID
        End Get
        Set(ByVal value As Integer)
            ' Integer is a value type, so CObj always yields a non-Nothing object and only the
            ' middle clause decides. The value is stored and the change raised only when Equals
            ' reports a different number, so setting 5 over 5 does nothing.
            If CObj(_priceTemplateID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _priceTemplateID.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_priceTemplateID) IsNot Nothing Then

                _priceTemplateID = value
                _items = Nothing
                ' Raised after the field is stored and the cache is cleared, so a handler reading
                ' Items sees the new value.
                OnPropertyChanged("PriceTemplateID")
            End If
        End Set
    End Property

    Public Overridable Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            ' String form of the test: Nothing to text, text to different text, and text to
            ' Nothing each count as a change. String.Equals is case-sensitive, so "abc" over "ABC"
            ' raises an event.
            If _title Is Nothing AndAlso Not value Is Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _title.Equals(value)) OrElse _
                    value Is Nothing AndAlso _title IsNot Nothing Then

                _title = value
                _items = Nothing
                OnPropertyChanged("Title")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If _description Is Nothing AndAlso Not value Is Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse _
                    value Is Nothing AndAlso _description IsNot Nothing Then

                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property Active() As Boolean
        Get
            Return _active
        End Get
        Set(ByVal value As Boolean)
            ' Same value-type test as PriceTemplateID. Only a real flip between True and False
            ' stores the value and notifies.
            If CObj(_active) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _active.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_active) IsNot Nothing Then

                _active = value
                _items = Nothing
                OnPropertyChanged("Active")
            End If
        End Set
    End Property

    Public Overridable Property TargetPromotion() As Boolean
        Get
            Return _targetPromotion
        End Get
        Set(ByVal value As Boolean)
            If CObj(_targetPromotion) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _targetPromotion.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_targetPromotion) IsNot Nothing Then

                _targetPromotion = value
                _items = Nothing
                OnPropertyChanged("TargetPromotion")
            End If
        End Set
    End Property

    Public Overridable Property PromotionID() As Long
        Get
            Return _promotionID
        End Get
        Set(ByVal value As Long)
            If CObj(_promotionID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _promotionID.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_promotionID) IsNot Nothing Then

                _promotionID = value
                _items = Nothing
                OnPropertyChanged("PromotionID")
            End If
        End Set
    End Property

    Public Overridable Property PromotionTitle() As String
        Get
            Return _promotionTitle
        End Get
        Set(ByVal value As String)
            If _promotionTitle Is Nothing AndAlso Not value Is Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _promotionTitle.Equals(value)) OrElse _
                    value Is Nothing AndAlso _promotionTitle IsNot Nothing Then

                _promotionTitle = value
                _items = Nothing
                OnPropertyChanged("PromotionTitle")
            End If
        End Set
    End Property

    Public Overridable Property PromotionNumber() As Integer
        Get
            Return _promotionNumber
        End Get
        Set(ByVal value As Integer)
            If CObj(_promotionNumber) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _promotionNumber.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_promotionNumber) IsNot Nothing Then

                _promotionNumber = value
                _items = Nothing
                OnPropertyChanged("PromotionNumber")
            End If
        End Set
    End Property

    Public Overridable Property CopyFromPriceTemplateID() As Integer
        Get
            Return _copyFromPriceTemplateID
        End Get
        Set(ByVal value As Integer)
            If CObj(_copyFromPriceTemplateID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _copyFromPriceTemplateID.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_copyFromPriceTemplateID) IsNot Nothing Then

                _copyFromPriceTemplateID = value
                _items = Nothing
                OnPropertyChanged("CopyFromPriceTemplateID")
            End If
        End Set
    End Property

    Public Overridable Property DaysOfWeek() As String
        Get
            Return _daysOfWeek
        End Get
        Set(ByVal value As String)
            If _daysOfWeek Is Nothing AndAlso Not value Is Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _daysOfWeek.Equals(value)) OrElse _
                    value Is Nothing AndAlso _daysOfWeek IsNot Nothing Then

                _daysOfWeek = value
                _items = Nothing
                OnPropertyChanged("DaysOfWeek")
            End If
        End Set
    End Property

    Public Overridable Property TimesOfDay() As String
        Get
            Return _timesOfDay
        End Get
        Set(ByVal value As String)
            If _timesOfDay Is Nothing AndAlso Not value Is Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _timesOfDay.Equals(value)) OrElse _
                    value Is Nothing AndAlso _timesOfDay IsNot Nothing Then

                _timesOfDay = value
                _items = Nothing
                OnPropertyChanged("TimesOfDay")
            End If
        End Set
    End Property

    Public Overridable Property OrderChannelIDs() As Short()
        Get
            Return _orderChannelIDs
        End Get
        Set(ByVal value() As Short)
            ' Arrays compare by reference here. Assigning a new array with the same contents still
            ' counts as a change, while editing elements of the held array never passes through
            ' this setter.
            If _orderChannelIDs Is Nothing AndAlso Not value Is Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _orderChannelIDs.Equals(value)) OrElse _
                    value Is Nothing AndAlso _orderChannelIDs IsNot Nothing Then

                _orderChannelIDs = value
                _items = Nothing
                OnPropertyChanged("OrderChannelIDs")
            End If
        End Set
    End Property

    Public Overridable Property IsDeal() As Boolean
        Get
            Return _isDeal
        End Get
        Set(ByVal value As Boolean)
            If CObj(_isDeal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _isDeal.Equals(value)) OrElse _
                    CObj(value) Is Nothing AndAlso CObj(_isDeal) IsNot Nothing Then

                _isDeal = value
                _items = Nothing
                OnPropertyChanged("IsDeal")
            End If
        End Set
    End Property

#End Region

#Region " Construction "

    Public Sub New()
        ' default constructor
    End Sub

    Public Sub New(ByVal priceTemplateID As Integer, ByVal title As String, ByVal description As String, ByVal active As Boolean, ByVal targetPromotion As Boolean, ByVal promotionID As Long, ByVal promotionTitle As String, ByVal promotionNumber As Integer, ByVal copyFromPriceTemplateID As Integer, ByVal daysOfWeek As String, ByVal timesOfDay As String, ByVal orderChannelIDs() As Short, ByVal isDeal As Boolean)
        _priceTemplateID = priceTemplateID
        _title = title
        _description = description
        _active = active
        _targetPromotion = targetPromotion
        _promotionID = promotionID
        _promotionTitle = promotionTitle
        _promotionNumber = promotionNumber
        _copyFromPriceTemplateID = copyFromPriceTemplateID
        _daysOfWeek = daysOfWeek
        _timesOfDay = timesOfDay
        _orderChannelIDs = orderChannelIDs
        _isDeal = isDeal
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Single-row load that closes the reader once the fields are read.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _priceTemplateID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PriceTemplateID", Integer.MinValue)
        ' Missing strings stay Nothing here, unlike the dictionary constructor, which uses
        ' String.Empty.
        _title = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        ' Nothing as a Boolean default means False in Visual Basic, matching the False the
        ' dictionary constructor uses.
        _active = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Active", Nothing)
        _targetPromotion = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "TargetPromotion", Nothing)
        _promotionID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "PromotionID", Long.MinValue)
        _promotionTitle = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PromotionTitle", Nothing)
        _promotionNumber = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PromotionNumber", Integer.MinValue)
        _copyFromPriceTemplateID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CopyFromPriceTemplateID", Integer.MinValue)
        _daysOfWeek = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DaysOfWeek", Nothing)
        _timesOfDay = MxDataUtility.TryGetValueFromReader(Of String)(reader, "TimesOfDay", Nothing)
        _orderChannelIDs = MxDataUtility.TryGetValueFromReader(Of Short())(reader, "OrderChannelIDs", Nothing)
        _isDeal = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IsDeal", Nothing)
        ' Runs after all fields are read. PriceTemplateList passes False so it can keep calling
        ' Read.
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _priceTemplateID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PriceTemplateID", Integer.MinValue)
        ' Missing strings become String.Empty here, so a test for Nothing gives different answers
        ' depending on which constructor built the object.
        _title = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _active = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)
        _targetPromotion = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "TargetPromotion", False)
        _promotionID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "PromotionID", Long.MinValue)
        _promotionTitle = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PromotionTitle", String.Empty)
        _promotionNumber = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PromotionNumber", Integer.MinValue)
        _copyFromPriceTemplateID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CopyFromPriceTemplateID", Integer.MinValue)
        _daysOfWeek = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DaysOfWeek", String.Empty)
        _timesOfDay = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TimesOfDay", String.Empty)
        _orderChannelIDs = MxDataUtility.TryGetValueFromDictionary(Of Short())(dictionary, "OrderChannelIDs", Nothing)
        _isDeal = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsDeal", False)
    End Sub

    Public Sub New(ByVal source As PriceTemplate)
        ' Copies go through the setters, so PropertyChanged fires on the new object for each value
        ' that differs from the field default, such as any non-zero ID or non-Nothing title.
        Me.PriceTemplateID = source.PriceTemplateID
        Me.Title = source.Title
        Me.Description = source.Description
        Me.Active = source.Active
        Me.TargetPromotion = source.TargetPromotion
        Me.PromotionID = source.PromotionID
        Me.PromotionTitle = source.PromotionTitle
        Me.PromotionNumber = source.PromotionNumber
        Me.CopyFromPriceTemplateID = source.CopyFromPriceTemplateID
        Me.DaysOfWeek = source.DaysOfWeek
        Me.TimesOfDay = source.TimesOfDay
        ' Shares the source's array, so later edits to its elements show in both templates.
        Me.OrderChannelIDs = source.OrderChannelIDs
        Me.IsDeal = source.IsDeal
    End Sub

#End Region

#Region " MxBusinessObject Overrides "

    ''' <summary>
    ''' Lazily built by Items and reset to Nothing by every setter that sees a real change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Builds the snapshot once and returns the same dictionary until a setter clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("PriceTemplateID", _priceTemplateID)

                _items.Add("Title", _title)

                _items.Add("Description", _description)

                _items.Add("Active", _active)

                _items.Add("TargetPromotion", _targetPromotion)

                _items.Add("PromotionID", _promotionID)

                _items.Add("PromotionTitle", _promotionTitle)

                _items.Add("PromotionNumber", _promotionNumber)

                _items.Add("CopyFromPriceTemplateID", _copyFromPriceTemplateID)

                _items.Add("DaysOfWeek", _daysOfWeek)

                _items.Add("TimesOfDay", _timesOfDay)

                _items.Add("OrderChannelIDs", _orderChannelIDs)

                _items.Add("IsDeal", _isDeal)

            End If

            Return _items
        End Get
    End Property

#End Region

#Region " Static "

    Public Shared ReadOnly Property Empty() As PriceTemplate
        Get
            ' Built through the setters on first read and then shared, so a change made to a
            ' property of Empty is seen by every later caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New PriceTemplate()
                With emptyInstance
                    .PriceTemplateID = Integer.MinValue

                    .Title = String.Empty

                    .Description = String.Empty

                    .Active = False

                    .TargetPromotion = False

                    .PromotionID = Long.MinValue

                    .PromotionTitle = String.Empty

                    .PromotionNumber = Integer.MinValue

                    .CopyFromPriceTemplateID = Integer.MinValue

                    .DaysOfWeek = String.Empty

                    .TimesOfDay = String.Empty

                    .OrderChannelIDs = Nothing

                    .IsDeal = False

                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfoCollection As New PropertyInfoCollection()

        Dim type As Type = GetType(PriceTemplate)

        ' GetProperty returns Nothing for a name with no matching public property, so these
        ' strings must follow any property rename.
        propertyInfoCollection.Add(type.GetProperty("PriceTemplateID"))

        propertyInfoCollection.Add(type.GetProperty("Title"))

        propertyInfoCollection.Add(type.GetProperty("Description"))

        propertyInfoCollection.Add(type.GetProperty("Active"))

        propertyInfoCollection.Add(type.GetProperty("TargetPromotion"))

        propertyInfoCollection.Add(type.GetProperty("PromotionID"))

        propertyInfoCollection.Add(type.GetProperty("PromotionTitle"))

        propertyInfoCollection.Add(type.GetProperty("PromotionNumber"))

        propertyInfoCollection.Add(type.GetProperty("CopyFromPriceTemplateID"))

        propertyInfoCollection.Add(type.GetProperty("DaysOfWeek"))

        propertyInfoCollection.Add(type.GetProperty("TimesOfDay"))

        propertyInfoCollection.Add(type.GetProperty("OrderChannelIDs"))

        propertyInfoCollection.Add(type.GetProperty("IsDeal"))

        Return propertyInfoCollection
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns the same list as PropertyInformation. CreateReader asks for this one.
        Return PropertyInformation()
    End Function


#End Region

#Region " Public Properties "

    Public ReadOnly Property IsPromotion As Boolean
        Get
            ' Any positive ID counts, while zero and the Long.MinValue sentinel both give False.
            Return PromotionID > 0
        End Get
    End Property

    ''' <summary>
    ''' PromotionNameToDisplay shows the promotion title, prefixed by the promotion number when one is set
    ''' </summary>
    Public ReadOnly Property PromotionNameToDisplay As String
        Get
            ' Integer.MinValue is the sentinel the reader and dictionary constructors use for a
            ' missing number.
            If PromotionNumber = Integer.MinValue Then Return PromotionTitle
            ' Number 12 with title "Summer" gives "12-Summer".
            Return String.Format("{0}-{1}", PromotionNumber, PromotionTitle)
        End Get
    End Property

    Public ReadOnly Property DaysOfWeekToDisplay As String
        Get
            Dim days As New List(Of String)
            ' Each stored day number indexes the current culture's abbreviated day names, where 0
            ' is Sunday. DaysOfWeek "1,3" under an English culture yields "Mon" and "Wed", and a
            ' number outside 0 to 6 throws IndexOutOfRangeException.
            For Each day As Integer In DaysOfWeekList
                days.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.AbbreviatedDayNames(day))
            Next
            ' The names go to SplitIds with a comma-space separator to produce the returned text.
            Return RENVATEC.Utilities.General.SplitIds(Of String)(days, ", ")
        End Get
    End Property


    Public ReadOnly Property TimesOfDayToDisplay As List(Of String)
        Get
            ' Visual Basic's = treats Nothing and an empty string alike, so both give an empty
            ' list.
            If TimesOfDay = Nothing Then
                Return New List(Of String)
            End If
            ' Assigning to the property name sets the getter's return value. "08:00-11:30,17:00-"
            ' yields two unparsed strings, one per range.
            TimesOfDayToDisplay = TimesOfDay.Split(","c).ToList()
        End Get
    End Property
#End Region

#Region " DaysOfWeekList and TimesOfDayList "
    ''' <summary>
    ''' The getter returns a fresh list on each read, so adding to it leaves DaysOfWeek unchanged;
    ''' assign the whole list back to store edits.
    ''' </summary>
    Public Property DaysOfWeekList As List(Of Integer)
        Get
            Dim days As New List(Of Integer)
            ' Both tests treat Nothing and an empty string alike, so either case yields an empty
            ' list.
            If Me.DaysOfWeek <> Nothing AndAlso Me.DaysOfWeek <> String.Empty Then
                For Each dayID As String In Me.DaysOfWeek.Split(","c)
                    ' CType throws for a token that is not numeric, including the empty token
                    ' between two adjacent commas.
                    days.Add(CType(dayID, Integer))
                Next
            End If
            Return days
        End Get
        Set(ByVal value As List(Of Integer))
            ' Goes through the DaysOfWeek setter, so change notification and the cache reset still
            ' apply.
            Me.DaysOfWeek = RENVATEC.Utilities.General.SplitIds(Of Integer)(value, ",")
        End Set
    End Property

    Public Property TimesOfDayList As List(Of TimeRange)
        Get
            ' Like DaysOfWeekList, this returns a new list each time, so edits to it must be
            ' assigned back.
            Return Me.ParseTimeString(Me.TimesOfDay)
        End Get
        Set(ByVal value As List(Of TimeRange))
            ' Stores through the TimesOfDay setter, so notification and the cache reset follow.
            Me.TimesOfDay = Me.BuildTimeString(value)
        End Set
    End Property

    Private Function ParseTimeString(ByVal timeString As String) As List(Of TimeRange)
        Dim timeRanges As New List(Of TimeRange)
        ' Nothing compares equal to String.Empty in Visual Basic, so an unset TimesOfDay also
        ' yields an empty list.
        If timeString = String.Empty Then Return timeRanges
        Dim start As TimeSpan
        Dim [end] As TimeSpan
        Dim tokens As String()

        For Each token As String In timeString.Split(","c)
            ' Each range is start, hyphen, end. A token with no hyphen has one element, and
            ' reading tokens(1) then throws.
            tokens = token.Split("-"c)
            ' An empty side becomes TimeSpan.MinValue as the open-end marker, so "17:00-" gives a
            ' start of 17 hours and an end of MinValue. TimeSpan.Parse throws on text it cannot
            ' read.
            start = If(tokens(0) = String.Empty, TimeSpan.MinValue, TimeSpan.Parse(tokens(0)))
            [end] = If(tokens(1) = String.Empty, TimeSpan.MinValue, TimeSpan.Parse(tokens(1)))
            timeRanges.Add(New TimeRange(start, [end]))
        Next
        Return timeRanges
    End Function

    Private Function BuildTimeString(ByVal timeRanges As List(Of TimeRange)) As String
        ' Starts empty so that no ranges, or an empty list, produce String.Empty, which
        ' ParseTimeString reads back as no ranges.
        Dim timeString As String = String.Empty
        For Each range As TimeRange In timeRanges
            ' Each span is added to today's midnight only to use DateTime's HH:mm format. Seconds
            ' are dropped, and a span of 24 hours or more shows the wrapped hour. (8:00, 11:30)
            ' plus (17:00, MinValue) becomes "08:00-11:30,17:00-", which ParseTimeString reads
            ' back into the same two ranges.
            timeString = timeString + If(timeString = String.Empty, "", ",") + _
                          (If(range.Start = TimeSpan.MinValue, "", Date.Now.Date.Add(range.Start).ToString("HH:mm"))) + "-" + _
                          (If(range.[End] = TimeSpan.MinValue, "", Date.Now.Date.Add(range.[End]).ToString("HH:mm")))
        Next
        Return timeString
    End Function


#End Region

End Class

''' <summary>
''' A list of PriceTemplate objects that loads from a reader, exposes itself as a data reader and
''' makes copies.
''' </summary>
<Serializable()> _
Public Class PriceTemplateList
    Inherits List(Of PriceTemplate)
    Public Sub New()
        ' default constructor
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Reads every row and then closes the reader.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                ' Passing False stops each PriceTemplate constructor from closing the reader
                ' between rows.
                Add(New PriceTemplate(reader, False))
            End While
        Finally
            ' Finally closes the reader when requested even if a row fails to load. A reader that
            ' is already closed is skipped.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        ' Copies references into a base-typed list, so both lists share the same objects.
        Return New List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of PriceTemplate)
        Return New MxBusinessObjectDataReader(Of PriceTemplate)(Me, PriceTemplate.ReaderPropertyInformation())
    End Function

    Public Function Copy() As PriceTemplateList
        Dim templates As New PriceTemplateList()
        For Each template As PriceTemplate In Me
            ' The copy constructor gives each template its own fields, but each copy still shares
            ' its source's OrderChannelIDs array.
            templates.Add(New PriceTemplate(template))
        Next
        Return templates
    End Function
End Class

End Namespace
