' Holds one row of a period summary report (a record key, a store count and eight Double figures)
' as an EntityBase that can be built from constructor arguments, the current row of a data reader,
' or a dictionary. Each property setter compares the new value with the stored one. Only on a real
' change does it write the field, drop the cached Items dictionary and call OnPropertyChanged.
' Items then rebuilds its name-to-value pairs from the fields on its next read. The companion list
' class fills itself from a reader one row at a time, and CreateReader passes the list back out
' together with the property set from PropertyInformation.
Option Explicit On
Option Strict On

Imports System
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace ClientSpecific.ZallaNor.Reporting

    <Serializable()> _
Public Class PeriodSummaryReport_3d
        Inherits EntityBase

#Region "Private Instance Variables"

        ''' <summary>
        ''' Starts as Nothing after the parameterless constructor, unlike Empty, which sets it to
        ''' String.Empty through the setter.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _recordKey As String
        ''' <summary>
        ''' This field and the ones below back the public properties of matching names. The
        ''' constructors write them directly, bypassing the setters, so construction raises no
        ''' change notifications and leaves _items unbuilt.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCount As Integer = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _averageScore As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _recommended As Double = 0
        ''' <summary>
        ''' _c, _h, _a, _m, _p and _s are all Double with default 0, and their properties,
        ''' constructor arguments, reader and dictionary columns and Items keys are handled
        ''' identically.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _c As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _h As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _a As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _m As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _p As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _s As Double = 0


#End Region

#Region "Public Instance Properties"


        Public Overridable Property RecordKey() As String
            Get
                Return _recordKey
            End Get
            Set(ByVal value As String)

                ' The three-way test treats Nothing on either side safely: Nothing to text, text
                ' to different text, and text to Nothing all count as changes, while Nothing to
                ' Nothing and equal text fall through. The first clause short-circuits the OrElse,
                ' so _recordKey.Equals never runs on a Nothing field. String.Equals is ordinal and
                ' case-sensitive, so "ab" to "AB" is a change.
                If ((_recordKey Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _recordKey.Equals(value)) OrElse (value Is Nothing AndAlso Not _recordKey Is Nothing)) Then
                    _recordKey = value
                    ' Clearing the cache makes Items rebuild with the new value on its next read.
                    ' A setter that skipped this would leave Items reporting the old value.
                    _items = Nothing
                    OnPropertyChanged("RecordKey")
                End If

            End Set
        End Property


        Public Overridable Property StoreCount() As Integer
            Get
                Return _storeCount
            End Get
            Set(ByVal value As Integer)

                ' Boxing an Integer never yields Nothing, so the first and third clauses are
                ' always False and the test reduces to Not _storeCount.Equals(value). For example,
                ' setting 5 over 5 raises no event, while 6 over 5 does.
                If ((CObj(_storeCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _storeCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_storeCount) Is Nothing)) Then
                    _storeCount = value
                    _items = Nothing
                    OnPropertyChanged("StoreCount")
                End If

            End Set
        End Property


        Public Overridable Property AverageScore() As Double
            Get
                Return _averageScore
            End Get
            Set(ByVal value As Double)

                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so assigning
                ' either value over its counterpart stores nothing and raises no event.
                If ((CObj(_averageScore) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _averageScore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_averageScore) Is Nothing)) Then
                    _averageScore = value
                    _items = Nothing
                    OnPropertyChanged("AverageScore")
                End If

            End Set
        End Property


        Public Overridable Property Recommended() As Double
            Get
                Return _recommended
            End Get
            Set(ByVal value As Double)

                If ((CObj(_recommended) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _recommended.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_recommended) Is Nothing)) Then
                    _recommended = value
                    _items = Nothing
                    OnPropertyChanged("Recommended")
                End If

            End Set
        End Property


        Public Overridable Property C() As Double
            Get
                Return _c
            End Get
            Set(ByVal value As Double)

                If ((CObj(_c) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _c.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_c) Is Nothing)) Then
                    _c = value
                    _items = Nothing
                    ' Keep this string equal to the property name so that the notification, the
                    ' Items key and the PropertyInformation entry stay aligned.
                    OnPropertyChanged("C")
                End If

            End Set
        End Property


        Public Overridable Property H() As Double
            Get
                Return _h
            End Get
            Set(ByVal value As Double)

                If ((CObj(_h) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _h.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_h) Is Nothing)) Then
                    _h = value
                    _items = Nothing
                    OnPropertyChanged("H")
                End If

            End Set
        End Property


        Public Overridable Property A() As Double
            Get
                Return _a
            End Get
            Set(ByVal value As Double)

                If ((CObj(_a) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _a.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_a) Is Nothing)) Then
                    _a = value
                    _items = Nothing
                    OnPropertyChanged("A")
                End If

            End Set
        End Property


        Public Overridable Property M() As Double
            Get
                Return _m
            End Get
            Set(ByVal value As Double)

                If ((CObj(_m) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _m.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_m) Is Nothing)) Then
                    _m = value
                    _items = Nothing
                    OnPropertyChanged("M")
                End If

            End Set
        End Property


        Public Overridable Property P() As Double
            Get
                Return _p
            End Get
            Set(ByVal value As Double)

                If ((CObj(_p) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _p.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_p) Is Nothing)) Then
                    _p = value
                    _items = Nothing
                    OnPropertyChanged("P")
                End If

            End Set
        End Property


        Public Overridable Property S() As Double
            Get
                Return _s
            End Get
            Set(ByVal value As Double)

                If ((CObj(_s) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _s.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_s) Is Nothing)) Then
                    _s = value
                    _items = Nothing
                    OnPropertyChanged("S")
                End If

            End Set
        End Property


#End Region

#Region "Constructors"

        ''' <summary>
        ''' Leaves _recordKey as Nothing and every number at 0. Empty starts from this and then
        ''' applies its values through the setters.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns fields directly, so no change events fire and _items stays Nothing until Items
        ''' is first read.
        ''' </summary>
        Public Sub New(ByVal recordKey As String, _
                       ByVal storeCount As Integer, _
                       ByVal averageScore As Double, _
                       ByVal recommended As Double, _
                       ByVal c As Double, _
                       ByVal h As Double, _
                       ByVal a As Double, _
                       ByVal m As Double, _
                       ByVal p As Double, _
                       ByVal s As Double)
            _recordKey = recordKey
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
        ''' Neither form calls Read, so the values come from whatever row the reader is currently
        ''' on. This one-argument form then closes the reader, which suits a result of a single row.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
            ' Column names are matched against these literal strings. The third argument is the
            ' fallback value passed for each column: Nothing for the key and 0 for the numbers.
            _recordKey = DataHelper.TryGetValueFromReader(Of String)(reader, "RecordKey", Nothing)
            _storeCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StoreCount", 0)
            _averageScore = DataHelper.TryGetValueFromReader(Of Double)(reader, "AverageScore", 0)
            _recommended = DataHelper.TryGetValueFromReader(Of Double)(reader, "Recommended", 0)
            _c = DataHelper.TryGetValueFromReader(Of Double)(reader, "C", 0)
            _h = DataHelper.TryGetValueFromReader(Of Double)(reader, "H", 0)
            _a = DataHelper.TryGetValueFromReader(Of Double)(reader, "A", 0)
            _m = DataHelper.TryGetValueFromReader(Of Double)(reader, "M", 0)
            _p = DataHelper.TryGetValueFromReader(Of Double)(reader, "P", 0)
            _s = DataHelper.TryGetValueFromReader(Of Double)(reader, "S", 0)
            ' The list class passes False so that the same reader can advance to the next row.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Differs from the reader constructor only in the fallback for RecordKey, which is
        ''' String.Empty instead of Nothing, the same key value Empty holds.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _recordKey = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RecordKey", String.Empty)
            _storeCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StoreCount", 0)
            _averageScore = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "AverageScore", 0)
            _recommended = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Recommended", 0)
            _c = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "C", 0)
            _h = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "H", 0)
            _a = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "A", 0)
            _m = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "M", 0)
            _p = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "P", 0)
            _s = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "S", 0)
        End Sub

#End Region

#Region "Public Overrides Properties"

        ''' <summary>
        ''' Nothing here means the cache is stale. Every setter that changes a value resets it to
        ''' Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        <Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built once and reused until a setter clears it. Numbers are boxed copies taken
                ' at build time, so editing the returned dictionary does not change the entity,
                ' and a later change replaces the dictionary instead of updating the one already
                ' handed out.
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)
                    ' The keys and their order match PropertyInformation. Dictionary.Add throws on
                    ' a duplicate key, so each name must appear only once.
                    _items.Add("RecordKey", _recordKey)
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

