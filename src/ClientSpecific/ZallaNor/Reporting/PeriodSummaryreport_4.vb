' Holds one survey row of a period summary report (store number, survey ID, day part, destination
' type, order date, average score, a recommended value kept as text, and comments) as an
' EntityBase built from arguments, a reader row or a dictionary. Setters store a value only when
' it differs from the current one, then clear the cached Items dictionary and call
' OnPropertyChanged, and Items rebuilds from the fields on its next read. Fallbacks depend on the
' source: the reader constructor gives Nothing for every missing string, while the dictionary
' constructor and Empty give String.Empty for DayPart, DestinationType and recommended. The
' companion list reads rows until the reader is exhausted and can be passed back out through
' CreateReader.
Option Explicit On
Option Strict On

Imports System
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace ClientSpecific.ZallaNor.Reporting

    <Serializable()> _
Public Class PeriodSummaryreport_4
        Inherits EntityBase

#Region "Private Instance Variables"

        ''' <summary>
        ''' String fields start as Nothing. The constructors write all fields directly, bypassing
        ''' the setters and their events.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNumber As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _surveyID As Integer = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dayPart As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _destinationType As String
        ''' <summary>
        ''' Starts at DateTime's default, which equals DateTime.MinValue, the same value both
        ''' loading constructors use as their fallback.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderDate As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _averageScore As Double = 0
        ''' <summary>
        ''' Held as String, not a number. Its property, column name and Items key are spelled with a
        ''' lowercase first letter, as are comments, and PropertyInformation must use that same
        ''' spelling.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _recommended As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _comments As String


#End Region

#Region "Public Instance Properties"


        Public Overridable Property StoreNumber() As String
            Get
                Return _storeNumber
            End Get
            Set(ByVal value As String)

                ' Nothing to text, text to different text, and text to Nothing count as changes.
                ' The first clause short-circuits so that Equals is never called on a Nothing
                ' field, and the comparison is ordinal and case-sensitive.
                If ((_storeNumber Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso Not _storeNumber Is Nothing)) Then
                    _storeNumber = value
                    _items = Nothing
                    OnPropertyChanged("StoreNumber")
                End If

            End Set
        End Property


        Public Overridable Property SurveyID() As Integer
            Get
                Return _surveyID
            End Get
            Set(ByVal value As Integer)

                ' A boxed Integer is never Nothing, so only Not _surveyID.Equals(value) decides;
                ' for example, 7 over 7 raises nothing.
                If ((CObj(_surveyID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _surveyID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_surveyID) Is Nothing)) Then
                    _surveyID = value
                    _items = Nothing
                    OnPropertyChanged("SurveyID")
                End If

            End Set
        End Property


        Public Overridable Property DayPart() As String
            Get
                Return _dayPart
            End Get
            Set(ByVal value As String)

                ' Going from Nothing to String.Empty counts as a change and raises an event, even
                ' though both read as blank to most callers.
                If ((_dayPart Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _dayPart.Equals(value)) OrElse (value Is Nothing AndAlso Not _dayPart Is Nothing)) Then
                    _dayPart = value
                    _items = Nothing
                    OnPropertyChanged("DayPart")
                End If

            End Set
        End Property


        Public Overridable Property DestinationType() As String
            Get
                Return _destinationType
            End Get
            Set(ByVal value As String)

                If ((_destinationType Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _destinationType.Equals(value)) OrElse (value Is Nothing AndAlso Not _destinationType Is Nothing)) Then
                    _destinationType = value
                    _items = Nothing
                    OnPropertyChanged("DestinationType")
                End If

            End Set
        End Property


        Public Overridable Property OrderDate() As DateTime
            Get
                Return _orderDate
            End Get
            Set(ByVal value As DateTime)

                ' DateTime.Equals compares ticks only, so changing just the Kind, such as Local to
                ' Utc with the same ticks, raises no event and keeps the old Kind.
                If ((CObj(_orderDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _orderDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_orderDate) Is Nothing)) Then
                    _orderDate = value
                    _items = Nothing
                    OnPropertyChanged("OrderDate")
                End If

            End Set
        End Property


        Public Overridable Property AverageScore() As Double
            Get
                Return _averageScore
            End Get
            Set(ByVal value As Double)

                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so such
                ' assignments are ignored.
                If ((CObj(_averageScore) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _averageScore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_averageScore) Is Nothing)) Then
                    _averageScore = value
                    _items = Nothing
                    OnPropertyChanged("AverageScore")
                End If

            End Set
        End Property


        Public Overridable Property recommended() As String
            Get
                Return _recommended
            End Get
            Set(ByVal value As String)

                If ((_recommended Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _recommended.Equals(value)) OrElse (value Is Nothing AndAlso Not _recommended Is Nothing)) Then
                    _recommended = value
                    _items = Nothing
                    ' The notification name is lowercase to match the property. A different
                    ' spelling would notify under a name that no property has.
                    OnPropertyChanged("recommended")
                End If

            End Set
        End Property


        Public Overridable Property comments() As String
            Get
                Return _comments
            End Get
            Set(ByVal value As String)

                If ((_comments Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _comments.Equals(value)) OrElse (value Is Nothing AndAlso Not _comments Is Nothing)) Then
                    _comments = value
                    _items = Nothing
                    OnPropertyChanged("comments")
                End If

            End Set
        End Property


