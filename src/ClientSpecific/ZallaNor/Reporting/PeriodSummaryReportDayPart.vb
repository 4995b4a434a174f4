' Holds one row as a serializable entity: store number, survey ID, day part, destination type,
' order date, an average score, a Recommended text value and six further Double figures. The
' values come from the current row of an IDataReader, from a dictionary with the same keys, or
' from constructor arguments. Each setter stores only a changed value, clears the cached Items
' dictionary and then raises OnPropertyChanged, so Items always reflects the fields when next
' read. OrderDate is given MxConstants.DATETIME_NULL as its default in the reader, dictionary and
' Empty paths alike. Unlike PeriodSummaryReport_1, Recommended here is a String.
' PropertyInformation lists the properties in the same order as Items, and the list class reads a
' whole result set and passes that list to an MxBusinessObjectDataReader through CreateReader.
Imports Brinofen.Common.Domain
Imports System.Collections.ObjectModel
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Utilities
Imports Brinofen.Common.Data
Imports System.Configuration
Imports System.Reflection

Namespace ClientSpecific.ZallaNor.Reporting
''' <summary>
''' Entity whose fields are mirrored in the lazily built Items dictionary. Every setter resets
''' _items, so the mirror is rebuilt after any property change.
''' </summary>
<Serializable()> _
Public Class PeriodSummaryReport_2
    Inherits EntityBase
