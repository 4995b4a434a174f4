' Holds one sub-type record: two integer IDs, a long POS ID, a code, a description and a date
' added. It can be built from arguments, from the current row of an IDataReader, or from an
' IDictionary. The MinValue of each numeric type and MxConstants.DATETIME_NULL are the defaults
' passed when reading, and the same values are stored by Empty. Each setter changes its field only
' on a real difference, clears the cached Items dictionary and calls OnPropertyChanged.
' PropertyInformation lists the six properties that PettyCashSubTypeList.CreateReader passes on.
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain

Namespace Sales
    <Serializable()> _
    Public Class PettyCashSubType
        Inherits EntityBase

        Private _pettyCashSubTypeID As Integer
        Private _pettyCashTypeID As Integer
        Private _pollPOSID As Long
        Private _code As String
        Private _description As String
        Private _dateAdded As DateTime

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Takes every value as given, with no checks, and leaves _items Nothing so Items reflects
        ''' these values when first read.
        ''' </summary>
        Public Sub New(ByVal pettyCashSubTypeID As Integer, ByVal pettyCashTypeID As Integer, ByVal pollPOSID As Long, ByVal code As String, ByVal description As String, ByVal dateAdded As DateTime)
            _pettyCashSubTypeID = pettyCashSubTypeID
            _pettyCashTypeID = pettyCashTypeID
            _pollPOSID = pollPOSID
            _code = code
            _description = description
            _dateAdded = dateAdded
        End Sub

        ''' <summary>
        ''' Closes the reader once this single row is taken, so it is unsuitable inside a loop over
        ''' several rows.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Uses the row the reader is already on and never calls Read, so the caller must have
        ''' advanced it. PettyCashSubTypeList passes False here so it can go on reading.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            _pettyCashSubTypeID = TryGetValueFromReader(Of Integer)(reader, "PettyCashSubTypeID", Integer.MinValue)
            _pettyCashTypeID = TryGetValueFromReader(Of Integer)(reader, "PettyCashTypeID", Integer.MinValue)
            ' Long.MinValue is the default for a missing PollPOSID, the same marker Empty uses.
            _pollPOSID = TryGetValueFromReader(Of Long)(reader, "PollPOSID", Long.MinValue)
            ' Code and Description default to Nothing on this path but to String.Empty on the
            ' dictionary path and in Empty, so a missing column and a missing key give different
            ' values.
            _code = TryGetValueFromReader(Of String)(reader, "Code", Nothing)
            _description = TryGetValueFromReader(Of String)(reader, "Description", Nothing)
            ' MxConstants.DATETIME_NULL is the default date, the same value Empty stores in
            ' DateAdded.
            _dateAdded = TryGetValueFromReader(Of DateTime)(reader, "DateAdded", MxConstants.DATETIME_NULL)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Numeric and date defaults match the reader path, but Code and Description fall back to
        ''' String.Empty rather than Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _pettyCashSubTypeID = TryGetValueFromDictionary(Of Integer)(dictionary, "PettyCashSubTypeID", Integer.MinValue)
            _pettyCashTypeID = TryGetValueFromDictionary(Of Integer)(dictionary, "PettyCashTypeID", Integer.MinValue)
            _pollPOSID = TryGetValueFromDictionary(Of Long)(dictionary, "PollPOSID", Long.MinValue)
            _code = TryGetValueFromDictionary(Of String)(dictionary, "Code", String.Empty)
            _description = TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
            _dateAdded = TryGetValueFromDictionary(Of DateTime)(dictionary, "DateAdded", MxConstants.DATETIME_NULL)
        End Sub

        ''' <summary>
        ''' Lazily built view of the six fields; cleared to Nothing by any setter that changes a
        ''' value.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The IDs, POS ID and date are boxed when added, so the dictionary holds the
                ' values as they were when it was built. Because the same dictionary is returned
                ' until a setter clears it, any caller edits to it persist until then.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("PettyCashSubTypeID", _pettyCashSubTypeID)
                    _items.Add("PettyCashTypeID", _pettyCashTypeID)
                    _items.Add("PollPOSID", _pollPOSID)
                    _items.Add("Code", _code)
                    _items.Add("Description", _description)
                    _items.Add("DateAdded", _dateAdded)
                End If

                Return (_items)
            End Get
        End Property

        ''' <summary>
        ''' One instance shared by all callers, built on first request.
        ''' </summary>
        Private Shared _empty As PettyCashSubType
        Public Shared ReadOnly Property Empty() As PettyCashSubType
            Get
                If _empty Is Nothing Then
                    ' Each assignment goes through a setter. On a fresh instance every field here
                    ' differs from its starting value, so every one raises OnPropertyChanged.
                    ' Later changes to this shared object are seen by every caller of Empty.
                    Dim emptyInstance As New PettyCashSubType
                    With emptyInstance
                        .PettyCashSubTypeID = Integer.MinValue
                        .PettyCashTypeID = Integer.MinValue
                        .PollPOSID = Long.MinValue
                        .Code = String.Empty
                        .Description = String.Empty
                        .DateAdded = MxConstants.DATETIME_NULL
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        Public Overridable Property PettyCashSubTypeID() As Integer
            Get
                Return _pettyCashSubTypeID
            End Get
            Set(ByVal Value As Integer)
                ' Integer comparison, so setting the same ID again raises nothing and keeps the
                ' cache.
                If Not _pettyCashSubTypeID = Value Then
                    _pettyCashSubTypeID = Value
                    _items = Nothing
                    OnPropertyChanged("PettyCashSubTypeID")
                End If
            End Set
        End Property

        Public Overridable Property PettyCashTypeID() As Integer
            Get
                Return _pettyCashTypeID
            End Get
            Set(ByVal Value As Integer)
                If Not _pettyCashTypeID = Value Then
                    _pettyCashTypeID = Value
                    _items = Nothing
                    OnPropertyChanged("PettyCashTypeID")
                End If
            End Set
        End Property

        Public Overridable Property PollPOSID() As Long
            Get
                Return _pollPOSID
            End Get
            Set(ByVal Value As Long)
                ' Same value test for the Long POS ID; only a different number clears _items.
                If Not _pollPOSID = Value Then
                    _pollPOSID = Value
                    _items = Nothing
                    OnPropertyChanged("PollPOSID")
                End If
            End Set
        End Property

        Public Overridable Property Code() As String
            Get
                Return _code
            End Get
            Set(ByVal Value As String)
                ' Null-safe three-clause change test with an ordinal, case-sensitive Equals. For
                ' example, "ab" to "AB" is a change, and Nothing to String.Empty is also a change.
                If (_code Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _code.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _code Is Nothing) Then
                    _code = Value
                    _items = Nothing
                    OnPropertyChanged("Code")
                End If
            End Set
        End Property

        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal Value As String)
                If (_description Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _description.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _description Is Nothing) Then
                    _description = Value
                    _items = Nothing
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property

        Public Overridable Property DateAdded() As DateTime
            Get
                Return _dateAdded
            End Get
            Set(ByVal Value As DateTime)
                ' DateTime equality compares ticks only, so a date with the same ticks but a
                ' different Kind counts as unchanged and raises nothing.
                If Not _dateAdded = Value Then
                    _dateAdded = Value
                    _items = Nothing
                    OnPropertyChanged("DateAdded")
                End If
            End Set
        End Property

#Region "Add Propertyinformation"

        ''' <summary>
        ''' Returns a new collection each call, with the six properties in the order written. If a
        ''' property is renamed without updating its string, Type.GetProperty returns Nothing and
        ''' that Nothing is added.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim infoCol As New PropertyInfoCollection()
            With GetType(PettyCashSubType)
                infoCol.Add(.GetProperty("PettyCashSubTypeID"))
                infoCol.Add(.GetProperty("PettyCashTypeID"))
                infoCol.Add(.GetProperty("PollPOSID"))
                infoCol.Add(.GetProperty("Code"))
                infoCol.Add(.GetProperty("Description"))
                infoCol.Add(.GetProperty("DateAdded"))
            End With
            Return infoCol
        End Function

        ''' <summary>
        ''' Same content as PropertyInformation, built fresh on each call.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region
    End Class
End Namespace