#End Region

#Region "Public Shared Properties"

        ''' <summary>
        ''' Built on the first read of Empty; that same instance is then returned to every later
        ''' caller.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Shared _empty As PeriodSummaryReport_3d
        Public Shared ReadOnly Property Empty() As PeriodSummaryReport_3d
            Get
                ' Built through the setters rather than by direct field assignment. RecordKey goes
                ' from Nothing to String.Empty and raises OnPropertyChanged, while each numeric
                ' setter sees 0 over 0 and raises nothing.
                If (_empty Is Nothing) Then
                    Dim emptyInstance As New PeriodSummaryReport_3d()
                    With emptyInstance
                        .RecordKey = String.Empty
                        .StoreCount = 0
                        .AverageScore = 0
                        .Recommended = 0
                        .C = 0
                        .H = 0
                        .A = 0
                        .M = 0
                        .P = 0
                        .S = 0
                    End With
                    ' Because every caller shares this one object, a setter called on it changes
                    ' what all later callers of Empty see.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region "Public Shared Methods"

        ''' <summary>
        ''' Type.GetProperty matches names case-sensitively and returns Nothing when there is no
        ''' match, so renaming a property without updating its string here adds Nothing to the list.
        ''' The order set here is also the order ReaderPropertyInformation returns.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim piList As New PropertyInfoCollection()
            Dim t As Type = GetType(PeriodSummaryReport_3d)
            piList.Add(t.GetProperty("RecordKey"))
            piList.Add(t.GetProperty("StoreCount"))
            piList.Add(t.GetProperty("AverageScore"))
            piList.Add(t.GetProperty("Recommended"))
            piList.Add(t.GetProperty("C"))
            piList.Add(t.GetProperty("H"))
            piList.Add(t.GetProperty("A"))
            piList.Add(t.GetProperty("M"))
            piList.Add(t.GetProperty("P"))
            piList.Add(t.GetProperty("S"))
            Return piList
        End Function


        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Each call builds a new collection, so a caller may alter the result without
            ' affecting other callers.
            Return PropertyInformation()
        End Function

#End Region

    End Class

#Region "PeriodSummaryReport_3dList"

    ''' <summary>
    ''' Holds PeriodSummaryReport_3d entities, in reader order when built from a reader.
    ''' </summary>
    <Serializable()> _
