' Holds one row of a period summary as a serializable entity: a period label, a survey count and
' eight Double figures. The values come from the current row of an IDataReader, from a dictionary
' keyed by the same names, or from constructor arguments. Each property setter stores only a
' changed value, clears the cached Items dictionary and then raises OnPropertyChanged, so Items is
' rebuilt from the current fields on its next read. PropertyInformation lists the same properties
' in the same order as Items. The list class reads a whole result set into entities and hands that
' property list to an MxBusinessObjectDataReader through CreateReader. Each property name is
' repeated as a string literal in the setters, the reader and dictionary constructors, Items and
' PropertyInformation, so renaming a property means changing all of these together.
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
''' Entity whose field values are mirrored in the lazily built Items dictionary. Every setter resets
''' _items, so that mirror is never read stale after a property change.
''' </summary>
<Serializable()> _
Public Class PeriodSummaryReport_1
    Inherits EntityBase
#Region "Properties"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _period As String
    Public Overridable Property Period As String
        Get
            Return _period
        End Get
        Set(ByVal value As String)
            ' The OrElse chain stores a changed string without ever calling Equals on Nothing,
            ' because the middle clause is reached with value set only when _period is also set.
            ' Nothing to "Q1" passes the first clause, "Q1" to "Q1" fails all three and raises no
            ' event, and "Q1" to Nothing passes the third. String.Equals is ordinal and
            ' case-sensitive, so "q1" replacing "Q1" counts as a change.
            If (_period Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _period.Equals(value)) OrElse (value Is Nothing AndAlso _period IsNot Nothing) Then
                _period = value
                _items = Nothing
                ' Raised last, after both the field and the cache are updated, so a handler that
                ' reads Period or Items sees the new value.
                OnPropertyChanged("Period")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _surveyCount As Integer = 0
    Public Overridable Property SurveyCount As Integer
        Get
            Return _surveyCount
        End Get
        Set(ByVal value As Integer)
            ' CObj boxes the Integer, and a boxed value is never Nothing, so the first and third
            ' clauses are always False and the test reduces to Not _surveyCount.Equals(value).
            ' Setting 5 over 5 does nothing; setting 5 over 4 stores the value, clears the cache
            ' and notifies.
            If (CObj(_surveyCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _surveyCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_surveyCount) IsNot Nothing) Then
                _surveyCount = value
                _items = Nothing
                OnPropertyChanged("SurveyCount")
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
            ' Same reduced test as SurveyCount, using Double.Equals. That treats two NaN values as
            ' equal, and 0.0 and -0.0 as equal, so neither pair raises a change.
            If (CObj(_averageScore) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _averageScore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_averageScore) IsNot Nothing) Then
                _averageScore = value
                _items = Nothing
                OnPropertyChanged("AverageScore")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _recommended As Double = 0
    Public Overridable Property Recommended As Double
        Get
            Return _recommended
        End Get
        Set(ByVal value As Double)
            If (CObj(_recommended) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _recommended.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_recommended) IsNot Nothing) Then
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
    ''' <param name="period"></param>
    ''' <param name="surveyCount"></param>
    ''' <param name="averageScore"></param>
    ''' <param name="recommended"></param>
    ''' <param name="c"></param>
    ''' <param name="h"></param>
    ''' <param name="a"></param>
    ''' <param name="m"></param>
    ''' <param name="p"></param>
    ''' <param name="s"></param>
    Public Sub New(ByVal period As String, ByVal surveyCount As Integer, ByVal averageScore As Double, ByVal recommended As Double, ByVal c As Double, ByVal h As Double, ByVal a As Double, ByVal m As Double, ByVal p As Double, ByVal s As Double)
        ' Fields are assigned directly, bypassing the setters, so no PropertyChanged is raised
        ' here. _items is still Nothing, so the first Items read is built from these values.
        MyBase.New()
        _period = period
        _surveyCount = surveyCount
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
        ' This overload closes the reader after taking this one row, so any later rows in the
        ' result set are lost. The list class uses the two-argument form with False for that
        ' reason.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is currently on, so the caller must already have called Read
    ''' and had it return True. Each TryGetValueFromReader call passes a typed default: Nothing for
    ''' Period and 0 for the numbers, the same values Empty assigns.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        '
        ' Superclass constructor.
        '
        MyBase.New()
        _period = DataHelper.TryGetValueFromReader(reader, "Period", CType(Nothing, String))
        _surveyCount = DataHelper.TryGetValueFromReader(reader, "SurveyCount", CType(0, Integer))
        _averageScore = DataHelper.TryGetValueFromReader(reader, "AverageScore", CType(0, Double))
        _recommended = DataHelper.TryGetValueFromReader(reader, "Recommended", CType(0, Double))
        _c = DataHelper.TryGetValueFromReader(reader, "C", CType(0, Double))
        _h = DataHelper.TryGetValueFromReader(reader, "H", CType(0, Double))
        _a = DataHelper.TryGetValueFromReader(reader, "A", CType(0, Double))
        _m = DataHelper.TryGetValueFromReader(reader, "M", CType(0, Double))
        _p = DataHelper.TryGetValueFromReader(reader, "P", CType(0, Double))
        _s = DataHelper.TryGetValueFromReader(reader, "S", CType(0, Double))
        ' When closeAfterRead is False, closing is left to the caller. That is what lets the list
        ' class build one object per row from a single open reader.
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
        ' The keys looked up here are the same names Items uses as its keys and the reader path
        ' uses as column names.
        _period = DataHelper.TryGetValueFromDictionary(dictionary, "Period", CType(Nothing, String))
        _surveyCount = DataHelper.TryGetValueFromDictionary(dictionary, "SurveyCount", CType(0, Integer))
        _averageScore = DataHelper.TryGetValueFromDictionary(dictionary, "AverageScore", CType(0, Double))
        _recommended = DataHelper.TryGetValueFromDictionary(dictionary, "Recommended", CType(0, Double))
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
            ' Built once and reused until a setter clears it. The dictionary holds boxed copies of
            ' the numeric fields, so editing an entry does not change the object, and the next
            ' setter call discards such edits.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Add throws on a duplicate key, so each name may appear only once. The order
                ' follows the property declarations, matching PropertyInformation.
                _items.Add("Period", _period)
                _items.Add("SurveyCount", _surveyCount)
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
    Private Shared _empty As PeriodSummaryReport_1
    ''' <summary>
    ''' 
    ''' An empty object with initial values.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property Empty() As PeriodSummaryReport_1
        Get
            ' Built on first read and then shared, so every caller gets the same instance. Setting
            ' a property on it changes what all later Empty reads return.
            If _empty Is Nothing Then
                '
                ' Call other constructor, the parameterless one.
                '
                Dim emptyInstance As New PeriodSummaryReport_1()
                With emptyInstance
                    ' On a freshly constructed instance, each assignment equals the field's
                    ' current value: Nothing to Nothing, and 0 to 0. No setter passes its change
                    ' test, so no PropertyChanged is raised while Empty is built.
                    .Period = Nothing
                    .SurveyCount = 0
                    .AverageScore = 0.0
                    .Recommended = 0.0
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
    ''' property would therefore put Nothing into this list instead of failing here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfos As New PropertyInfoCollection()
        Dim t As Type = GetType(PeriodSummaryReport_1)
        propertyInfos.Add(t.GetProperty("Period"))
        propertyInfos.Add(t.GetProperty("SurveyCount"))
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
    ''' CreateReader on the list class reaches the property list through this method, so changing
    ''' what it returns changes the columns that reader is given.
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
''' Represents a collection of PeriodSummaryReport_1 objects.
'''
<Serializable()> _
Public Class PeriodSummaryReport_1List
    Inherits System.Collections.Generic.List(Of PeriodSummaryReport_1)

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of PeriodSummaryReport_1))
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
        Dim item As PeriodSummaryReport_1
        Try
            ' Each row is converted with closeAfterRead False. Closing inside the loop would end
            ' the result set after the first row.
            While reader.Read()
                '
                ' Construct a new object and add it to the list.
                '
                item = New PeriodSummaryReport_1(reader, False)
                MyBase.Add(item)
            End While
        Finally
            ' Runs even when converting a row throws, so a reader the caller asked to close is
            ' closed on failure as well. The IsClosed check skips a reader that is already closed.
            If Not (reader.IsClosed) Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' This overload always closes the reader once every row has been read.
        Me.New(reader, True)
    End Sub
#End Region

#Region "Methods"

    Public Function ToBaseList() As List(Of EntityBase)
        ' The new list holds the same entity objects, not copies, typed as EntityBase for code
        ' that works on the base class.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PeriodSummaryReport_1)
        ' Pairs this list with ReaderPropertyInformation, which supplies the property list handed
        ' to the reader.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PeriodSummaryReport_1)(Me, PeriodSummaryReport_1.ReaderPropertyInformation)
    End Function

#End Region

End Class
#End Region
End Namespace
