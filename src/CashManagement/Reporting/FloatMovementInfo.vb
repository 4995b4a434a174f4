' Holds one report line made of an amount, a message split into parts, a time and several integer
' and colour display flags, and fills it from constructor arguments, a data reader row or a
' dictionary. Every property setter compares the old and new values. Only on a real change does it
' store the value, drop the cached Items dictionary and raise a change notification, so Items is
' rebuilt from the current fields on its next read. Validate turns MessageDate into a short time
' string kept in msg, which Message appends after the amount, text and name, so Validate must run
' before Message for the time to appear. The shared Empty instance and PropertyInformation cover
' the same thirteen properties in the same order as Items.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data.DataHelper
Imports RENVATEC.Utilities

Namespace CashManagement.Reporting
    ''' <summary>
    ''' Because the class is Serializable, binary serialization carries its fields, including msg
    ''' and the cached _items dictionary; the XmlIgnore on Items only keeps that property out of XML
    ''' output.
    ''' </summary>
    <Serializable()> Public Class OpeningCount
        Inherits EntityBase
        ''' <summary>
        ''' Set only by Validate. It is not part of Items or PropertyInformation, and changing
        ''' MessageDate does not clear it, so it keeps the last Validate result until Validate runs
        ''' again.
        ''' </summary>
        Public msg As String = String.Empty
        Public ReadOnly Property Message() As String
            Get
                ' Joins the four parts with single spaces, and a part that is Nothing formats as
                ' empty text, so its spaces remain. For example, amount "50.00", text "float",
                ' name Nothing and msg "9:05" give "50.00 float  9:05" with a double space.
                Return [String].Format("{0} {1} {2} {3}", MessageAmount, MessageText, MessageName, msg)
            End Get
        End Property
        Public Sub Validate()
            ' The "H:mm" pattern gives 24-hour time with no leading zero on the hour, so 09:05
            ' becomes "9:05" and 14:30 stays "14:30". Only a MessageDate exactly equal to
            ' MxConstants.DATE_NULL produces an empty string.
            msg = If(MessageDate = MxConstants.DATE_NULL, [String].Empty, MessageDate.ToString("H:mm"))
        End Sub

#Region " Import Code [ NO MANUAL CHANGES!!! ] "

        ' BEGIN Code Generated from Template "BusinessObjects"