#End Region

#Region "Constructors"

        ''' <summary>
        ''' Leaves every string as Nothing, SurveyID and AverageScore at 0, and OrderDate at
        ''' DateTime.MinValue.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns fields directly, so no events fire and _items stays Nothing until Items is first
        ''' read.
        ''' </summary>
        Public Sub New(ByVal storeNumber As String, _
                       ByVal surveyID As Integer, _
                       ByVal dayPart As String, _
                       ByVal destinationType As String, _
                       ByVal orderDate As DateTime, _
                       ByVal averageScore As Double, _
                       ByVal recommended As String, _
                       ByVal comments As String)
            _storeNumber = storeNumber
            _surveyID = surveyID
            _dayPart = dayPart
            _destinationType = destinationType
            _orderDate = orderDate
            _averageScore = averageScore
            _recommended = recommended
            _comments = comments

        End Sub

        ''' <summary>
        ''' Reads the reader's current row without calling Read, then closes the reader.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
            _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
            _surveyID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SurveyID", 0)
            _dayPart = DataHelper.TryGetValueFromReader(Of String)(reader, "DayPart", Nothing)
            _destinationType = DataHelper.TryGetValueFromReader(Of String)(reader, "DestinationType", Nothing)
            ' DateTime.MinValue is passed as the fallback here and in the dictionary constructor,
            ' and it is also the date Empty holds.
            _orderDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "OrderDate", DateTime.MinValue)
            _averageScore = DataHelper.TryGetValueFromReader(Of Double)(reader, "AverageScore", 0)
            _recommended = DataHelper.TryGetValueFromReader(Of String)(reader, "recommended", Nothing)
            _comments = DataHelper.TryGetValueFromReader(Of String)(reader, "comments", Nothing)
            ' The list class passes False so the reader stays open for the next row.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", Nothing)
            _surveyID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SurveyID", 0)
            ' Unlike the reader constructor, this passes String.Empty as the fallback for DayPart,
            ' DestinationType and recommended, matching Empty.
            _dayPart = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DayPart", String.Empty)
            _destinationType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DestinationType", String.Empty)
            _orderDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "OrderDate", DateTime.MinValue)
            _averageScore = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "AverageScore", 0)
            _recommended = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "recommended", String.Empty)
            ' Falls back to Nothing, unlike recommended, so when both are absent recommended
            ' becomes String.Empty while comments stays Nothing.
            _comments = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "comments", Nothing)
        End Sub

#End Region

#Region "Public Overrides Properties"

        ''' <summary>
        ''' Cache of name-to-value pairs. Nothing means it must be rebuilt, and every changing
        ''' setter resets it.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        <Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built once and reused until a setter clears it. The Integer, Double and DateTime
                ' values are boxed copies, so editing the dictionary leaves the fields unchanged.
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)
                    ' Keys and order match PropertyInformation, including the lowercase
                    ' recommended and comments. Add throws on a duplicate key.
                    _items.Add("StoreNumber", _storeNumber)
                    _items.Add("SurveyID", _surveyID)
                    _items.Add("DayPart", _dayPart)
                    _items.Add("DestinationType", _destinationType)
                    _items.Add("OrderDate", _orderDate)
                    _items.Add("AverageScore", _averageScore)
                    _items.Add("recommended", _recommended)
                    _items.Add("comments", _comments)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region "Public Shared Properties"

        ''' <summary>
        ''' Created on first read of Empty and then shared by every caller, so a change made through
        ''' its setters is seen by all later callers.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Shared _empty As PeriodSummaryreport_4
        Public Shared ReadOnly Property Empty() As PeriodSummaryreport_4
            Get
                ' Built through the setters. StoreNumber and comments go from Nothing to Nothing,
                ' and SurveyID, AverageScore and OrderDate stay at their defaults, so none of
                ' these raise events. DayPart, DestinationType and recommended go from Nothing to
                ' String.Empty and each raise one.
                If (_empty Is Nothing) Then
                    Dim emptyInstance As New PeriodSummaryreport_4()
                    With emptyInstance
                        .StoreNumber = Nothing
                        .SurveyID = 0
                        .DayPart = String.Empty
                        .DestinationType = String.Empty
                        .OrderDate = DateTime.MinValue
                        .AverageScore = 0
                        .recommended = String.Empty
                        .comments = Nothing
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region "Public Shared Methods"

        ''' <summary>
        ''' GetProperty is case-sensitive and returns Nothing for an unknown name, so each string
        ''' must match its property's exact spelling, including lowercase recommended and comments.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim piList As New PropertyInfoCollection()
            Dim t As Type = GetType(PeriodSummaryreport_4)
            piList.Add(t.GetProperty("StoreNumber"))
            piList.Add(t.GetProperty("SurveyID"))
            piList.Add(t.GetProperty("DayPart"))
            piList.Add(t.GetProperty("DestinationType"))
            piList.Add(t.GetProperty("OrderDate"))
            piList.Add(t.GetProperty("AverageScore"))
            piList.Add(t.GetProperty("recommended"))
            piList.Add(t.GetProperty("comments"))
            Return piList
        End Function


        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Returns a new collection on each call, since PropertyInformation builds one each
            ' time.
            Return PropertyInformation()
        End Function