#Region "Properties"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeNumber As String
    Public Overridable Property StoreNumber As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            ' The OrElse chain never calls Equals on Nothing, because the middle clause is reached
            ' with value set only when _storeNumber is set too. Nothing to "12" passes the first
            ' clause, "12" to "12" fails all three and raises no event, and "12" to Nothing passes
            ' the third.
            If (_storeNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
                _storeNumber = value
                _items = Nothing
                ' Notification comes after the field and cache updates, so a handler reading Items
                ' sees the new store number.
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _surveyID As Integer = 0
    Public Overridable Property SurveyID As Integer
        Get
            Return _surveyID
        End Get
        Set(ByVal value As Integer)
            ' CObj boxes the Integer and never yields Nothing, so only the middle clause can be
            ' True. Setting 7 over 7 does nothing; setting 7 over 3 stores, clears the cache and
            ' notifies.
            If (CObj(_surveyID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _surveyID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_surveyID) IsNot Nothing) Then
                _surveyID = value
                _items = Nothing
                OnPropertyChanged("SurveyID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dayPart As String
    Public Overridable Property DayPart As String
        Get
            Return _dayPart
        End Get
        Set(ByVal value As String)
            ' DayPart and DestinationType use the same null-guarded string test as StoreNumber.
            ' String.Equals is ordinal, so a value differing only in letter case counts as a
            ' change.
            If (_dayPart Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _dayPart.Equals(value)) OrElse (value Is Nothing AndAlso _dayPart IsNot Nothing) Then
                _dayPart = value
                _items = Nothing
                OnPropertyChanged("DayPart")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _destinationType As String
    Public Overridable Property DestinationType As String
        Get
            Return _destinationType
        End Get
        Set(ByVal value As String)
            If (_destinationType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _destinationType.Equals(value)) OrElse (value Is Nothing AndAlso _destinationType IsNot Nothing) Then
                _destinationType = value
                _items = Nothing
                OnPropertyChanged("DestinationType")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderDate As Date
    Public Overridable Property OrderDate As Date
        Get
            Return _orderDate
        End Get
        Set(ByVal value As Date)
            ' Only the middle clause can be True for a boxed Date. DateTime.Equals compares ticks
            ' alone, so a value that differs only in its Kind counts as unchanged and raises no
            ' event.
            If (CObj(_orderDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _orderDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orderDate) IsNot Nothing) Then
                _orderDate = value
                _items = Nothing
                OnPropertyChanged("OrderDate")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _averageScore As Double = 0
    Public Overridable Property AverageScore As Double
        Get
            Return _averageScore
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats two NaN values as equal, and 0.0 and -0.0 as equal, so neither
            ' pair raises a change.
            If (CObj(_averageScore) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _averageScore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_averageScore) IsNot Nothing) Then
                _averageScore = value
                _items = Nothing
                OnPropertyChanged("AverageScore")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _recommended As String
    Public Overridable Property Recommended As String
        Get
            Return _recommended
        End Get
        Set(ByVal value As String)
            ' Recommended is a String in this class, so it uses the null-guarded string test
            ' rather than the numeric one. "abc" replaced by "ABC" is a change because the
            ' comparison is ordinal.
            If (_recommended Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _recommended.Equals(value)) OrElse (value Is Nothing AndAlso _recommended IsNot Nothing) Then
                _recommended = value
                _items = Nothing
                OnPropertyChanged("Recommended")
            End If
        End Set
    End Property

    ''' <summary>
    ''' C, H, A, M, P and S below repeat the AverageScore pattern: a change test, a cache reset,
    ''' then the notification.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _c As Double = 0
    Public Overridable Property C As Double
        Get
            Return _c
        End Get
        Set(ByVal value As Double)
            If (CObj(_c) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _c.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_c) IsNot Nothing) Then
                _c = value
                _items = Nothing
                OnPropertyChanged("C")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _h As Double = 0
    Public Overridable Property H As Double
        Get
            Return _h
        End Get
        Set(ByVal value As Double)
            If (CObj(_h) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _h.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_h) IsNot Nothing) Then
                _h = value
                _items = Nothing
                OnPropertyChanged("H")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _a As Double = 0
    Public Overridable Property A As Double
        Get
            Return _a
        End Get
        Set(ByVal value As Double)
            If (CObj(_a) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _a.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_a) IsNot Nothing) Then
                _a = value
                _items = Nothing
                OnPropertyChanged("A")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _m As Double = 0
    Public Overridable Property M As Double
        Get
            Return _m
        End Get
        Set(ByVal value As Double)
            If (CObj(_m) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _m.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_m) IsNot Nothing) Then
                _m = value
                _items = Nothing
                OnPropertyChanged("M")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _p As Double = 0
    Public Overridable Property P As Double
        Get
            Return _p
        End Get
        Set(ByVal value As Double)
            If (CObj(_p) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _p.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_p) IsNot Nothing) Then
                _p = value
                _items = Nothing
                OnPropertyChanged("P")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _s As Double = 0
    Public Overridable Property S As Double
        Get
            Return _s
        End Get
        Set(ByVal value As Double)
            If (CObj(_s) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _s.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_s) IsNot Nothing) Then
                _s = value
                _items = Nothing
                OnPropertyChanged("S")
            End If
        End Set
    End Property

#End Region

#Region "Constructor"
    ''' <summary>
    ''' 
    ''' Construct from scratch;  no id predefined 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' 
    ''' Construct a business object with data values from the fields passed.
    ''' </summary>
    ''' <param name="storeNumber"></param>
    ''' <param name="surveyID"></param>
    ''' <param name="dayPart"></param>
    ''' <param name="destinationType"></param>
    ''' <param name="orderDate"></param>
    ''' <param name="averageScore"></param>
    ''' <param name="recommended"></param>
    ''' <param name="c"></param>
    ''' <param name="h"></param>
    ''' <param name="a"></param>
    ''' <param name="m"></param>
    ''' <param name="p"></param>
    ''' <param name="s"></param>
    Public Sub New(ByVal storeNumber As String, ByVal surveyID As Integer, ByVal dayPart As String, ByVal destinationType As String, ByVal orderDate As Date, ByVal averageScore As Double, ByVal recommended As String, ByVal c As Double, ByVal h As Double, ByVal a As Double, ByVal m As Double, ByVal p As Double, ByVal s As Double)
        ' Fields are assigned directly, bypassing the setters, so no PropertyChanged is raised.
        ' _items is still Nothing, so the first Items read reflects these values.
        MyBase.New()
        _storeNumber = storeNumber
        _surveyID = surveyID
        _dayPart = dayPart
        _destinationType = destinationType
        _orderDate = orderDate
        _averageScore = averageScore
        _recommended = recommended
        _c = c
        _h = h
        _a = a
        _m = m
        _p = p
        _s = s
    End Sub

    ''' <summary>
    ''' 
    ''' Construct a business object with data values from an IDataReader.
    ''' </summary>
    ''' <param name="reader"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader)
        ' This overload closes the reader after this single row, so any remaining rows are lost.
        ' The list class passes False instead.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is currently positioned on, so the caller must already have
    ''' called Read and had it return True. Each TryGetValueFromReader call passes a typed default
    ''' that matches what Empty assigns.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        '
        ' Superclass constructor.
        '
        MyBase.New()
        _storeNumber = DataHelper.TryGetValueFromReader(reader, "StoreNumber", CType(Nothing, String))
        _surveyID = DataHelper.TryGetValueFromReader(reader, "SurveyID", CType(0, Integer))
        _dayPart = DataHelper.TryGetValueFromReader(reader, "DayPart", CType(Nothing, String))
        _destinationType = DataHelper.TryGetValueFromReader(reader, "DestinationType", CType(Nothing, String))
        ' The default passed for OrderDate is MxConstants.DATETIME_NULL, the same constant Empty
        ' assigns. Code that compares OrderDate with that constant therefore treats an Empty
        ' object and a row read with that default alike.
        _orderDate = DataHelper.TryGetValueFromReader(reader, "OrderDate", MxConstants.DATETIME_NULL)
        _averageScore = DataHelper.TryGetValueFromReader(reader, "AverageScore", CType(0, Double))
        ' Recommended is read with a String default, unlike the numeric Recommended column of
        ' PeriodSummaryReport_1.
        _recommended = DataHelper.TryGetValueFromReader(reader, "Recommended", CType(Nothing, String))
        _c = DataHelper.TryGetValueFromReader(reader, "C", CType(0, Double))
        _h = DataHelper.TryGetValueFromReader(reader, "H", CType(0, Double))
        _a = DataHelper.TryGetValueFromReader(reader, "A", CType(0, Double))
        _m = DataHelper.TryGetValueFromReader(reader, "M", CType(0, Double))
        _p = DataHelper.TryGetValueFromReader(reader, "P", CType(0, Double))
        _s = DataHelper.TryGetValueFromReader(reader, "S", CType(0, Double))
        ' When closeAfterRead is False, the caller keeps ownership of the reader. This is how the
        ' list class reads many rows through one reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' 
    ''' Construct a business object with data values from a dictionary.
    ''' </summary>
    ''' <param name="dictionary"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal dictionary As IDictionary)
        '
        ' Superclass constructor.
        '
        MyBase.New()
        ' The keys looked up here are the same names used as Items keys and as reader column
        ' names.
        _storeNumber = DataHelper.TryGetValueFromDictionary(dictionary, "StoreNumber", CType(Nothing, String))
        _surveyID = DataHelper.TryGetValueFromDictionary(dictionary, "SurveyID", CType(0, Integer))
        _dayPart = DataHelper.TryGetValueFromDictionary(dictionary, "DayPart", CType(Nothing, String))
        _destinationType = DataHelper.TryGetValueFromDictionary(dictionary, "DestinationType", CType(Nothing, String))
        ' OrderDate gets the same MxConstants.DATETIME_NULL default as the reader path.
        _orderDate = DataHelper.TryGetValueFromDictionary(dictionary, "OrderDate", MxConstants.DATETIME_NULL)
        _averageScore = DataHelper.TryGetValueFromDictionary(dictionary, "AverageScore", CType(0, Double))
        _recommended = DataHelper.TryGetValueFromDictionary(dictionary, "Recommended", CType(Nothing, String))
        _c = DataHelper.TryGetValueFromDictionary(dictionary, "C", CType(0, Double))
        _h = DataHelper.TryGetValueFromDictionary(dictionary, "H", CType(0, Double))
        _a = DataHelper.TryGetValueFromDictionary(dictionary, "A", CType(0, Double))
        _m = DataHelper.TryGetValueFromDictionary(dictionary, "M", CType(0, Double))
        _p = DataHelper.TryGetValueFromDictionary(dictionary, "P", CType(0, Double))
        _s = DataHelper.TryGetValueFromDictionary(dictionary, "S", CType(0, Double))
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Cache of name-to-value pairs. Nothing means it must be rebuilt, and every setter resets it
    ''' to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' 
    ''' Properties and associated values for this object.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter clears it. Numeric and Date values are boxed
            ' copies, so editing an entry does not change the object, and the next setter call
            ' discards such edits.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Add throws on a duplicate key, so each name may appear once. The order matches
                ' PropertyInformation.
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("SurveyID", _surveyID)
                _items.Add("DayPart", _dayPart)
                _items.Add("DestinationType", _destinationType)
                _items.Add("OrderDate", _orderDate)
                _items.Add("AverageScore", _averageScore)
                _items.Add("Recommended", _recommended)
                _items.Add("C", _c)
                _items.Add("H", _h)
                _items.Add("A", _a)
                _items.Add("M", _m)
                _items.Add("P", _p)
                _items.Add("S", _s)
            End If

            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As PeriodSummaryReport_2
    ''' <summary>
    ''' 
    ''' An empty object with initial values.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property Empty() As PeriodSummaryReport_2
        Get
            ' Built on first read and then shared, so every caller receives the same instance.
            ' Changing a property on it alters what all later Empty reads return.
            If _empty Is Nothing Then
                '
                ' Call other constructor, the parameterless one.
                '
                Dim emptyInstance As New PeriodSummaryReport_2()
                With emptyInstance
                    ' Each assignment except OrderDate equals the fresh field's current value, so
                    ' those setters pass no change test and raise nothing.
                    .StoreNumber = Nothing
                    .SurveyID = 0
                    .DayPart = Nothing
                    .DestinationType = Nothing
                    ' _orderDate starts as the default Date value. Whether this assignment passes
                    ' the change test and raises PropertyChanged depends on whether
                    ' MxConstants.DATETIME_NULL equals that default.
                    .OrderDate = MxConstants.DATETIME_NULL
                    .AverageScore = 0.0
                    .Recommended = Nothing
                    .C = 0.0
                    .H = 0.0
                    .A = 0.0
                    .M = 0.0
                    .P = 0.0
                    .S = 0.0
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Type.GetProperty returns Nothing for a name that matches no public property. A renamed
    ''' property would put Nothing into this list rather than fail here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfos As New PropertyInfoCollection()
        Dim t As Type = GetType(PeriodSummaryReport_2)
        propertyInfos.Add(t.GetProperty("StoreNumber"))
        propertyInfos.Add(t.GetProperty("SurveyID"))
        propertyInfos.Add(t.GetProperty("DayPart"))
        propertyInfos.Add(t.GetProperty("DestinationType"))
        propertyInfos.Add(t.GetProperty("OrderDate"))
        propertyInfos.Add(t.GetProperty("AverageScore"))
        propertyInfos.Add(t.GetProperty("Recommended"))
        propertyInfos.Add(t.GetProperty("C"))
        propertyInfos.Add(t.GetProperty("H"))
        propertyInfos.Add(t.GetProperty("A"))
        propertyInfos.Add(t.GetProperty("M"))
        propertyInfos.Add(t.GetProperty("P"))
        propertyInfos.Add(t.GetProperty("S"))

        Return propertyInfos
    End Function

    ''' <summary>
    ''' CreateReader on the list class obtains its property list through this method, so changing
    ''' what it returns changes what that reader is given.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        '
        ' Default (i.e. null) ReaderPropertyInformation implementation calls and returns PropertyInformation.
        '
        Return PropertyInformation()
    End Function

