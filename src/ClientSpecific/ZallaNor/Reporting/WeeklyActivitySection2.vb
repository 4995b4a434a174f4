' Holds one row of a weekly activity report section as an EntityBase entity, along with a list
' type that loads such rows from a data reader. Instances are filled through constructors that
' take nothing, every value, the current reader row or a dictionary. Each property setter acts
' only on a real change: it writes the field, clears the cached Items dictionary and raises
' OnPropertyChanged, and Items rebuilds the cache from the fields on its next read. The list
' constructor reads every remaining row and builds each entity with closeAfterRead False, so the
' shared reader stays open until the loop ends. PropertyInformation names the properties for
' CreateReader, which turns the list back into a reader.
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
    ''' Each property keeps its value in the private field declared just below it, and every setter
    ''' follows the same four steps: change test, field write, clearing _items, and
    ''' OnPropertyChanged with the property name. A new property needs all four steps, plus matching
    ''' entries in the constructors, Items, Empty and PropertyInformation, to stay consistent with
    ''' the others.
    ''' </summary>
    <Serializable()> _
    Public Class WeeklyActivitySection2
        Inherits EntityBase

        ''' <summary>
        ''' Backing store for the shared Empty instance; it stays Nothing until Empty is first read
        ''' and is then reused for as long as the type is loaded.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private Shared _empty As WeeklyActivitySection2
        ''' <summary>
        ''' Cache behind Items. Nothing means never built or stale; every setter resets it to
        ''' Nothing after a real change, so the next Items call rebuilds it from the current field
        ''' values.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        Public Overridable Property StoreNumber() As String
            Get
                Return _storeNumber
            End Get
            Set(ByVal value As String)
                ' VB gives AndAlso higher precedence than OrElse, so this reads as three cases:
                ' the old value is Nothing and the new one is set, both are set but not Equal, or
                ' the new value is Nothing and the old one is set. Equal strings, or Nothing over
                ' Nothing, match none of these, so no event is raised and the cache is kept. The
                ' first two clauses also keep Equals from being called on a Nothing field.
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
                ' CObj boxes the Long, and a boxed value is never Nothing, so the first and third
                ' clauses are always False and the test reduces to Not _surveyID.Equals(value).
                ' For example, setting 5 when the field already holds 5 does nothing.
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

        Public Overridable Property OrderDate() As DateTime
            Get
                Return _orderDate
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks only. A new value that differs from the stored
                ' one just in Kind (same ticks, Local versus Utc) therefore counts as no change:
                ' the old value and its Kind are kept, and no event is raised.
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
                ' Decimal.Equals compares numeric value, not scale. With 1.0 stored, assigning
                ' 1.00 is treated as unchanged and the field keeps 1.0, so anything that later
                ' formats the value shows the old scale.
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

        Public Overridable Property C() As Double
            Get
                Return _c
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Assigning NaN
                ' over NaN, or -0.0 over 0.0, therefore leaves the field as it was and raises no
                ' event; the same holds for H, A, M, P and S below.
                If CObj(_c) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                     (CObj(value) IsNot Nothing AndAlso Not _c.Equals(value)) OrElse _
                     (CObj(value) Is Nothing AndAlso CObj(_c) IsNot Nothing) Then
                    _c = value
                    _items = Nothing
                    Me.OnPropertyChanged("C")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _c As Double = 0

        Public Overridable Property H() As Double
            Get
                Return _h
            End Get
            Set(ByVal value As Double)
                If CObj(_h) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                     (CObj(value) IsNot Nothing AndAlso Not _h.Equals(value)) OrElse _
                     (CObj(value) Is Nothing AndAlso CObj(_h) IsNot Nothing) Then
                    _h = value
                    _items = Nothing
                    Me.OnPropertyChanged("H")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _h As Double = 0

        Public Overridable Property A() As Double
            Get
                Return _a
            End Get
            Set(ByVal value As Double)
                If CObj(_a) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                     (CObj(value) IsNot Nothing AndAlso Not _a.Equals(value)) OrElse _
                     (CObj(value) Is Nothing AndAlso CObj(_a) IsNot Nothing) Then
                    _a = value
                    _items = Nothing
                    Me.OnPropertyChanged("A")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _a As Double = 0

        Public Overridable Property M() As Double
            Get
                Return _m
            End Get
            Set(ByVal value As Double)
                If CObj(_m) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                     (CObj(value) IsNot Nothing AndAlso Not _m.Equals(value)) OrElse _
                     (CObj(value) Is Nothing AndAlso CObj(_m) IsNot Nothing) Then
                    _m = value
                    _items = Nothing
                    Me.OnPropertyChanged("M")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _m As Double = 0

        Public Overridable Property P() As Double
            Get
                Return _p
            End Get
            Set(ByVal value As Double)
                If CObj(_p) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                     (CObj(value) IsNot Nothing AndAlso Not _p.Equals(value)) OrElse _
                     (CObj(value) Is Nothing AndAlso CObj(_p) IsNot Nothing) Then
                    _p = value
                    _items = Nothing
                    Me.OnPropertyChanged("P")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _p As Double = 0

        Public Overridable Property S() As Double
            Get
                Return _s
            End Get
            Set(ByVal value As Double)
                If CObj(_s) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                     (CObj(value) IsNot Nothing AndAlso Not _s.Equals(value)) OrElse _
                     (CObj(value) Is Nothing AndAlso CObj(_s) IsNot Nothing) Then
                    _s = value
                    _items = Nothing
                    Me.OnPropertyChanged("S")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _s As Double = 0

        ' <summary>
        ''' Creates a new instance of "WeeklyActivitySection2".
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ' <summary>
        ''' Creates a new instance of "WeeklyActivitySection2".
        ''' </summary>
        Public Sub New(ByVal storeNumber As String, _
                       ByVal surveyID As Long, _
                       ByVal dayPart As String, _
                       ByVal destinationType As String, _
                       ByVal orderDate As DateTime, _
                       ByVal averageScore As Decimal, _
                       ByVal recommended As String, _
                       ByVal c As Double, _
                       ByVal h As Double, _
                       ByVal a As Double, _
                       ByVal m As Double, _
                       ByVal p As Double, _
                       ByVal s As Double)

            ' Fields are written directly rather than through the setters, so no OnPropertyChanged
            ' events fire during construction, and _items, still Nothing, is first built on the
            ' next Items read.
            MyBase.New()
            Me._storeNumber = storeNumber
            Me._surveyID = surveyID
            Me._dayPart = dayPart
            Me._destinationType = destinationType
            Me._orderDate = orderDate
            Me._averageScore = averageScore
            Me._recommended = recommended
            Me._c = c
            Me._h = h
            Me._a = a
            Me._m = m
            Me._p = p
            Me._s = s
        End Sub

        ' <summary>
        ''' Creates a new instance of "WeeklyActivitySection2" from the <paramref name="reader"/>.
        ''' </summary>
        ''' <remarks>Calling this constructor is identical to calling "WeeklyActivitySection2(reader, true)".</remarks>
        Public Sub New(ByVal reader As IDataReader)
            ' Because this overload closes the reader after one row, it suits a reader positioned
            ' on a single result row; the list type uses the two-argument form with False instead.
            Me.New(reader, True)
        End Sub

        ' <summary>
        ''' Creates a new instance of "WeeklyActivitySection2" from the <paramref name="reader"/>.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Values come from whichever row the reader is on; this constructor never calls Read,
            ' so the caller must already have advanced the reader. Each column is looked up by its
            ' property name through DataHelper, and the third argument is the fallback handed to
            ' DataHelper for that column.
            MyBase.New()
            Me._storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
            Me._surveyID = DataHelper.TryGetValueFromReader(Of Long)(reader, "SurveyID", 0)
            Me._dayPart = DataHelper.TryGetValueFromReader(Of String)(reader, "DayPart", Nothing)
            Me._destinationType = DataHelper.TryGetValueFromReader(Of String)(reader, "DestinationType", Nothing)
            ' The date fallback is MxConstants.DATETIME_NULL, the same value the dictionary
            ' constructor and Empty use for OrderDate, so all three paths agree on an unset date.
            Me._orderDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "OrderDate", MxConstants.DATETIME_NULL)
            Me._averageScore = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AverageScore", 0)
            Me._recommended = DataHelper.TryGetValueFromReader(Of String)(reader, "Recommended", Nothing)
            Me._c = DataHelper.TryGetValueFromReader(Of Double)(reader, "C", 0.0)
            Me._h = DataHelper.TryGetValueFromReader(Of Double)(reader, "H", 0.0)
            Me._a = DataHelper.TryGetValueFromReader(Of Double)(reader, "A", 0.0)
            Me._m = DataHelper.TryGetValueFromReader(Of Double)(reader, "M", 0.0)
            Me._p = DataHelper.TryGetValueFromReader(Of Double)(reader, "P", 0.0)
            Me._s = DataHelper.TryGetValueFromReader(Of Double)(reader, "S", 0.0)

            'guard code
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ' <summary>
        ''' Creates a new instance of "WeeklyActivitySection2" from the <paramref name="dictionary"/>.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Unlike the reader constructor, text fields here fall back to String.Empty. A text
            ' value DataHelper cannot supply therefore surfaces as an empty string from a
            ' dictionary but as Nothing from a reader, and code comparing the two must treat both
            ' as blank.
            MyBase.New()
            Me._storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
            Me._surveyID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SurveyID", 0)
            Me._dayPart = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DayPart", String.Empty)
            Me._destinationType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DestinationType", String.Empty)
            Me._orderDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "OrderDate", MxConstants.DATETIME_NULL)
            Me._averageScore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AverageScore", 0)
            ' Recommended is the one text field whose dictionary fallback is Nothing, matching its
            ' reader fallback and its value in Empty.
            Me._recommended = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Recommended", Nothing)
            Me._c = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "C", 0.0)
            Me._h = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "H", 0.0)
            Me._a = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "A", 0.0)
            Me._m = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "M", 0.0)
            Me._p = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "P", 0.0)
            Me._s = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "S", 0.0)
        End Sub

        ' <summary>
        ''' Objects as dictionary
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built only when missing; between setter calls, every read returns the same
                ' dictionary instance. Its entries hold the field values at build time, and
                ' nothing here writes dictionary edits back to the fields, so changes made through
                ' Items do not reach the properties and vanish when a setter next clears the
                ' cache.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Keys repeat the property names in the same order as PropertyInformation.
                    ' Dictionary.Add throws ArgumentException on a duplicate key, so each name may
                    ' appear only once.
                    _items.Add("StoreNumber", Me._storeNumber)
                    _items.Add("SurveyID", Me._surveyID)
                    _items.Add("DayPart", Me._dayPart)
                    _items.Add("DestinationType", Me._destinationType)
                    _items.Add("OrderDate", Me._orderDate)
                    _items.Add("AverageScore", Me._averageScore)
                    _items.Add("Recommended", Me._recommended)
                    _items.Add("C", Me._c)
                    _items.Add("H", Me._h)
                    _items.Add("A", Me._a)
                    _items.Add("M", Me._m)
                    _items.Add("P", Me._p)
                    _items.Add("S", Me._s)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Returns an empty version of WeeklyActivitySection2.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As WeeklyActivitySection2
            Get
                ' Created on the first read and then shared: each later call returns the same
                ' object, so a property set on Empty is seen by every caller afterwards.
                If _empty Is Nothing Then
                    Dim emptyInstance As New WeeklyActivitySection2
                    With emptyInstance
                        ' Values go through the setters. Each one that differs from the field
                        ' default, such as StoreNumber going from Nothing to String.Empty, raises
                        ' OnPropertyChanged on the new instance, while assignments equal to the
                        ' default, such as SurveyID = 0, raise nothing.
                        .StoreNumber = String.Empty
                        .SurveyID = 0
                        .DayPart = String.Empty
                        .DestinationType = String.Empty
                        .OrderDate = MxConstants.DATETIME_NULL
                        .AverageScore = 0
                        ' Recommended stays Nothing while the other text properties become
                        ' String.Empty, so code testing Empty's text should allow for both.
                        .Recommended = Nothing
                        .C = 0
                        .H = 0
                        .A = 0
                        .M = 0
                        .P = 0
                        .S = 0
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
            Dim type As Type = GetType(WeeklyActivitySection2)

            'add properties
            piColl.Add(type.GetProperty("StoreNumber"))
            ' Each name is a literal string given to Type.GetProperty, which returns Nothing when
            ' no public property has that name. Renaming a property without updating its string
            ' here would add Nothing to the collection. The order of these calls sets the order in
            ' the collection.
            piColl.Add(type.GetProperty("SurveyID"))
            piColl.Add(type.GetProperty("DayPart"))
            piColl.Add(type.GetProperty("DestinationType"))
            piColl.Add(type.GetProperty("OrderDate"))
            piColl.Add(type.GetProperty("AverageScore"))
            piColl.Add(type.GetProperty("Recommended"))
            piColl.Add(type.GetProperty("C"))
            piColl.Add(type.GetProperty("H"))
            piColl.Add(type.GetProperty("A"))
            piColl.Add(type.GetProperty("M"))
            piColl.Add(type.GetProperty("P"))
            piColl.Add(type.GetProperty("S"))

            'return the collection
            Return piColl

        End Function

        ''' <summary>
        ''' Overrides for Property display names in datareader
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Returns a fresh collection built by PropertyInformation, so reader output and
            ' display use the same properties in the same order.
            Return PropertyInformation()
        End Function

    End Class

    ''' <summary>
    ''' A List(Of WeeklyActivitySection2) whose constructors can fill it from a data reader, with
    ''' helpers to copy it into a base-type list or wrap it as a reader.
    ''' </summary>
    <Serializable()> _
    Public Class WeeklyActivitySection2List
        Inherits List(Of WeeklyActivitySection2)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of WeeklyActivitySection2))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()

            Try
                Do While reader.Read()
                    ' False keeps the shared reader open so the loop can move on to the next row;
                    ' closing is left to the Finally block.
                    MyBase.Add(New WeeklyActivitySection2(reader, False))
                Loop
            Finally
                ' Runs whether the loop finishes or a row constructor throws. The IsClosed check
                ' skips Close when the reader is already closed, and with closeAfterRead False the
                ' caller keeps ownership and must close the reader.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Function ToBaseList() As List(Of EntityBase)
            ' ToArray copies the element references into a new List(Of EntityBase). Both lists
            ' hold the same entity objects, but adding to or removing from one does not affect the
            ' other.
            Return New List(Of EntityBase)(ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of WeeklyActivitySection2)
            ' Passes this list, together with the property collection from
            ' ReaderPropertyInformation, to MxBusinessObjectDataReader.
            Return New MxBusinessObjectDataReader(Of WeeklyActivitySection2)(Me, WeeklyActivitySection2.ReaderPropertyInformation)
        End Function

    End Class

End Namespace