#End Region

    End Class

#Region "PeriodSummaryreport_4List"

    <Serializable()> _
Public Class PeriodSummaryreport_4List
        Inherits List(Of PeriodSummaryreport_4)

#Region "Constructors"

        Public Sub New()
            ' do nothing 
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of PeriodSummaryreport_4))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                ' Each Read moves to the next row, and the entity constructor gets False so the
                ' loop can continue. With no rows, the list stays empty.
                While reader.Read
                    MyBase.Add(New PeriodSummaryreport_4(reader, False))
                End While
            Finally
                'NOTE: should only close if the reader is open
                If (Not reader.IsClosed) Then
                    ' Runs even if an entity constructor throws, so the reader is still closed
                    ' when closeAfterRead is True. The IsClosed check avoids closing it twice.
                    If (closeAfterRead) Then reader.Close()
                End If
            End Try
        End Sub

#End Region

#Region "ToBaseList"

        Public Function ToBaseList() As List(Of Common.Domain.EntityBase)
            ' Returns a new base-typed list holding the same entity objects. Later adds or removes
            ' on this list don't affect it.
            Return New List(Of Common.Domain.EntityBase)(MyBase.ToArray())
        End Function

#End Region

#Region " Create Reader "
        ' Create an MxDataReader of our businessobjects
        Public Function CreateReader() As MxBusinessObjectDataReader(Of PeriodSummaryreport_4)
            ' Passes this list and the eight properties from ReaderPropertyInformation. A property
            ' left out of PropertyInformation is not passed here.
            Return New MxBusinessObjectDataReader(Of PeriodSummaryreport_4)(Me, PeriodSummaryreport_4.ReaderPropertyInformation())
        End Function

#End Region

    End Class

#End Region

End Namespace