#End Region

End Class

#Region "Collection Class"

'''
''' Represents a collection of PeriodSummaryReport_2 objects.
'''
<Serializable()> _
Public Class PeriodSummaryReport_2List
    Inherits System.Collections.Generic.List(Of PeriodSummaryReport_2)

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of PeriodSummaryReport_2))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Builds one entity per row until Read returns False. An empty result set yields an empty
    ''' list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me.New()
        '
        ' Read rows until end.
        '
        Dim item As PeriodSummaryReport_2
        Try
            ' Each row is converted with closeAfterRead False. Closing inside the loop would end
            ' the result set after the first row.
            While reader.Read()
                '
                ' Construct a new object and add it to the list.
                '
                item = New PeriodSummaryReport_2(reader, False)
                MyBase.Add(item)
            End While
        Finally
            ' Runs even when a row fails to convert, so a reader the caller asked to close is
            ' closed on failure too. A reader that is already closed is left alone.
            If Not (reader.IsClosed) Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' This overload always closes the reader after all rows have been read.
        Me.New(reader, True)
    End Sub
#End Region

#Region "Methods"

    Public Function ToBaseList() As List(Of EntityBase)
        ' The new list holds the same entity objects, not copies, typed as EntityBase for code
        ' that works on the base class.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PeriodSummaryReport_2)
        ' Pairs this list with ReaderPropertyInformation, which supplies the property list handed
        ' to the reader.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PeriodSummaryReport_2)(Me, PeriodSummaryReport_2.ReaderPropertyInformation)
    End Function

#End Region

End Class
#End Region
End Namespace
