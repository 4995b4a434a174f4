' Holds one row of weekly report data (a Double survey count, two Decimal measures, six Double
' measures and a week start and end date) as an EntityBase that raises change notifications, plus
' a list type that loads rows from a data reader. Instances come from an IDataReader positioned on
' a row, an IDictionary, or explicit values, and each of these paths writes the fields without
' notification. Setters raise OnPropertyChanged only on a real change and clear the cached Items
' dictionary, which is rebuilt on its next read. PropertyInformation defines the properties that
' the list's CreateReader exposes through MxBusinessObjectDataReader, so fields, constructors,
' Items, Empty and PropertyInformation must stay in step.
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace ClientSpecific.ZallaNor.Reporting

  ''' <summary>
  ''' Setters share one rule: compare with Equals, and only on a difference store the value, clear
  ''' Items and raise OnPropertyChanged with the property name.
  ''' </summary>
  <Serializable()> _
  Public Class WeeklyActivitySection1
    Inherits EntityBase


    ''' <summary>
    ''' Cached name-to-value snapshot; Nothing means it must be rebuilt from the fields on the next
    ''' Items read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Private _surveyCount As Double = 0.0!
    Public Overridable Property SurveyCount() As Double
      Get
        Return _surveyCount
      End Get
      Set(ByVal Value As Double)

        ' CObj of a Double is never Nothing, so only the Equals clause decides; a NaN replacing a
        ' stored NaN counts as unchanged.
        If CObj(_surveyCount) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not (_surveyCount.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not (CObj(_surveyCount) Is Nothing)) Then
          _surveyCount = Value
          _items = Nothing
          OnPropertyChanged("SurveyCount")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Decimal, unlike the Double measures, so it keeps exact decimal digits.
    ''' </summary>
    Private _averageScore As Decimal = Decimal.Zero
    Public Overridable Property AverageScore() As Decimal
      Get
        Return _averageScore
      End Get
      Set(ByVal Value As Decimal)

        ' Decimal.Equals compares numeric value and ignores scale: with 1.0 stored, assigning 1.00
        ' raises no event and the stored 1.0 keeps its scale.
        If CObj(_averageScore) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not (_averageScore.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not (CObj(_averageScore) Is Nothing)) Then
          _averageScore = Value
          _items = Nothing
          OnPropertyChanged("AverageScore")
        End If
      End Set
    End Property

    Private _recommended As Decimal = Decimal.Zero
    Public Overridable Property Recommended() As Decimal
      Get
        Return _recommended
      End Get
      Set(ByVal Value As Decimal)

        If CObj(_recommended) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not (_recommended.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not (CObj(_recommended) Is Nothing)) Then
          _recommended = Value
          _items = Nothing
          OnPropertyChanged("Recommended")
        End If
      End Set
    End Property

    Private _c As Double = 0.0!
    Public Overridable Property C() As Double
      Get
        Return _c
      End Get
      Set(ByVal Value As Double)

        If CObj(_c) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not (_c.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not (CObj(_c) Is Nothing)) Then
          _c = Value
          _items = Nothing
          OnPropertyChanged("C")
        End If
      End Set
    End Property

    Private _h As Double = 0.0!
    Public Overridable Property H() As Double
      Get
        Return _h
      End Get
      Set(ByVal Value As Double)

        If CObj(_h) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not (_h.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not (CObj(_h) Is Nothing)) Then
          _h = Value
          _items = Nothing
          OnPropertyChanged("H")
        End If
      End Set
    End Property

    Private _a As Double = 0.0!
    Public Overridable Property A() As Double
      Get
        Return _a
      End Get
      Set(ByVal Value As Double)

        If CObj(_a) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not (_a.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not (CObj(_a) Is Nothing)) Then
          _a = Value
          _items = Nothing
          OnPropertyChanged("A")
        End If
      End Set
    End Property

    Private _m As Double = 0.0!
    Public Overridable Property M() As Double
      Get
        Return _m
      End Get
      Set(ByVal Value As Double)

        If CObj(_m) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not (_m.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not (CObj(_m) Is Nothing)) Then
          _m = Value
          _items = Nothing
          OnPropertyChanged("M")
        End If
      End Set
    End Property

    Private _p As Double = 0.0!
    Public Overridable Property P() As Double
      Get
        Return _p
      End Get
      Set(ByVal Value As Double)

        If CObj(_p) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not (_p.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not (CObj(_p) Is Nothing)) Then
          _p = Value
          _items = Nothing
          OnPropertyChanged("P")
        End If
      End Set
    End Property

    Private _s As Double = 0.0!
    Public Overridable Property S() As Double
      Get
        Return _s
      End Get
      Set(ByVal Value As Double)

        If CObj(_s) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not (_s.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not (CObj(_s) Is Nothing)) Then
          _s = Value
          _items = Nothing
          OnPropertyChanged("S")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Defaults to DateTime.MinValue, the same value the reader and dictionary constructors use for
    ''' a missing column.
    ''' </summary>
    Private _weekStart As DateTime
    Public Overridable Property WeekStart() As DateTime
      Get
        Return _weekStart
      End Get
      Set(ByVal Value As DateTime)

        ' DateTime.Equals compares ticks only, so a value that differs from the stored one only in
        ' Kind is treated as unchanged and is not stored.
        If CObj(_weekStart) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not (_weekStart.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not (CObj(_weekStart) Is Nothing)) Then
          _weekStart = Value
          _items = Nothing
          OnPropertyChanged("WeekStart")
        End If
      End Set
    End Property

    Private _weekEnd As DateTime
    Public Overridable Property WeekEnd() As DateTime
      Get
        Return _weekEnd
      End Get
      Set(ByVal Value As DateTime)

        If CObj(_weekEnd) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not (_weekEnd.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not (CObj(_weekEnd) Is Nothing)) Then
          _weekEnd = Value
          _items = Nothing
          OnPropertyChanged("WeekEnd")
        End If
      End Set
    End Property