#Region " Fields "

        ''' <summary>
        ''' Hides the backing field from debugger variable windows so only the property is shown;
        ''' the same attribute is used on every field below.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _orderBy As Int32
        Overridable Property OrderBy() As Int32
            Get
                Return _orderBy
            End Get
            Set(ByVal value As Int32)
                ' For a value type, CObj boxes the value, so it is never Nothing and only the
                ' Equals test decides. Setting OrderBy from 3 to 3 makes Equals true and the whole
                ' test false, so nothing happens; setting it to 4 stores it and notifies.
                If CObj(_orderBy) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    (Not CObj(value) Is Nothing AndAlso Not _orderBy.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_orderBy) Is Nothing) Then
                    _orderBy = value
                    ' Clearing the cache keeps Items in step with the fields; without this step
                    ' Items would go on returning the values from before the change.
                    [_items] = Nothing
                    ' The notification goes out only after the field holds the new value, so a
                    ' handler that reads OrderBy sees the new number. Assigning 7 twice raises one
                    ' notification.
                    OnPropertyChanged("OrderBy")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _entityID As Int64
        Overridable Property EntityID() As Int64
            Get
                Return _entityID
            End Get
            Set(ByVal value As Int64)
                ' Int64.Equals compares by value, so only a different number passes this test and
                ' reaches the cache reset.
                If CObj(_entityID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    (Not CObj(value) Is Nothing AndAlso Not _entityID.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing) Then
                    _entityID = value
                    [_items] = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _normalBalance As String
        Overridable Property NormalBalance() As String
            Get
                Return _normalBalance
            End Get
            Set(ByVal value As String)
                ' The clause order avoids calling Equals on Nothing. Old Nothing with new "A" is
                ' caught by the first clause, old "A" with new Nothing by the third, and Nothing
                ' to Nothing passes no clause.
                If _normalBalance Is Nothing AndAlso Not value Is Nothing OrElse _
                    (Not value Is Nothing AndAlso Not _normalBalance.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _normalBalance Is Nothing) Then
                    _normalBalance = value
                    [_items] = Nothing
                    OnPropertyChanged("NormalBalance")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _totalDescription As String
        Overridable Property TotalDescription() As String
            Get
                Return _totalDescription
            End Get
            Set(ByVal value As String)
                ' String.Equals is ordinal and case-sensitive, so changing "Total" to "TOTAL"
                ' counts as a change and raises a notification.
                If _totalDescription Is Nothing AndAlso Not value Is Nothing OrElse _
                    (Not value Is Nothing AndAlso Not _totalDescription.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _totalDescription Is Nothing) Then
                    _totalDescription = value
                    [_items] = Nothing
                    OnPropertyChanged("TotalDescription")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _amount As Decimal
        Overridable Property Amount() As Decimal
            Get
                Return _amount
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value and ignores scale, so changing 1.0 to 1.00
                ' is not a change and the stored scale stays as it was.
                If CObj(_amount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    (Not CObj(value) Is Nothing AndAlso Not _amount.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_amount) Is Nothing) Then
                    _amount = value
                    [_items] = Nothing
                    OnPropertyChanged("Amount")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _messageAmount As String
        Overridable Property MessageAmount() As String
            Get
                Return _messageAmount
            End Get
            Set(ByVal value As String)
                ' Changing between Nothing and String.Empty counts as a change, because the first
                ' or third clause fires when exactly one side is Nothing.
                If _messageAmount Is Nothing AndAlso Not value Is Nothing OrElse _
                    (Not value Is Nothing AndAlso Not _messageAmount.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _messageAmount Is Nothing) Then
                    _messageAmount = value
                    [_items] = Nothing
                    OnPropertyChanged("MessageAmount")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _messageText As String
        Overridable Property MessageText() As String
            Get
                Return _messageText
            End Get
            Set(ByVal value As String)
                If _messageText Is Nothing AndAlso Not value Is Nothing OrElse _
                    (Not value Is Nothing AndAlso Not _messageText.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _messageText Is Nothing) Then
                    _messageText = value
                    [_items] = Nothing
                    OnPropertyChanged("MessageText")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _messageName As String
        Overridable Property MessageName() As String
            Get
                Return _messageName
            End Get
            Set(ByVal value As String)
                If _messageName Is Nothing AndAlso Not value Is Nothing OrElse _
                    (Not value Is Nothing AndAlso Not _messageName.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _messageName Is Nothing) Then
                    _messageName = value
                    [_items] = Nothing
                    OnPropertyChanged("MessageName")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _messageDate As DateTime
        Overridable Property MessageDate() As DateTime
            Get
                Return _messageDate
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks only, so a value that differs only in Kind is
                ' treated as unchanged and is not stored.
                If CObj(_messageDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    (Not CObj(value) Is Nothing AndAlso Not _messageDate.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_messageDate) Is Nothing) Then
                    _messageDate = value
                    [_items] = Nothing
                    OnPropertyChanged("MessageDate")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _showLine As Int32
        Overridable Property ShowLine() As Int32
            Get
                Return _showLine
            End Get
            Set(ByVal value As Int32)
                ' This property, DontRepeat and ShowOpenCashierMsg follow the same Int32 rule,
                ' where only a different number triggers the store, cache reset and notification.
                If CObj(_showLine) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    (Not CObj(value) Is Nothing AndAlso Not _showLine.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_showLine) Is Nothing) Then
                    _showLine = value
                    [_items] = Nothing
                    OnPropertyChanged("ShowLine")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _backgroundColour As String
        Overridable Property BackgroundColour() As String
            Get
                Return _backgroundColour
            End Get
            Set(ByVal value As String)
                If _backgroundColour Is Nothing AndAlso Not value Is Nothing OrElse _
                    (Not value Is Nothing AndAlso Not _backgroundColour.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _backgroundColour Is Nothing) Then
                    _backgroundColour = value
                    [_items] = Nothing
                    OnPropertyChanged("BackgroundColour")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _dontRepeat As Int32
        Overridable Property DontRepeat() As Int32
            Get
                Return _dontRepeat
            End Get
            Set(ByVal value As Int32)
                If CObj(_dontRepeat) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    (Not CObj(value) Is Nothing AndAlso Not _dontRepeat.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_dontRepeat) Is Nothing) Then
                    _dontRepeat = value
                    [_items] = Nothing
                    OnPropertyChanged("DontRepeat")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _showOpenCashierMsg As Int32
        Overridable Property ShowOpenCashierMsg() As Int32
            Get
                Return _showOpenCashierMsg
            End Get
            Set(ByVal value As Int32)
                If CObj(_showOpenCashierMsg) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    (Not CObj(value) Is Nothing AndAlso Not _showOpenCashierMsg.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_showOpenCashierMsg) Is Nothing) Then
                    _showOpenCashierMsg = value
                    [_items] = Nothing
                    OnPropertyChanged("ShowOpenCashierMsg")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Lazily built snapshot of the thirteen property values. It is Nothing until Items is read
        ''' and is set back to Nothing by every setter that changes a value.
        ''' </summary>
        Private [_items] As Dictionary(Of String, Object)

#End Region

#Region " Constructors "

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the fields directly, bypassing the setters, so building an instance raises no
        ''' change notifications and leaves _items Nothing.
        ''' </summary>
        Public Sub New(ByVal orderBy As Int32, ByVal entityID As Int64, ByVal normalBalance As String, ByVal totalDescription As String, ByVal amount As Decimal, ByVal messageAmount As String, ByVal messageText As String, ByVal messageName As String, ByVal messageDate As DateTime, ByVal showLine As Int32, ByVal backgroundColour As String, ByVal dontRepeat As Int32, ByVal showOpenCashierMsg As Int32)
            _orderBy = orderBy
            _entityID = entityID
            _normalBalance = normalBalance
            _totalDescription = totalDescription
            _amount = amount
            _messageAmount = messageAmount
            _messageText = messageText
            _messageName = messageName
            _messageDate = messageDate
            _showLine = showLine
            _backgroundColour = backgroundColour
            _dontRepeat = dontRepeat
            _showOpenCashierMsg = showOpenCashierMsg
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after this single row, so this overload suits a result expected to
            ' hold one row.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Never calls Read, so the reader must already sit on the wanted row. Each third argument
        ''' is the fallback handed to TryGetValueFromReader: Nothing for strings and MinValue or
        ''' MxConstants.DATETIME_NULL for the others.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _orderBy = TryGetValueFromReader(reader, "OrderBy", Int32.MinValue)
            _entityID = TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
            _normalBalance = TryGetValueFromReader(reader, "NormalBalance", CType(Nothing, String))
            _totalDescription = TryGetValueFromReader(reader, "TotalDescription", CType(Nothing, String))
            _amount = TryGetValueFromReader(reader, "Amount", Decimal.MinValue)
            _messageAmount = TryGetValueFromReader(reader, "MessageAmount", CType(Nothing, String))
            _messageText = TryGetValueFromReader(reader, "MessageText", CType(Nothing, String))
            _messageName = TryGetValueFromReader(reader, "MessageName", CType(Nothing, String))
            _messageDate = TryGetValueFromReader(reader, "MessageDate", MxConstants.DATETIME_NULL)
            _showLine = TryGetValueFromReader(reader, "ShowLine", Int32.MinValue)
            _backgroundColour = TryGetValueFromReader(reader, "BackgroundColour", CType(Nothing, String))
            _dontRepeat = TryGetValueFromReader(reader, "DontRepeat", Int32.MinValue)
            _showOpenCashierMsg = TryGetValueFromReader(reader, "ShowOpenCashierMsg", Int32.MinValue)
            ' Pass False when building one instance per row in a loop; True closes the reader and
            ' ends further reads.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Unlike the reader constructor, string fallbacks here are String.Empty, not Nothing, so
        ''' an absent text key yields empty text on this path but Nothing on the reader path.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _orderBy = TryGetValueFromDictionary(dictionary, "OrderBy", Int32.MinValue)
            _entityID = TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
            _normalBalance = TryGetValueFromDictionary(dictionary, "NormalBalance", String.Empty)
            _totalDescription = TryGetValueFromDictionary(dictionary, "TotalDescription", String.Empty)
            _amount = TryGetValueFromDictionary(dictionary, "Amount", Decimal.MinValue)
            _messageAmount = TryGetValueFromDictionary(dictionary, "MessageAmount", String.Empty)
            _messageText = TryGetValueFromDictionary(dictionary, "MessageText", String.Empty)
            _messageName = TryGetValueFromDictionary(dictionary, "MessageName", String.Empty)
            _messageDate = TryGetValueFromDictionary(dictionary, "MessageDate", MxConstants.DATETIME_NULL)
            _showLine = TryGetValueFromDictionary(dictionary, "ShowLine", Int32.MinValue)
            _backgroundColour = TryGetValueFromDictionary(dictionary, "BackgroundColour", String.Empty)
            _dontRepeat = TryGetValueFromDictionary(dictionary, "DontRepeat", Int32.MinValue)
            _showOpenCashierMsg = TryGetValueFromDictionary(dictionary, "ShowOpenCashierMsg", Int32.MinValue)
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Overrides the EntityBase member with a name-to-value map whose keys match the property
        ''' names and PropertyInformation order; msg is not included.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The map is built only on the first read after a change, so repeated reads return
                ' the same object without copying fields again.
                If [_items] Is Nothing Then
                    [_items] = New Dictionary(Of String, Object)
                    [_items].Add("OrderBy", _orderBy)
                    [_items].Add("EntityID", _entityID)
                    [_items].Add("NormalBalance", _normalBalance)
                    [_items].Add("TotalDescription", _totalDescription)
                    [_items].Add("Amount", _amount)
                    [_items].Add("MessageAmount", _messageAmount)
                    [_items].Add("MessageText", _messageText)
                    [_items].Add("MessageName", _messageName)
                    [_items].Add("MessageDate", _messageDate)
                    [_items].Add("ShowLine", _showLine)
                    [_items].Add("BackgroundColour", _backgroundColour)
                    [_items].Add("DontRepeat", _dontRepeat)
                    [_items].Add("ShowOpenCashierMsg", _showOpenCashierMsg)
                End If
                ' Callers get the cached instance itself. Edits they make to it show on later
                ' reads until a setter clears the cache, and they never flow back into the fields.
                Return [_items]
            End Get
        End Property

#End Region
        ' END Code Generated from Template "BusinessObjects"


#Region " Shared "

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As OpeningCount

        ''' <summary>
        ''' One shared instance holding sentinel values: MinValue for numbers, String.Empty for text
        ''' and MxConstants.DATETIME_NULL for the date. Changing a property on it changes it for
        ''' every caller that uses Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As OpeningCount
            Get
                If _empty Is Nothing Then
                    ' Filled through the setters rather than a constructor, so each value that
                    ' differs from the field default raises a notification on this new object. For
                    ' example, Amount moves from 0 to Decimal.MinValue.
                    Dim emptyInstance As New OpeningCount()
                    With emptyInstance
                        .OrderBy = Int32.MinValue
                        .EntityID = Int64.MinValue
                        .NormalBalance = String.Empty
                        .TotalDescription = String.Empty
                        .Amount = Decimal.MinValue
                        .MessageAmount = String.Empty
                        .MessageText = String.Empty
                        .MessageName = String.Empty
                        .MessageDate = MxConstants.DATETIME_NULL
                        .ShowLine = Int32.MinValue
                        .BackgroundColour = String.Empty
                        .DontRepeat = Int32.MinValue
                        .ShowOpenCashierMsg = Int32.MinValue
                    End With
                    ' Stored only after all thirteen values are set, so later reads reuse this
                    ' object instead of building another.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Looks up each public property by name through reflection in the same order as Items.
        ''' GetProperty returns Nothing for a name with no matching property, so renaming a property
        ''' also requires renaming its string here.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

            Dim pic As New PropertyInfoCollection()

            With GetType(OpeningCount)
                pic.Add(.GetProperty("OrderBy"))
                pic.Add(.GetProperty("EntityID"))
                pic.Add(.GetProperty("NormalBalance"))
                pic.Add(.GetProperty("TotalDescription"))
                pic.Add(.GetProperty("Amount"))
                pic.Add(.GetProperty("MessageAmount"))
                pic.Add(.GetProperty("MessageText"))
                pic.Add(.GetProperty("MessageName"))
                pic.Add(.GetProperty("MessageDate"))
                pic.Add(.GetProperty("ShowLine"))
                pic.Add(.GetProperty("BackgroundColour"))
                pic.Add(.GetProperty("DontRepeat"))
                pic.Add(.GetProperty("ShowOpenCashierMsg"))
            End With

            Return pic
        End Function

        ''' <summary>
        ''' Returns the same list as PropertyInformation, so the reader mapping and the general
        ''' property list always match.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

#End Region

    End Class
End Namespace
