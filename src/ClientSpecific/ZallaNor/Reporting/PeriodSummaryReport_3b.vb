' Holds one row of summary report data (a day-part string, a store count and eight Double
' measures) as an EntityBase that raises change notifications, plus a list type that fills itself
' from a data reader. Rows are built from an IDataReader positioned on a row, from an IDictionary,
' or from explicit values; every path writes the backing fields directly. Each setter clears the
' cached Items dictionary, so the next read of Items rebuilds it from current fields.
' PropertyInformation supplies the property set that the list's CreateReader hands to
' MxBusinessObjectDataReader, so adding a property means updating the fields, every constructor,
' Items, Empty and PropertyInformation together.
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace ClientSpecific.ZallaNor.Reporting

  ''' <summary>
  ''' Every setter follows one pattern: store the value, drop the Items cache, then raise
  ''' OnPropertyChanged with the property's own name, and only when the value differs from what is
  ''' stored.
  ''' </summary>
  <Serializable()> _
  Public Class PeriodSummaryReport_3b
    Inherits EntityBase


    ''' <summary>
    ''' Lazily built snapshot of all field values keyed by property name; Nothing means stale or not
    ''' built yet, and each setter resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Private _dayPart As String
    Public Overridable Property DayPart() As String
      Get
        Return _dayPart
      End Get
      Set(ByVal Value As String)

        ' AndAlso binds tighter than OrElse, so the first clause alone covers a Nothing old value
        ' with a non-Nothing new one and short-circuits before _dayPart.Equals is reached. Both
        ' Nothing gives False and raises no event; "x" to "x" also gives False.
        If _dayPart Is Nothing AndAlso Not Value Is Nothing OrElse (Not Value Is Nothing AndAlso Not (_dayPart.Equals(Value))) OrElse (Value Is Nothing AndAlso Not (_dayPart Is Nothing)) Then
          _dayPart = Value
          _items = Nothing
          OnPropertyChanged("DayPart")
        End If
      End Set
    End Property

    Private _storeCount As Integer = 0
    Public Overridable Property StoreCount() As Integer
      Get
        Return _storeCount
      End Get
      Set(ByVal Value As Integer)

        ' For value types CObj always boxes to a non-Nothing object, so every Is Nothing clause is
        ' False and the test reduces to Not _storeCount.Equals(Value).
        If CObj(_storeCount) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not (_storeCount.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not (CObj(_storeCount) Is Nothing)) Then
          _storeCount = Value
          _items = Nothing
          OnPropertyChanged("StoreCount")
        End If
      End Set
    End Property

    ''' <summary>
    ''' The literal is a Single zero widened to Double on assignment.
    ''' </summary>
    Private _averageScore As Double = 0.0!
    Public Overridable Property AverageScore() As Double
      Get
        Return _averageScore
      End Get
      Set(ByVal Value As Double)

        ' Double.Equals treats NaN as equal to NaN, so assigning NaN over a stored NaN raises no
        ' change event.
        If CObj(_averageScore) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse (Not CObj(Value) Is Nothing AndAlso Not (_averageScore.Equals(Value))) OrElse (CObj(Value) Is Nothing AndAlso Not (CObj(_averageScore) Is Nothing)) Then
          _averageScore = Value
          _items = Nothing
          OnPropertyChanged("AverageScore")
        End If
      End Set
    End Property

    Private _recommended As Double = 0.0!
    Public Overridable Property Recommended() As Double
      Get
        Return _recommended
      End Get
      Set(ByVal Value As Double)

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


#Region " Constructors "
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes fields directly, so no OnPropertyChanged is raised; _items is still Nothing and is
    ''' built on the first read of Items.
    ''' </summary>
    Public Sub New( _
      ByVal dayPart As String, _
      ByVal storeCount As Integer, _
      ByVal averageScore As Double, _
      ByVal recommended As Double, _
      ByVal c As Double, _
      ByVal h As Double, _
      ByVal a As Double, _
      ByVal m As Double, _
      ByVal p As Double, _
      ByVal s As Double _
    )
      _dayPart = dayPart
      _storeCount = storeCount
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
    ''' Closes the reader after reading one row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read, so the caller must have positioned it.
    ''' Columns missing or unreadable fall back to the given defaults, and DayPart then stays
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      _dayPart = DataHelper.TryGetValueFromReader(Of String)(reader, "DayPart", Nothing)
      _storeCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StoreCount", 0)
      _averageScore = DataHelper.TryGetValueFromReader(Of Double)(reader, "AverageScore", 0.0!)
      _recommended = DataHelper.TryGetValueFromReader(Of Double)(reader, "Recommended", 0.0!)
      _c = DataHelper.TryGetValueFromReader(Of Double)(reader, "C", 0.0!)
      _h = DataHelper.TryGetValueFromReader(Of Double)(reader, "H", 0.0!)
      _a = DataHelper.TryGetValueFromReader(Of Double)(reader, "A", 0.0!)
      _m = DataHelper.TryGetValueFromReader(Of Double)(reader, "M", 0.0!)
      _p = DataHelper.TryGetValueFromReader(Of Double)(reader, "P", 0.0!)
      _s = DataHelper.TryGetValueFromReader(Of Double)(reader, "S", 0.0!)
      If closeAfterRead Then
        reader.Close()
      End If
    End Sub

    ''' <summary>
    ''' Unlike the reader constructor, a missing DayPart key yields String.Empty here rather than
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      _dayPart = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DayPart", String.Empty)
      _storeCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StoreCount", 0)
      _averageScore = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "AverageScore", 0.0!)
      _recommended = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Recommended", 0.0!)
      _c = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "C", 0.0!)
      _h = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "H", 0.0!)
      _a = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "A", 0.0!)
      _m = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "M", 0.0!)
      _p = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "P", 0.0!)
      _s = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "S", 0.0!)
    End Sub

#End Region

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        ' Built once and reused until a setter clears it; the values are boxed copies taken at
        ' build time.
        If _items Is Nothing Then
          _items = New Dictionary(Of String, Object)
          _items.Add("DayPart", _dayPart)
          _items.Add("StoreCount", _storeCount)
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

    Private Shared _empty As PeriodSummaryReport_3b
    Public Shared ReadOnly Property Empty() As PeriodSummaryReport_3b
      Get
        ' Created on first access and cached in a Shared field, so every later caller gets the
        ' same instance and sees any change made to it. Going through the setters means DayPart
        ' (Nothing to String.Empty) raises one change event; the other assignments equal the field
        ' defaults and raise none.
        If _empty Is Nothing Then
          Dim emptyInstance As New PeriodSummaryReport_3b()
          With emptyInstance
            .DayPart = String.Empty
            .StoreCount = 0
            .AverageScore = 0.0!
            .Recommended = 0.0!
            .C = 0.0!
            .H = 0.0!
            .A = 0.0!
            .M = 0.0!
            .P = 0.0!
            .S = 0.0!
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property

    ''' <summary>
    ''' Looks up each property by name via reflection; a renamed property makes GetProperty return
    ''' Nothing for that entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
      Dim results As New PropertyInfoCollection()
      Dim t As Type = GetType(PeriodSummaryReport_3b)
      results.Add(t.GetProperty("DayPart"))
      results.Add(t.GetProperty("StoreCount"))
      results.Add(t.GetProperty("AverageScore"))
      results.Add(t.GetProperty("Recommended"))
      results.Add(t.GetProperty("C"))
      results.Add(t.GetProperty("H"))
      results.Add(t.GetProperty("A"))
      results.Add(t.GetProperty("M"))
      results.Add(t.GetProperty("P"))
      results.Add(t.GetProperty("S"))

      Return results
    End Function


    ''' <summary>
    ''' Delegates unchanged, so the reader exposes exactly the properties listed in
    ''' PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
      Return PropertyInformation()
    End Function


  End Class

  ''' <summary>
  ''' A List of report rows with constructors that load it from a data reader and helpers that
  ''' expose it as base entities or as a data reader.
  ''' </summary>
  <Serializable()> _
  Public Class PeriodSummaryReport_3bList
    Inherits List(Of PeriodSummaryReport_3b)


#Region " Constructors "


    Public Sub New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of PeriodSummaryReport_3b))
      MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is built with closeAfterRead False so one reader serves the whole loop. The Finally
    ''' closes it only when closeAfterRead is True and it is still open, including after an
    ''' exception mid-read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      Try
        While reader.Read()
          Add(New PeriodSummaryReport_3b(reader, False))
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
    ''' ToArray copies the element references into a new list typed as EntityBase; the rows
    ''' themselves are shared, not cloned.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
      Return New List(Of EntityBase)(ToArray)
    End Function

    ''' <summary>
    ''' Wraps this list with the property set from ReaderPropertyInformation, so columns follow that
    ''' method's contents.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of PeriodSummaryReport_3b)
      Return New MxBusinessObjectDataReader(Of PeriodSummaryReport_3b)(Me, PeriodSummaryReport_3b.ReaderPropertyInformation())
    End Function
  End Class
End Namespace