#Region " Constructors "
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns all fields directly with no change events and no check that weekStart precedes
    ''' weekEnd.
    ''' </summary>
    Public Sub New( _
      ByVal surveyCount As Double, _
      ByVal averageScore As Decimal, _
      ByVal recommended As Decimal, _
      ByVal c As Double, _
      ByVal h As Double, _
      ByVal a As Double, _
      ByVal m As Double, _
      ByVal p As Double, _
      ByVal s As Double, _
      ByVal weekStart As DateTime, _
      ByVal weekEnd As DateTime _
    )
      _surveyCount = surveyCount
      _averageScore = averageScore
      _recommended = recommended
      _c = c
      _h = h
      _a = a
      _m = m
      _p = p
      _s = s
      _weekStart = weekStart
      _weekEnd = weekEnd
    End Sub

    ''' <summary>
    ''' Closes the reader after reading one row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the current row without advancing the reader, so the caller must call Read first.
    ''' Missing columns give 0, Decimal.Zero or DateTime.MinValue.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      _surveyCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "SurveyCount", 0.0!)
      _averageScore = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AverageScore", Decimal.Zero)
      _recommended = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Recommended", Decimal.Zero)
      _c = DataHelper.TryGetValueFromReader(Of Double)(reader, "C", 0.0!)
      _h = DataHelper.TryGetValueFromReader(Of Double)(reader, "H", 0.0!)
      _a = DataHelper.TryGetValueFromReader(Of Double)(reader, "A", 0.0!)
      _m = DataHelper.TryGetValueFromReader(Of Double)(reader, "M", 0.0!)
      _p = DataHelper.TryGetValueFromReader(Of Double)(reader, "P", 0.0!)
      _s = DataHelper.TryGetValueFromReader(Of Double)(reader, "S", 0.0!)
      _weekStart = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "WeekStart", DateTime.MinValue)
      _weekEnd = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "WeekEnd", DateTime.MinValue)
      If closeAfterRead Then
        reader.Close()
      End If
    End Sub

    ''' <summary>
    ''' Missing keys give the same defaults as the reader constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      _surveyCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SurveyCount", 0.0!)
      _averageScore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AverageScore", Decimal.Zero)
      _recommended = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Recommended", Decimal.Zero)
      _c = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "C", 0.0!)
      _h = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "H", 0.0!)
      _a = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "A", 0.0!)
      _m = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "M", 0.0!)
      _p = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "P", 0.0!)
      _s = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "S", 0.0!)
      _weekStart = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "WeekStart", DateTime.MinValue)
      _weekEnd = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "WeekEnd", DateTime.MinValue)
    End Sub

#End Region

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        ' Boxes each field once and reuses the dictionary until a setter clears _items.
        If _items Is Nothing Then
          _items = New Dictionary(Of String, Object)
          _items.Add("SurveyCount", _surveyCount)
          _items.Add("AverageScore", _averageScore)
          _items.Add("Recommended", _recommended)
          _items.Add("C", _c)
          _items.Add("H", _h)
          _items.Add("A", _a)
          _items.Add("M", _m)
          _items.Add("P", _p)
          _items.Add("S", _s)
          _items.Add("WeekStart", _weekStart)
          _items.Add("WeekEnd", _weekEnd)
        End If
        Return _items
      End Get
    End Property

    Private Shared _empty As WeeklyActivitySection1
    Public Shared ReadOnly Property Empty() As WeeklyActivitySection1
      Get
        ' Built once and shared by every caller through the Shared field. Each assignment equals
        ' the field's initial value (0, Decimal.Zero, MinValue), so building it raises no change
        ' events.
        If _empty Is Nothing Then
          Dim emptyInstance As New WeeklyActivitySection1()
          With emptyInstance
            .SurveyCount = 0.0!
            .AverageScore = Decimal.Zero
            .Recommended = Decimal.Zero
            .C = 0.0!
            .H = 0.0!
            .A = 0.0!
            .M = 0.0!
            .P = 0.0!
            .S = 0.0!
            .WeekStart = DateTime.MinValue
            .WeekEnd = DateTime.MinValue
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property

    ''' <summary>
    ''' Fetches each property by name through reflection; a name that does not match a property adds
    ''' Nothing.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
      Dim results As New PropertyInfoCollection()
      Dim t As Type = GetType(WeeklyActivitySection1)
      results.Add(t.GetProperty("SurveyCount"))
      results.Add(t.GetProperty("AverageScore"))
      results.Add(t.GetProperty("Recommended"))
      results.Add(t.GetProperty("C"))
      results.Add(t.GetProperty("H"))
      results.Add(t.GetProperty("A"))
      results.Add(t.GetProperty("M"))
      results.Add(t.GetProperty("P"))
      results.Add(t.GetProperty("S"))
      results.Add(t.GetProperty("WeekStart"))
      results.Add(t.GetProperty("WeekEnd"))

      Return results
    End Function


    ''' <summary>
    ''' Returns PropertyInformation unchanged, so CreateReader sees the same property set.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      Return PropertyInformation()
    End Function


  End Class

  ''' <summary>
  ''' A List of weekly rows with constructors that load it from a data reader, plus base-list and
  ''' data-reader helpers.
  ''' </summary>
  <Serializable()> _
  Public Class WeeklyActivitySection1List
    Inherits List(Of WeeklyActivitySection1)


#Region " Constructors "


    Public Sub New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of WeeklyActivitySection1))
      MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Passes False to each row constructor so the shared reader stays open across Read calls. The
    ''' Finally closes it afterwards only when asked and still open, even if building a row throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      Try
        While reader.Read()
          Add(New WeeklyActivitySection1(reader, False))
        End While
      Finally
        If Not reader.IsClosed Then
          If closeAfterRead Then
            reader.Close()
          End If
        End If
      End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns a new EntityBase list holding the same row references, copied through ToArray.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
      Return New List(Of EntityBase)(ToArray)
    End Function

    ''' <summary>
    ''' Exposes this list as a data reader over the properties from ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of WeeklyActivitySection1)
      Return New MxBusinessObjectDataReader(Of WeeklyActivitySection1)(Me, WeeklyActivitySection1.ReaderPropertyInformation())
    End Function
  End Class
End Namespace
