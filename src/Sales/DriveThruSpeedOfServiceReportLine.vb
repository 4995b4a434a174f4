' Holds one report line of five values (a day segment name and numeric ID, two titles and a text
' value). It can be built from arguments, from the current row of an IDataReader, or from an
' IDictionary. Each setter writes its field only when the value really changes, then drops the
' cached Items dictionary and calls OnPropertyChanged, so Items is rebuilt from the current fields
' on its next read. Empty hands out one shared placeholder instance. PropertyInformation names the
' five properties that DriveThruSpeedOfServiceReportLineList.CreateReader passes on with the list.
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain

Namespace Sales
    <Serializable()> _
    Public Class DriveThruSpeedOfServiceReportLine
        Inherits EntityBase

        Private _daySegment As String
        Private _daySegmentID As Integer
        Private _firstTitle As String
        Private _secondTitle As String
        Private _value As String

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Stores the arguments exactly as given, with no null checks, and leaves _items Nothing so
        ''' Items is built from these values on its first read.
        ''' </summary>
        Public Sub New(ByVal daySegment As String, _
            ByVal daySegmentID As Integer, _
            ByVal firstTitle As String, _
            ByVal secondTitle As String, _
            ByVal value As String)
            _daySegment = daySegment
            _daySegmentID = daySegmentID
            _firstTitle = firstTitle
            _secondTitle = secondTitle
            _value = value
        End Sub

        ''' <summary>
        ''' Closes the reader after taking a single row, so this overload only suits a reader whose
        ''' one wanted row is already current.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Takes values from whatever row the reader is already on and never calls Read, so the
        ''' caller must have called Read and had it return True. The list class passes False so the
        ''' reader stays open for the next row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            ' Missing string columns get Nothing on this path. The dictionary constructor gives
            ' String.Empty for the same names, so the two paths can produce different values for
            ' the same missing field.
            _daySegment = TryGetValueFromReader(Of String)(reader, "DaySegment", Nothing)
            ' Integer.MinValue is passed as the default, the same marker Empty stores in
            ' DaySegmentID.
            _daySegmentID = TryGetValueFromReader(Of Integer)(reader, "DaySegmentID", Integer.MinValue)
            _firstTitle = TryGetValueFromReader(Of String)(reader, "FirstTitle", Nothing)
            _secondTitle = TryGetValueFromReader(Of String)(reader, "SecondTitle", Nothing)
            _value = TryGetValueFromReader(Of String)(reader, "Value", Nothing)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Unlike the reader path, DaySegment and both titles default to String.Empty here,
        ''' matching Empty, while Value still defaults to Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _daySegment = TryGetValueFromDictionary(Of String)(dictionary, "DaySegment", String.Empty)
            _daySegmentID = TryGetValueFromDictionary(Of Integer)(dictionary, "DaySegmentID", Integer.MinValue)
            _firstTitle = TryGetValueFromDictionary(Of String)(dictionary, "FirstTitle", String.Empty)
            _secondTitle = TryGetValueFromDictionary(Of String)(dictionary, "SecondTitle", String.Empty)
            _value = TryGetValueFromDictionary(Of String)(dictionary, "Value", Nothing)
        End Sub

        ''' <summary>
        ''' Lazily built view of the fields; every setter resets it to Nothing when its value
        ''' changes.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The same dictionary object is returned on every read until a setter clears it,
                ' so any entry a caller changes in it stays changed and no longer matches the
                ' fields.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("DaySegment", _daySegment)
                    _items.Add("DaySegmentID", _daySegmentID)
                    _items.Add("FirstTitle", _firstTitle)
                    _items.Add("SecondTitle", _secondTitle)
                    _items.Add("Value", _value)
                End If

                Return (_items)
            End Get
        End Property

        ''' <summary>
        ''' One instance shared by every caller of Empty, created on first use.
        ''' </summary>
        Private Shared _empty As DriveThruSpeedOfServiceReportLine
        Public Shared ReadOnly Property Empty() As DriveThruSpeedOfServiceReportLine
            Get
                If _empty Is Nothing Then
                    ' The values go through the setters on a fresh instance. DaySegmentID moves
                    ' from 0 to Integer.MinValue and the three strings move from Nothing to
                    ' String.Empty, each raising OnPropertyChanged, while Value stays Nothing and
                    ' raises nothing. Because the instance is shared, a property later set on it
                    ' is seen by every caller.
                    Dim emptyInstance As New DriveThruSpeedOfServiceReportLine
                    With emptyInstance
                        .DaySegment = String.Empty
                        .DaySegmentID = Integer.MinValue
                        .FirstTitle = String.Empty
                        .SecondTitle = String.Empty
                        .Value = Nothing
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        Public Overridable Property DaySegment() As String
            Get
                Return _daySegment
            End Get
            Set(ByVal Value As String)
                ' The three clauses are: old Nothing and new set; both set but ordinally
                ' different; new Nothing and old set. Equals is therefore never called on Nothing.
                ' For example, "Lunch" to "lunch" counts as a change, Nothing to Nothing does not,
                ' and Nothing to String.Empty does.
                If (_daySegment Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _daySegment.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _daySegment Is Nothing) Then
                    _daySegment = Value
                    _items = Nothing
                    OnPropertyChanged("DaySegment")
                End If
            End Set
        End Property

        Public Overridable Property DaySegmentID() As Integer
            Get
                Return _daySegmentID
            End Get
            Set(ByVal Value As Integer)
                ' Plain integer comparison, so assigning the current value raises no notification.
                If Not _daySegmentID = Value Then
                    _daySegmentID = Value
                    _items = Nothing
                    OnPropertyChanged("DaySegmentID")
                End If
            End Set
        End Property

        Public Overridable Property FirstTitle() As String
            Get
                Return _firstTitle
            End Get
            Set(ByVal Value As String)
                ' Same null-safe change test as DaySegment, with an ordinal, case-sensitive
                ' comparison.
                If (_firstTitle Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _firstTitle.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _firstTitle Is Nothing) Then
                    _firstTitle = Value
                    _items = Nothing
                    OnPropertyChanged("FirstTitle")
                End If
            End Set
        End Property

        Public Overridable Property SecondTitle() As String
            Get
                Return _secondTitle
            End Get
            Set(ByVal Value As String)
                If (_secondTitle Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _secondTitle.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _secondTitle Is Nothing) Then
                    _secondTitle = Value
                    _items = Nothing
                    OnPropertyChanged("SecondTitle")
                End If
            End Set
        End Property

        Public Overridable Property Value() As String
            Get
                Return _value
            End Get
            Set(ByVal Value As String)
                ' Inside this setter, Value means the parameter, not the property, because the
                ' parameter name shadows it.
                If (_value Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _value.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _value Is Nothing) Then
                    _value = Value
                    _items = Nothing
                    OnPropertyChanged("Value")
                End If
            End Set
        End Property

#Region "Add Propertyinformation"

        ''' <summary>
        ''' Builds a new collection on every call, adding the properties in the order written.
        ''' Type.GetProperty returns Nothing for a name with no matching public property, so
        ''' renaming a property without updating its string here adds Nothing to the collection.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim infoCol As New PropertyInfoCollection()
            With GetType(DriveThruSpeedOfServiceReportLine)
                infoCol.Add(.GetProperty("DaySegment"))
                infoCol.Add(.GetProperty("DaySegmentID"))
                infoCol.Add(.GetProperty("FirstTitle"))
                infoCol.Add(.GetProperty("SecondTitle"))
                infoCol.Add(.GetProperty("Value"))
            End With
            Return infoCol
        End Function

        ''' <summary>
        ''' Gives exactly what PropertyInformation gives, as a separate new collection on each call.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region

    End Class
End Namespace
