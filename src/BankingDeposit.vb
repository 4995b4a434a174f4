' Holds one banking-deposit record as a set of properties, each backed by a private field, and can
' be filled from explicit values, from the current row of a data reader, from a dictionary, or
' from another instance. Every property setter compares the incoming value with its field and acts
' only on a real change: it stores the value, drops the cached Items dictionary and raises a
' change notification through the base class. Items rebuilds a name-to-value dictionary from the
' fields when first read after a change. Empty hands out one shared instance holding the class's
' fallback values, and PropertyInformation lists the same properties by reflection in the same
' order. Every constructor except the copy constructor writes fields directly, so those
' constructors raise no notifications.
Imports RENVATEC.Utilities

''' <summary>
''' Binary serialization covers every instance field, including the cached _items dictionary; the
''' Shared _empty field belongs to the type, not to an instance, so it is not written.
''' </summary>
<Global.System.SerializableAttribute()> _
Public Class BankingDeposit
    Inherits Brinofen.Common.Domain.ValidatableEntityBase

#Region "Member Variables"

    ''' <summary>
    ''' DebuggerBrowsable Never hides the backing field from debugger variable windows, so only the
    ''' public property of the same name shows there; the attribute applies only to the one field
    ''' declared on the next line, which is why it is repeated before each field.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bankingDepositID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bankingID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _collected As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _amountCollected As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _variance As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _amountDeposit As Decimal = Decimal.Zero
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _autoBillAmount As Decimal = Decimal.Zero
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _manualCashAmount As Decimal = Decimal.Zero
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _manualCheckAmount As Decimal = Decimal.Zero
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _amountExpected As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _hOConfirmedByUserID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bagNo As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lost As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _receiptNo As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateAuthorised As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _excludeFromBanking As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _hOWitnessedByUserID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _depositManagerID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _depositWitnessID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _depositManager As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _depositWitnessName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dispatched As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dispatchLost As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _createDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _alternateBagNo As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _achAmount As Decimal = Decimal.Zero
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As BankingDeposit
    ''' <summary>
    ''' Lazily built name-to-value snapshot returned by Items. Each setter sets it to Nothing when
    ''' its value changes, and Items rebuilds it on the next read. Constructors assign fields
    ''' directly and leave it Nothing, so the first read still reflects what they stored.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

    ''' <summary>
    ''' Primary Key
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    Public Overridable Property BankingDepositID() As Long
        Get
            Return _bankingDepositID
        End Get
        Set(ByVal value As Long)
            ' For a Long, CObj boxes the value and a box is never Nothing, so every Is Nothing
            ' test here is False and the condition reduces to Not _bankingDepositID.Equals(value).
            ' Setting 42 when the field already holds 42 does nothing and raises no event; setting
            ' 43 stores it, clears _items and notifies. Every value-type property below uses the
            ' same pattern and reduces the same way.
            If CObj(_bankingDepositID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _bankingDepositID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_bankingDepositID) Is Nothing) Then
                _bankingDepositID = value
                ' _items is cleared before the event is raised, so while a handler runs, Items
                ' returns the new values.
                _items = Nothing
                ' The string passed is the property's own name, and the same spelling is the key
                ' Items uses and the name PropertyInformation looks up, so a rename has to change
                ' all three.
                Me.OnPropertyChanged("BankingDepositID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign Key
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    Public Overridable Property BankingID() As Long
        Get
            Return _bankingID
        End Get
        Set(ByVal value As Long)
            If CObj(_bankingID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _bankingID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_bankingID) Is Nothing) Then
                _bankingID = value
                ' Without this step Items would keep returning the old BankingID after the change,
                ' since the cached dictionary is rebuilt only when it is Nothing.
                _items = Nothing
                Me.OnPropertyChanged("BankingID")
            End If
        End Set
    End Property

    Public Overridable Property Collected() As Boolean
        Get
            Return _collected
        End Get
        Set(ByVal value As Boolean)
            If CObj(_collected) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _collected.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_collected) Is Nothing) Then
                ' Collected is stored on its own; setting it does not touch AmountCollected, and
                ' setting AmountCollected does not set this flag.
                _collected = value
                _items = Nothing
                Me.OnPropertyChanged("Collected")
            End If
        End Set
    End Property

    Public Overridable Property AmountCollected() As Decimal
        Get
            Return _amountCollected
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale, so changing 10.0 to 10.00
            ' counts as no change: no event fires, and the field keeps the 10.0 it already held.
            If CObj(_amountCollected) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _amountCollected.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_amountCollected) Is Nothing) Then
                _amountCollected = value
                _items = Nothing
                Me.OnPropertyChanged("AmountCollected")
            End If
        End Set
    End Property

    Public Overridable Property Variance() As Decimal
        Get
            Return _variance
        End Get
        Set(ByVal value As Decimal)
            ' Variance is stored as given; nothing in this class derives it from AmountCollected
            ' or AmountExpected, so changing either of those leaves Variance as it was.
            If CObj(_variance) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _variance.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_variance) Is Nothing) Then
                _variance = value
                _items = Nothing
                Me.OnPropertyChanged("Variance")
            End If
        End Set
    End Property

    Public Overridable Property AmountDeposit() As Decimal
        Get
            Return _amountDeposit
        End Get
        Set(ByVal value As Decimal)
            If CObj(_amountDeposit) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _amountDeposit.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_amountDeposit) Is Nothing) Then
                _amountDeposit = value
                _items = Nothing
                Me.OnPropertyChanged("AmountDeposit")
            End If
        End Set
    End Property

    Public Overridable Property AutoBillAmount() As Decimal
        Get
            Return _autoBillAmount
        End Get
        Set(ByVal value As Decimal)
            If CObj(_autoBillAmount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _autoBillAmount.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_autoBillAmount) Is Nothing) Then
                _autoBillAmount = value
                _items = Nothing
                Me.OnPropertyChanged("AutoBillAmount")
            End If
        End Set
    End Property

    Public Overridable Property ManualCashAmount() As Decimal
        Get
            Return _manualCashAmount
        End Get
        Set(ByVal value As Decimal)
            If CObj(_manualCashAmount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _manualCashAmount.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_manualCashAmount) Is Nothing) Then
                _manualCashAmount = value
                _items = Nothing
                ' Only this property's name is announced. TotalManualAmount, which sums this field
                ' with ManualCheckAmount, gets no notification of its own even though its value
                ' changes with every change here.
                Me.OnPropertyChanged("ManualCashAmount")
            End If
        End Set
    End Property

    Public Overridable Property ManualCheckAmount() As Decimal
        Get
            Return _manualCheckAmount
        End Get
        Set(ByVal value As Decimal)
            If CObj(_manualCheckAmount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _manualCheckAmount.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_manualCheckAmount) Is Nothing) Then
                _manualCheckAmount = value
                _items = Nothing
                Me.OnPropertyChanged("ManualCheckAmount")
            End If
        End Set
    End Property

    Public Overridable Property AmountExpected() As Decimal
        Get
            Return _amountExpected
        End Get
        Set(ByVal value As Decimal)
            If CObj(_amountExpected) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _amountExpected.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_amountExpected) Is Nothing) Then
                _amountExpected = value
                _items = Nothing
                Me.OnPropertyChanged("AmountExpected")
            End If
        End Set
    End Property

    Public Overridable Property TransactionDate() As Date
        Get
            Return _transactionDate
        End Get
        Set(ByVal value As Date)
            ' Date.Equals compares ticks only and ignores Kind, so assigning the same instant with
            ' a different Kind is treated as no change: the old Kind stays in the field and no
            ' event fires.
            If CObj(_transactionDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _transactionDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_transactionDate) Is Nothing) Then
                _transactionDate = value
                _items = Nothing
                Me.OnPropertyChanged("TransactionDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign Key
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    Public Overridable Property HOConfirmedByUserID() As Long
        Get
            Return _hOConfirmedByUserID
        End Get
        Set(ByVal value As Long)
            If CObj(_hOConfirmedByUserID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _hOConfirmedByUserID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_hOConfirmedByUserID) Is Nothing) Then
                _hOConfirmedByUserID = value
                _items = Nothing
                Me.OnPropertyChanged("HOConfirmedByUserID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign Key
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If CObj(_entityID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _entityID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing) Then
                _entityID = value
                _items = Nothing
                Me.OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property BagNo() As String
        Get
            Return _bagNo
        End Get
        Set(ByVal value As String)
            ' For strings the clauses cover three cases: Nothing to text, text to different text,
            ' and text to Nothing. When _bagNo is Nothing, the first clause short-circuits before
            ' _bagNo.Equals is reached, so the call is never made on Nothing. Both Nothing counts
            ' as no change. String.Equals is ordinal and case-sensitive, so "a1" to "A1" fires,
            ' and so does Nothing to String.Empty. ReceiptNo, DepositManager, DepositWitnessName
            ' and AlternateBagNo repeat this logic.
            If _bagNo Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _bagNo.Equals(value) OrElse value Is Nothing AndAlso Not _bagNo Is Nothing) Then
                _bagNo = value
                _items = Nothing
                Me.OnPropertyChanged("BagNo")
            End If
        End Set
    End Property

    Public Overridable Property Lost() As Boolean
        Get
            Return _lost
        End Get
        Set(ByVal value As Boolean)
            If CObj(_lost) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _lost.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_lost) Is Nothing) Then
                _lost = value
                _items = Nothing
                Me.OnPropertyChanged("Lost")
            End If
        End Set
    End Property

    Public Overridable Property ReceiptNo() As String
        Get
            Return _receiptNo
        End Get
        Set(ByVal value As String)
            If _receiptNo Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _receiptNo.Equals(value) OrElse value Is Nothing AndAlso Not _receiptNo Is Nothing) Then
                _receiptNo = value
                _items = Nothing
                Me.OnPropertyChanged("ReceiptNo")
            End If
        End Set
    End Property

    Public Overridable Property DateAuthorised() As Date
        Get
            Return _dateAuthorised
        End Get
        Set(ByVal value As Date)
            If CObj(_dateAuthorised) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _dateAuthorised.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_dateAuthorised) Is Nothing) Then
                _dateAuthorised = value
                _items = Nothing
                Me.OnPropertyChanged("DateAuthorised")
            End If
        End Set
    End Property

    Public Overridable Property ExcludeFromBanking() As Boolean
        Get
            Return _excludeFromBanking
        End Get
        Set(ByVal value As Boolean)
            If CObj(_excludeFromBanking) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _excludeFromBanking.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_excludeFromBanking) Is Nothing) Then
                _excludeFromBanking = value
                _items = Nothing
                Me.OnPropertyChanged("ExcludeFromBanking")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign Key
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    Public Overridable Property HOWitnessedByUserID() As Long
        Get
            Return _hOWitnessedByUserID
        End Get
        Set(ByVal value As Long)
            If CObj(_hOWitnessedByUserID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _hOWitnessedByUserID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_hOWitnessedByUserID) Is Nothing) Then
                _hOWitnessedByUserID = value
                _items = Nothing
                Me.OnPropertyChanged("HOWitnessedByUserID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign Key
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    Public Overridable Property DepositManagerID() As Long
        Get
            Return _depositManagerID
        End Get
        Set(ByVal value As Long)
            If CObj(_depositManagerID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _depositManagerID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_depositManagerID) Is Nothing) Then
                _depositManagerID = value
                _items = Nothing
                Me.OnPropertyChanged("DepositManagerID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Foreign Key
    ''' </summary>
    ''' <value>Long</value>
    ''' <returns>Long</returns>
    Public Overridable Property DepositWitnessID() As Long
        Get
            Return _depositWitnessID
        End Get
        Set(ByVal value As Long)
            If CObj(_depositWitnessID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _depositWitnessID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_depositWitnessID) Is Nothing) Then
                _depositWitnessID = value
                _items = Nothing
                Me.OnPropertyChanged("DepositWitnessID")
            End If
        End Set
    End Property

    Public Overridable Property DepositManager() As String
        Get
            Return _depositManager
        End Get
        Set(ByVal value As String)
            ' The manager's name text and DepositManagerID are separate fields; setting one never
            ' updates the other. The same holds for DepositWitnessName and DepositWitnessID.
            If _depositManager Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _depositManager.Equals(value) OrElse value Is Nothing AndAlso Not _depositManager Is Nothing) Then
                _depositManager = value
                _items = Nothing
                Me.OnPropertyChanged("DepositManager")
            End If
        End Set
    End Property

    Public Overridable Property DepositWitnessName() As String
        Get
            Return _depositWitnessName
        End Get
        Set(ByVal value As String)
            If _depositWitnessName Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _depositWitnessName.Equals(value) OrElse value Is Nothing AndAlso Not _depositWitnessName Is Nothing) Then
                _depositWitnessName = value
                _items = Nothing
                Me.OnPropertyChanged("DepositWitnessName")
            End If
        End Set
    End Property

    Public Overridable Property Dispatched() As Boolean
        Get
            Return _dispatched
        End Get
        Set(ByVal value As Boolean)
            If CObj(_dispatched) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _dispatched.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_dispatched) Is Nothing) Then
                _dispatched = value
                _items = Nothing
                Me.OnPropertyChanged("Dispatched")
            End If
        End Set
    End Property

    Public Overridable Property DispatchLost() As Boolean
        Get
            Return _dispatchLost
        End Get
        Set(ByVal value As Boolean)
            ' Lost, Dispatched and DispatchLost are independent flags; no code in this class keeps
            ' them consistent, so setting DispatchLost leaves Lost and Dispatched unchanged.
            If CObj(_dispatchLost) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _dispatchLost.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_dispatchLost) Is Nothing) Then
                _dispatchLost = value
                _items = Nothing
                Me.OnPropertyChanged("DispatchLost")
            End If
        End Set
    End Property

    Public Overridable Property CreateDate() As Date
        Get
            Return _createDate
        End Get
        Set(ByVal value As Date)
            ' Nothing here stamps CreateDate automatically. A plain new instance holds Date's
            ' default until a value is assigned, while the reader constructor, the dictionary
            ' constructor and Empty use MxConstants.DATETIME_NULL where no value is supplied.
            If CObj(_createDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _createDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_createDate) Is Nothing) Then
                _createDate = value
                _items = Nothing
                Me.OnPropertyChanged("CreateDate")
            End If
        End Set
    End Property

    Public Overridable Property AlternateBagNo() As String
        Get
            Return _alternateBagNo
        End Get
        Set(ByVal value As String)
            ' AlternateBagNo is kept apart from BagNo; nothing here copies one into the other or
            ' compares them.
            If _alternateBagNo Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _alternateBagNo.Equals(value) OrElse value Is Nothing AndAlso Not _alternateBagNo Is Nothing) Then
                _alternateBagNo = value
                _items = Nothing
                Me.OnPropertyChanged("AlternateBagNo")
            End If
        End Set
    End Property

    Public Overridable Property AchAmount() As Decimal
        Get
            Return _achAmount
        End Get
        Set(ByVal value As Decimal)
            ' AchAmount comes last in every per-property list: the full constructor, the reader
            ' and dictionary constructors, the copy constructor, Items, Empty and
            ' PropertyInformation. A new property has to be added to each of these lists, or it
            ' will be missing from whichever list was skipped.
            If CObj(_achAmount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _achAmount.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_achAmount) Is Nothing) Then
                _achAmount = value
                _items = Nothing
                Me.OnPropertyChanged("AchAmount")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at its initializer or type default: the Long IDs at 0, the dates at
    ''' Date's default, the strings at Nothing and every amount at zero. These differ from Empty, so
    ''' New BankingDeposit().BankingID is 0 while BankingDeposit.Empty.BankingID is Long.MinValue.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns each argument straight to its field, bypassing the setters, so no PropertyChanged
    ''' fires and _items stays Nothing until Items is first read. Parameters follow field order, and
    ''' seven Decimals sit next to each other from amountCollected to amountExpected, so two swapped
    ''' amounts still compile and are stored in the wrong fields.
    ''' </summary>
    Public Sub New( _
        ByVal bankingDepositID As Long, _
        ByVal bankingID As Long, _
        ByVal collected As Boolean, _
        ByVal amountCollected As Decimal, _
        ByVal variance As Decimal, _
        ByVal amountDeposit As Decimal, _
        ByVal autoBillAmount As Decimal, _
        ByVal manualCashAmount As Decimal, _
        ByVal manualCheckAmount As Decimal, _
        ByVal amountExpected As Decimal, _
        ByVal transactionDate As Date, _
        ByVal hOConfirmedByUserID As Long, _
        ByVal entityID As Long, _
        ByVal bagNo As String, _
        ByVal lost As Boolean, _
        ByVal receiptNo As String, _
        ByVal dateAuthorised As Date, _
        ByVal excludeFromBanking As Boolean, _
        ByVal hOWitnessedByUserID As Long, _
        ByVal depositManagerID As Long, _
        ByVal depositWitnessID As Long, _
        ByVal depositManager As String, _
        ByVal depositWitnessName As String, _
        ByVal dispatched As Boolean, _
        ByVal dispatchLost As Boolean, _
        ByVal createDate As Date, _
        ByVal alternateBagNo As String, _
        ByVal achAmount As Decimal)

        ' Chains to the parameterless constructor so base construction and the field initializers
        ' run once before the assignments below overwrite the fields.
        Me.New()

        _bankingDepositID = bankingDepositID
        _bankingID = bankingID
        _collected = collected
        _amountCollected = amountCollected
        _variance = variance
        _amountDeposit = amountDeposit
        _autoBillAmount = autoBillAmount
        _manualCashAmount = manualCashAmount
        _manualCheckAmount = manualCheckAmount
        _amountExpected = amountExpected
        _transactionDate = transactionDate
        _hOConfirmedByUserID = hOConfirmedByUserID
        _entityID = entityID
        _bagNo = bagNo
        _lost = lost
        _receiptNo = receiptNo
        _dateAuthorised = dateAuthorised
        _excludeFromBanking = excludeFromBanking
        _hOWitnessedByUserID = hOWitnessedByUserID
        _depositManagerID = depositManagerID
        _depositWitnessID = depositWitnessID
        _depositManager = depositManager
        _depositWitnessName = depositWitnessName
        _dispatched = dispatched
        _dispatchLost = dispatchLost
        _createDate = createDate
        _alternateBagNo = alternateBagNo
        _achAmount = achAmount

    End Sub

    ''' <summary>
    ''' Closes the reader once the row is read, which suits a reader returning a single record. To
    ''' build several instances while looping over rows, use the two-argument overload with False,
    ''' or the reader is closed after the first row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is positioned on. No Read call is made here, so the caller
    ''' must already have advanced the reader to a row. Columns are found by name, and each helper
    ''' call's third argument matches what Empty assigns to that property, except for the string
    ''' columns.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        Me.New()

        _bankingDepositID = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "BankingDepositID", Long.MinValue)
        _bankingID = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "BankingID", Long.MinValue)
        _collected = Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Collected", False)
        _amountCollected = Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AmountCollected", Decimal.MinValue)
        _variance = Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Variance", Decimal.MinValue)
        _amountDeposit = Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AmountDeposit", Decimal.Zero)
        _autoBillAmount = Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AutoBillAmount", Decimal.Zero)
        _manualCashAmount = Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ManualCashAmount", Decimal.Zero)
        _manualCheckAmount = Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ManualCheckAmount", Decimal.Zero)
        _amountExpected = Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AmountExpected", Decimal.MinValue)
        _transactionDate = Common.Data.DataHelper.TryGetValueFromReader(Of Date)(reader, "TransactionDate", MxConstants.DATETIME_NULL)
        _hOConfirmedByUserID = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "HOConfirmedByUserID", Long.MinValue)
        _entityID = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        ' String columns get Nothing as the third argument here, whereas the dictionary
        ' constructor and Empty use String.Empty, so a BagNo test against String.Empty can give
        ' different results depending on how the record was built.
        _bagNo = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "BagNo", Nothing)
        _lost = Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Lost", False)
        _receiptNo = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ReceiptNo", Nothing)
        _dateAuthorised = Common.Data.DataHelper.TryGetValueFromReader(Of Date)(reader, "DateAuthorised", MxConstants.DATETIME_NULL)
        _excludeFromBanking = Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ExcludeFromBanking", False)
        _hOWitnessedByUserID = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "HOWitnessedByUserID", Long.MinValue)
        _depositManagerID = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "DepositManagerID", Long.MinValue)
        _depositWitnessID = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "DepositWitnessID", Long.MinValue)
        _depositManager = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "DepositManager", Nothing)
        _depositWitnessName = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "DepositWitnessName", Nothing)
        _dispatched = Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Dispatched", False)
        _dispatchLost = Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "DispatchLost", False)
        _createDate = Common.Data.DataHelper.TryGetValueFromReader(Of Date)(reader, "CreateDate", MxConstants.DATETIME_NULL)
        _alternateBagNo = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "AlternateBagNo", Nothing)
        _achAmount = Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AchAmount", Decimal.Zero)

        ' The reader is closed only after every column has been read. With closeAfterRead False it
        ' stays open and remains the caller's to close.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same keys and third arguments as the reader constructor, except that string
    ''' properties get String.Empty. The dictionary is only read from; it is neither stored nor
    ''' changed.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        Me.New()

        _bankingDepositID = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "BankingDepositID", Long.MinValue)
        _bankingID = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "BankingID", Long.MinValue)
        _collected = Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Collected", False)
        _amountCollected = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountCollected", Decimal.MinValue)
        _variance = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Variance", Decimal.MinValue)
        _amountDeposit = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountDeposit", Decimal.Zero)
        _autoBillAmount = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AutoBillAmount", Decimal.Zero)
        _manualCashAmount = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ManualCashAmount", Decimal.Zero)
        _manualCheckAmount = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ManualCheckAmount", Decimal.Zero)
        _amountExpected = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountExpected", Decimal.MinValue)
        _transactionDate = Common.Data.DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
        _hOConfirmedByUserID = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "HOConfirmedByUserID", Long.MinValue)
        _entityID = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _bagNo = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BagNo", String.Empty)
        _lost = Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Lost", False)
        _receiptNo = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReceiptNo", String.Empty)
        _dateAuthorised = Common.Data.DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "DateAuthorised", MxConstants.DATETIME_NULL)
        _excludeFromBanking = Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ExcludeFromBanking", False)
        _hOWitnessedByUserID = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "HOWitnessedByUserID", Long.MinValue)
        _depositManagerID = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "DepositManagerID", Long.MinValue)
        _depositWitnessID = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "DepositWitnessID", Long.MinValue)
        _depositManager = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DepositManager", String.Empty)
        _depositWitnessName = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DepositWitnessName", String.Empty)
        _dispatched = Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Dispatched", False)
        _dispatchLost = Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DispatchLost", False)
        _createDate = Common.Data.DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "CreateDate", MxConstants.DATETIME_NULL)
        _alternateBagNo = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AlternateBagNo", String.Empty)
        _achAmount = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AchAmount", Decimal.Zero)

    End Sub

    ''' <summary>
    ''' Copies through the property setters rather than the fields. On the fresh instance, each
    ''' property whose source value differs from the starting default raises PropertyChanged and
    ''' clears _items, while one that equals the default stays silent: an AmountDeposit of zero, for
    ''' example, raises nothing. A source of Nothing fails with NullReferenceException on the first
    ''' property read.
    ''' </summary>
    Public Sub New(ByVal source As BankingDeposit)

        Me.New()

        'shallow copy here
        Me.BankingDepositID = source.BankingDepositID
        Me.BankingID = source.BankingID
        Me.Collected = source.Collected
        Me.AmountCollected = source.AmountCollected
        Me.Variance = source.Variance
        Me.AmountDeposit = source.AmountDeposit
        Me.AutoBillAmount = source.AutoBillAmount
        Me.ManualCashAmount = source.ManualCashAmount
        Me.ManualCheckAmount = source.ManualCheckAmount
        Me.AmountExpected = source.AmountExpected
        Me.TransactionDate = source.TransactionDate
        Me.HOConfirmedByUserID = source.HOConfirmedByUserID
        Me.EntityID = source.EntityID
        ' A source built by the reader constructor may hold Nothing here; the new instance's
        ' _bagNo is also Nothing, so that copy counts as no change and raises no event.
        Me.BagNo = source.BagNo
        Me.Lost = source.Lost
        Me.ReceiptNo = source.ReceiptNo
        Me.DateAuthorised = source.DateAuthorised
        Me.ExcludeFromBanking = source.ExcludeFromBanking
        Me.HOWitnessedByUserID = source.HOWitnessedByUserID
        Me.DepositManagerID = source.DepositManagerID
        Me.DepositWitnessID = source.DepositWitnessID
        Me.DepositManager = source.DepositManager
        Me.DepositWitnessName = source.DepositWitnessName
        Me.Dispatched = source.Dispatched
        Me.DispatchLost = source.DispatchLost
        Me.CreateDate = source.CreateDate
        Me.AlternateBagNo = source.AlternateBagNo
        Me.AchAmount = source.AchAmount

    End Sub

#End Region

#Region "Generated Methods"

    ''' <summary>
    ''' XmlIgnore keeps the derived dictionary out of XML serialization, so XML output carries the
    ''' individual properties and not this name-to-value view.
    ''' </summary>
    <Global.System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built only when absent. Example: read Items, change BagNo from "A" to "B", then read
            ' Items again. The setter cleared the cache, so the second read returns a new
            ' dictionary holding "B", while the first dictionary the caller kept still holds "A".
            If _items Is Nothing Then
                ' Value-type fields are boxed as they are added, so the dictionary holds the
                ' values as they were when it was built and does not follow later field changes.
                ' Each key is spelled exactly as in the setter's notification.
                _items = New Dictionary(Of String, Object)
                _items.Add("BankingDepositID", _bankingDepositID)
                _items.Add("BankingID", _bankingID)
                _items.Add("Collected", _collected)
                _items.Add("AmountCollected", _amountCollected)
                _items.Add("Variance", _variance)
                _items.Add("AmountDeposit", _amountDeposit)
                _items.Add("AutoBillAmount", _autoBillAmount)
                _items.Add("ManualCashAmount", _manualCashAmount)
                _items.Add("ManualCheckAmount", _manualCheckAmount)
                _items.Add("AmountExpected", _amountExpected)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("HOConfirmedByUserID", _hOConfirmedByUserID)
                _items.Add("EntityID", _entityID)
                _items.Add("BagNo", _bagNo)
                _items.Add("Lost", _lost)
                _items.Add("ReceiptNo", _receiptNo)
                _items.Add("DateAuthorised", _dateAuthorised)
                _items.Add("ExcludeFromBanking", _excludeFromBanking)
                _items.Add("HOWitnessedByUserID", _hOWitnessedByUserID)
                _items.Add("DepositManagerID", _depositManagerID)
                _items.Add("DepositWitnessID", _depositWitnessID)
                _items.Add("DepositManager", _depositManager)
                _items.Add("DepositWitnessName", _depositWitnessName)
                _items.Add("Dispatched", _dispatched)
                _items.Add("DispatchLost", _dispatchLost)
                _items.Add("CreateDate", _createDate)
                _items.Add("AlternateBagNo", _alternateBagNo)
                _items.Add("AchAmount", _achAmount)
            End If
            ' Returns the cached dictionary itself, not a copy, so a caller that adds or edits
            ' entries changes what later callers receive until a setter clears the cache.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Creates one shared instance on the first read and returns that same object afterwards. The
    ''' values are assigned through the setters, so the new instance raises change notifications on
    ''' itself while being filled, for example when BagNo goes from Nothing to String.Empty. Its
    ''' setters remain usable, so assigning to a property of Empty changes it for every later
    ''' caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As BankingDeposit
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New BankingDeposit()
                With emptyInstance
                    .BankingDepositID = Long.MinValue
                    .BankingID = Long.MinValue
                    .Collected = False
                    .AmountCollected = Decimal.MinValue
                    .Variance = Decimal.MinValue
                    .AmountDeposit = Decimal.Zero
                    .AutoBillAmount = Decimal.Zero
                    .ManualCashAmount = Decimal.Zero
                    .ManualCheckAmount = Decimal.Zero
                    .AmountExpected = Decimal.MinValue
                    .TransactionDate = MxConstants.DATETIME_NULL
                    .HOConfirmedByUserID = Long.MinValue
                    .EntityID = Long.MinValue
                    ' Strings get String.Empty here, the same as in the dictionary constructor,
                    ' whereas the reader constructor yields Nothing for the same columns.
                    .BagNo = String.Empty
                    .Lost = False
                    .ReceiptNo = String.Empty
                    .DateAuthorised = MxConstants.DATETIME_NULL
                    .ExcludeFromBanking = False
                    .HOWitnessedByUserID = Long.MinValue
                    .DepositManagerID = Long.MinValue
                    .DepositWitnessID = Long.MinValue
                    .DepositManager = String.Empty
                    .DepositWitnessName = String.Empty
                    .Dispatched = False
                    .DispatchLost = False
                    .CreateDate = MxConstants.DATETIME_NULL
                    .AlternateBagNo = String.Empty
                    .AchAmount = Decimal.Zero
                End With
                ' _empty is assigned only after every property has been set, so the instance is
                ' fully filled before later reads can reach it through the field.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call, looking up each property by its name string in the
    ''' same order Items uses. Type.GetProperty returns Nothing for a name it cannot find, so a
    ''' renamed property whose string is not updated here passes Nothing to Add instead of failing
    ''' at compile time. TotalManualAmount is not listed, so it is absent here and from Items.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

        Dim result As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim type As Type = GetType(BankingDeposit)
        result.Add(type.GetProperty("BankingDepositID"))
        result.Add(type.GetProperty("BankingID"))
        result.Add(type.GetProperty("Collected"))
        result.Add(type.GetProperty("AmountCollected"))
        result.Add(type.GetProperty("Variance"))
        result.Add(type.GetProperty("AmountDeposit"))
        result.Add(type.GetProperty("AutoBillAmount"))
        result.Add(type.GetProperty("ManualCashAmount"))
        result.Add(type.GetProperty("ManualCheckAmount"))
        result.Add(type.GetProperty("AmountExpected"))
        result.Add(type.GetProperty("TransactionDate"))
        result.Add(type.GetProperty("HOConfirmedByUserID"))
        result.Add(type.GetProperty("EntityID"))
        result.Add(type.GetProperty("BagNo"))
        result.Add(type.GetProperty("Lost"))
        result.Add(type.GetProperty("ReceiptNo"))
        result.Add(type.GetProperty("DateAuthorised"))
        result.Add(type.GetProperty("ExcludeFromBanking"))
        result.Add(type.GetProperty("HOWitnessedByUserID"))
        result.Add(type.GetProperty("DepositManagerID"))
        result.Add(type.GetProperty("DepositWitnessID"))
        result.Add(type.GetProperty("DepositManager"))
        result.Add(type.GetProperty("DepositWitnessName"))
        result.Add(type.GetProperty("Dispatched"))
        result.Add(type.GetProperty("DispatchLost"))
        result.Add(type.GetProperty("CreateDate"))
        result.Add(type.GetProperty("AlternateBagNo"))
        result.Add(type.GetProperty("AchAmount"))

        Return result

    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so both return equal lists built fresh on each call, and a
    ''' change to the list there changes this one too.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        'Will use the same as the PropertyInformation. Implement if you need different
        Return BankingDeposit.PropertyInformation()
    End Function

#End Region

#Region "Extended Properties"

    ''' <summary>
    ''' Computed on every read from the two manual amounts and kept in no field: ManualCashAmount
    ''' 120.50 plus ManualCheckAmount 79.50 gives 200.00. Both start at zero, so a new instance
    ''' returns 0. AutoBillAmount and AchAmount are not part of the sum, and Decimal addition throws
    ''' OverflowException if the total goes beyond Decimal's range.
    ''' </summary>
    Public ReadOnly Property TotalManualAmount() As Decimal
        Get
            Return ManualCashAmount + ManualCheckAmount
        End Get
    End Property

#End Region

End Class