Public Class PeriodSummaryReport_3dList
        Inherits List(Of PeriodSummaryReport_3d)

#Region "Constructors"

        Public Sub New()
            ' do nothing 
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of PeriodSummaryReport_3d))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Each Read advances one row, and the entity constructor gets False so it doesn't close
        ''' the reader mid-loop. A result with no rows leaves the list empty.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read
                    MyBase.Add(New PeriodSummaryReport_3d(reader, False))
                End While
            Finally
                'NOTE: should only close if the reader is open
                If (Not reader.IsClosed) Then
                    ' The Finally block runs even when an entity constructor throws, so with
                    ' closeAfterRead True the reader is still closed. The IsClosed check avoids
                    ' closing it twice.
                    If (closeAfterRead) Then reader.Close()
                End If
            End Try
        End Sub

#End Region

#Region "ToBaseList"

        Public Function ToBaseList() As List(Of Common.Domain.EntityBase)
            ' Copies the current items into a new list typed as the base class. Later adds or
            ' removes on this list don't show in the copy, though both lists hold the same entity
            ' objects.
            Return New List(Of Common.Domain.EntityBase)(MyBase.ToArray())
        End Function

#End Region

#Region " Create Reader "
        ' Create an MxDataReader of our businessobjects
        Public Function CreateReader() As MxBusinessObjectDataReader(Of PeriodSummaryReport_3d)
            ' Passes this list and the ten properties from ReaderPropertyInformation. A new
            ' property reaches this reader only if it is also added to PropertyInformation.
            Return New MxBusinessObjectDataReader(Of PeriodSummaryReport_3d)(Me, PeriodSummaryReport_3d.ReaderPropertyInformation())
        End Function

#End Region

    End Class

#End Region

End Namespace
