' Holds one fee record tied to an entity as a serializable data object with twenty-five private
' fields, each exposed through an overridable property. Instances are filled from explicit values,
' an IDataReader row, a name-keyed dictionary or another EntityFee; fields that cannot be read
' fall back to sentinels such as Long.MinValue. Every property setter that sees a real change
' stores the value, drops the cached Items dictionary and raises OnPropertyChanged. Items later
' rebuilds that dictionary from the fields. The shared Empty instance and the PropertyInformation
' list use the same twenty-five names in the same order.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' The runtime serializer copies private fields, so every backing field here is carried along,
''' including the cached _items dictionary.
''' </summary>
<Serializable()> _
Public Class EntityFee
    Inherits EntityBase
#Region "Fields"

    ''' <summary>
    ''' DebuggerBrowsable Never hides these backing fields in debugger variable windows, so only the
    ''' matching properties are shown there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityFeeId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fee As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeTitle As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accountsLinkID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeTypeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeType As String
    ''' <summary>
    ''' Unlike the other identifiers this one is an Integer, so its "missing" sentinel is
    ''' Integer.MinValue rather than Long.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeApplyObjectID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeApplyObjectName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accountingExportable As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bankingExportable As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bankAccount As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isInConcession As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _currentFee As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeTypeActual As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _feeApplyObjectFormula As String
    ''' <summary>
    ''' A missing date is represented by MxConstants.DATETIME_NULL in the reader and dictionary
    ''' constructors and in Empty, not by Nothing.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _date As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isFeeTaxable As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tax As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _concEntityFeeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _concStartDate As Date
    ''' <summary>
    ''' A Short, so its missing-value sentinel is Short.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxCode As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _active As Boolean
#End Region
#Region "Shared Fields"
    ''' <summary>
    ''' Built once on the first read of Empty and then handed to every caller. All callers share
    ''' this one object, so changing it through its setters changes it for everyone.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As EntityFee
#End Region

    Public ReadOnly Property IsCurrency() As Boolean
        Get
            ' True exactly when FeeTypeID equals 2. A sentinel Long.MinValue, or the default 0
            ' from the parameterless constructor, both give False.
            Return FeeTypeID = 2L
        End Get
    End Property

    Public ReadOnly Property FeeTitleFull() As String
        Get
            ' Converts the numeric type id to the enum so that its description can be looked up
            ' and the Percentage case can be detected.
            Dim feeTypeValue As FeeEntity.FeeTypeEnum = CType(FeeTypeID, FeeEntity.FeeTypeEnum)
            ' Formats "title: description" and appends " of [name]" only for Percentage fees. For
            ' example, with FeeTitle "Levy", description D and FeeApplyObjectName "Rent", the
            ' result is "Levy: D of [Rent]"; any other type gives "Levy: D".
            Return String.Format("{0}: {1}{2}", FeeTitle, EnumUtils(Of FeeEntity.FeeTypeEnum).GetDescription(feeTypeValue), If(feeTypeValue = FeeEntity.FeeTypeEnum.Percentage, String.Format(" of [{0}]", FeeApplyObjectName), String.Empty))
        End Get
    End Property

#Region "Properties"
    Public Overridable Property EntityFeeId() As Long
      Get
        Return _entityFeeId
      End Get
      Set(ByVal Value As Long)
        ' For a Long, Nothing means 0. AndAlso groups before OrElse, so the second clause only
        ' holds when 0 is replaced by a non-zero value, which the first clause already covers. The
        ' setter therefore acts exactly when the new value differs, and assigning the same value
        ' raises nothing.
        If _entityFeeId <> Value OrElse _entityFeeId = Nothing AndAlso Value <> Nothing Then
          _entityFeeId = Value
          ' Clearing the cache makes the next read of Items rebuild from the fields. Without this
          ' step Items would keep returning the old value.
          _items = Nothing
          ' The string passed to OnPropertyChanged must match the property name so that listeners
          ' bound by name pick up the change.
          OnPropertyChanged("EntityFeeId")
        End If
      End Set
    End Property

    Public Overridable Property EntityID() As Long
      Get
        Return _entityID
      End Get
      Set(ByVal Value As Long)
        If _entityID <> Value OrElse _entityID = Nothing AndAlso Value <> Nothing Then
          _entityID = Value
          _items = Nothing
          OnPropertyChanged("EntityID")
        End If
      End Set
    End Property

    Public Overridable Property FeeID() As Long
      Get
        Return _feeID
      End Get
      Set(ByVal Value As Long)
        If _feeID <> Value OrElse _feeID = Nothing AndAlso Value <> Nothing Then
          _feeID = Value
          _items = Nothing
          OnPropertyChanged("FeeID")
        End If
      End Set
    End Property

    Public Overridable Property Fee() As Double
      Get
        Return _fee
      End Get
      Set(ByVal Value As Double)
        ' Double.Equals is used rather than the = operator. Assigning NaN over NaN therefore
        ' counts as no change, while 0.0 over -0.0 also compares equal and raises nothing.
        If Not _fee.Equals(Value) Then
          _fee = Value
          _items = Nothing
          OnPropertyChanged("Fee")
        End If
      End Set
    End Property

    Public Overridable Property FeeTitle() As String
      Get
        Return _feeTitle
      End Get
      Set(ByVal Value As String)
        ' Three cases count as a change: Nothing to a value, a value to Nothing, and two non-null
        ' strings that differ under String.Equals, which is ordinal and case-sensitive. "Fee" to
        ' "fee" raises a change. Nothing to Nothing does not, but "" to Nothing does.
        If (_feeTitle Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _feeTitle.Equals(Value)) OrElse (Value Is Nothing AndAlso _feeTitle IsNot Nothing) Then
          _feeTitle = Value
          _items = Nothing
          OnPropertyChanged("FeeTitle")
        End If
      End Set
    End Property

    Public Overridable Property FeeDescription() As String
      Get
        Return _feeDescription
      End Get
      Set(ByVal Value As String)
        If (_feeDescription Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _feeDescription.Equals(Value)) OrElse (Value Is Nothing AndAlso _feeDescription IsNot Nothing) Then
          _feeDescription = Value
          _items = Nothing
          OnPropertyChanged("FeeDescription")
        End If
      End Set
    End Property

    Public Overridable Property AccountsLinkID() As Long
      Get
        Return _accountsLinkID
      End Get
      Set(ByVal Value As Long)
        If _accountsLinkID <> Value OrElse _accountsLinkID = Nothing AndAlso Value <> Nothing Then
          _accountsLinkID = Value
          _items = Nothing
          OnPropertyChanged("AccountsLinkID")
        End If
      End Set
    End Property

    Public Overridable Property FeeTypeID() As Long
      Get
        Return _feeTypeID
      End Get
      Set(ByVal Value As Long)
        If _feeTypeID <> Value OrElse _feeTypeID = Nothing AndAlso Value <> Nothing Then
          _feeTypeID = Value
          _items = Nothing
          OnPropertyChanged("FeeTypeID")
        End If
      End Set
    End Property

    Public Overridable Property FeeType() As String
      Get
        Return _feeType
      End Get
      Set(ByVal Value As String)
        If (_feeType Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _feeType.Equals(Value)) OrElse (Value Is Nothing AndAlso _feeType IsNot Nothing) Then
          _feeType = Value
          _items = Nothing
          OnPropertyChanged("FeeType")
        End If
      End Set
    End Property

    Public Overridable Property FeeApplyObjectID() As Integer
      Get
        Return _feeApplyObjectID
      End Get
      Set(ByVal Value As Integer)
        If _feeApplyObjectID <> Value OrElse _feeApplyObjectID = Nothing AndAlso Value <> Nothing Then
          _feeApplyObjectID = Value
          _items = Nothing
          OnPropertyChanged("FeeApplyObjectID")
        End If
      End Set
    End Property

    Public Overridable Property FeeApplyObjectName() As String
      Get
        Return _feeApplyObjectName
      End Get
      Set(ByVal Value As String)
        If (_feeApplyObjectName Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _feeApplyObjectName.Equals(Value)) OrElse (Value Is Nothing AndAlso _feeApplyObjectName IsNot Nothing) Then
          _feeApplyObjectName = Value
          _items = Nothing
          OnPropertyChanged("FeeApplyObjectName")
        End If
      End Set
    End Property

    Public Overridable Property AccountingExportable() As Boolean
      Get
        Return _accountingExportable
      End Get
      Set(ByVal Value As Boolean)
        ' For Boolean, Nothing is False, so this condition reduces to a plain inequality test just
        ' as it does for the numeric setters.
        If _accountingExportable <> Value OrElse _accountingExportable = Nothing AndAlso Value <> Nothing Then
          _accountingExportable = Value
          _items = Nothing
          OnPropertyChanged("AccountingExportable")
        End If
      End Set
    End Property

    Public Overridable Property BankingExportable() As Boolean
      Get
        Return _bankingExportable
      End Get
      Set(ByVal Value As Boolean)
        If _bankingExportable <> Value OrElse _bankingExportable = Nothing AndAlso Value <> Nothing Then
          _bankingExportable = Value
          _items = Nothing
          OnPropertyChanged("BankingExportable")
        End If
      End Set
    End Property

    Public Overridable Property BankAccount() As String
      Get
        Return _bankAccount
      End Get
      Set(ByVal Value As String)
        If (_bankAccount Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _bankAccount.Equals(Value)) OrElse (Value Is Nothing AndAlso _bankAccount IsNot Nothing) Then
          _bankAccount = Value
          _items = Nothing
          OnPropertyChanged("BankAccount")
        End If
      End Set
    End Property

    Public Overridable Property IsInConcession() As Boolean
      Get
        Return _isInConcession
      End Get
      Set(ByVal Value As Boolean)
        If _isInConcession <> Value OrElse _isInConcession = Nothing AndAlso Value <> Nothing Then
          _isInConcession = Value
          _items = Nothing
          OnPropertyChanged("IsInConcession")
        End If
      End Set
    End Property

    Public Overridable Property CurrentFee() As Double
      Get
        Return _currentFee
      End Get
      Set(ByVal Value As Double)
        If Not _currentFee.Equals(Value) Then
          _currentFee = Value
          _items = Nothing
          OnPropertyChanged("CurrentFee")
        End If
      End Set
    End Property

    Public Overridable Property FeeTypeActual() As String
      Get
        Return _feeTypeActual
      End Get
      Set(ByVal Value As String)
        If (_feeTypeActual Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _feeTypeActual.Equals(Value)) OrElse (Value Is Nothing AndAlso _feeTypeActual IsNot Nothing) Then
          _feeTypeActual = Value
          _items = Nothing
          OnPropertyChanged("FeeTypeActual")
        End If
      End Set
    End Property

    Public Overridable Property FeeApplyObjectFormula() As String
      Get
        Return _feeApplyObjectFormula
      End Get
      Set(ByVal Value As String)
        If (_feeApplyObjectFormula Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _feeApplyObjectFormula.Equals(Value)) OrElse (Value Is Nothing AndAlso _feeApplyObjectFormula IsNot Nothing) Then
          _feeApplyObjectFormula = Value
          _items = Nothing
          OnPropertyChanged("FeeApplyObjectFormula")
        End If
      End Set
    End Property

    ''' <summary>
    ''' The name is bracketed because Date is a Visual Basic keyword. The notification still uses
    ''' the plain name "Date", which is also the Items key and the name looked up by
    ''' PropertyInformation.
    ''' </summary>
    Public Overridable Property [Date]() As DateTime
      Get
        Return _date
      End Get
      Set(ByVal Value As DateTime)
        ' DateTime comparison uses ticks and ignores Kind. Two values with equal ticks but
        ' different Kind count as no change, and Nothing here means DateTime.MinValue.
        If _date <> Value OrElse _date = Nothing AndAlso Value <> Nothing Then
          _date = Value
          _items = Nothing
          OnPropertyChanged("Date")
        End If
      End Set
    End Property

    Public Overridable Property IsFeeTaxable() As Boolean
      Get
        Return _isFeeTaxable
      End Get
      Set(ByVal Value As Boolean)
        If _isFeeTaxable <> Value OrElse _isFeeTaxable = Nothing AndAlso Value <> Nothing Then
          _isFeeTaxable = Value
          _items = Nothing
          OnPropertyChanged("IsFeeTaxable")
        End If
      End Set
    End Property

    Public Overridable Property Tax() As Double
      Get
        Return _tax
      End Get
      Set(ByVal Value As Double)
        If Not _tax.Equals(Value) Then
          _tax = Value
          _items = Nothing
          OnPropertyChanged("Tax")
        End If
      End Set
    End Property

    Public Overridable Property ConcEntityFeeID() As Long
      Get
        Return _concEntityFeeID
      End Get
      Set(ByVal Value As Long)
        If _concEntityFeeID <> Value OrElse _concEntityFeeID = Nothing AndAlso Value <> Nothing Then
          _concEntityFeeID = Value
          _items = Nothing
          OnPropertyChanged("ConcEntityFeeID")
        End If
      End Set
    End Property

    Public Overridable Property ConcStartDate() As DateTime
      Get
        Return _concStartDate
      End Get
      Set(ByVal Value As DateTime)
        If _concStartDate <> Value OrElse _concStartDate = Nothing AndAlso Value <> Nothing Then
          _concStartDate = Value
          _items = Nothing
          OnPropertyChanged("ConcStartDate")
        End If
      End Set
    End Property

    Public Overridable Property TaxCode() As Short
      Get
        Return _taxCode
      End Get
      Set(ByVal Value As Short)
        If _taxCode <> Value OrElse _taxCode = Nothing AndAlso Value <> Nothing Then
          _taxCode = Value
          _items = Nothing
          OnPropertyChanged("TaxCode")
        End If
      End Set
    End Property

    Public Overridable Property Active() As Boolean
      Get
        Return _active
      End Get
      Set(ByVal Value As Boolean)
        If _active <> Value OrElse _active = Nothing AndAlso Value <> Nothing Then
          _active = Value
          _items = Nothing
          OnPropertyChanged("Active")
        End If
      End Set
    End Property

#End Region
#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its type default (0, False, Nothing, the default Date) rather than at
    ''' the MinValue sentinels. A bare New EntityFee therefore does not match Empty field for field.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly instead of going through the setters. No change notifications are
    ''' raised, and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal entityFeeId As Long, ByVal entityID As Long, ByVal feeID As Long, ByVal fee As Double, ByVal feeTitle As String, ByVal feeDescription As String, ByVal accountsLinkID As Long, ByVal feeTypeID As Long, ByVal feeType As String, ByVal feeApplyObjectID As Integer, ByVal feeApplyObjectName As String, ByVal accountingExportable As Boolean, ByVal bankingExportable As Boolean, ByVal bankAccount As String, ByVal isInConcession As Boolean, ByVal currentFee As Double, ByVal feeTypeActual As String, ByVal feeApplyObjectFormula As String, ByVal [date] As DateTime, ByVal isFeeTaxable As Boolean, ByVal tax As Double, ByVal concEntityFeeID As Long, ByVal concStartDate As DateTime, ByVal taxCode As Short, ByVal active As Boolean)
        _entityFeeId = entityFeeId
        _entityID = entityID
        _feeID = feeID
        _fee = fee
        _feeTitle = feeTitle
        _feeDescription = feeDescription
        _accountsLinkID = accountsLinkID
        _feeTypeID = feeTypeID
        _feeType = feeType
        _feeApplyObjectID = feeApplyObjectID
        _feeApplyObjectName = feeApplyObjectName
        _accountingExportable = accountingExportable
        _bankingExportable = bankingExportable
        _bankAccount = bankAccount
        _isInConcession = isInConcession
        _currentFee = currentFee
        _feeTypeActual = feeTypeActual
        _feeApplyObjectFormula = feeApplyObjectFormula
        _date = [date]
        _isFeeTaxable = isFeeTaxable
        _tax = tax
        _concEntityFeeID = concEntityFeeID
        _concStartDate = concStartDate
        _taxCode = taxCode
        _active = active
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after this one row. A caller that loops over many rows must use the
        ' overload with closeAfterRead set to False, or the reader is closed after the first
        ' object.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each column goes through DataHelper with a fallback value. The reader is not advanced
        ' here, so it must already sit on the wanted row.
        _entityFeeId = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityFeeId", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _feeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "FeeID", Long.MinValue)
        _fee = DataHelper.TryGetValueFromReader(Of Double)(reader, "Fee", Double.MinValue)
        ' String columns fall back to Nothing on this path, whereas the dictionary constructor and
        ' Empty fall back to String.Empty. A missing title read from a reader is therefore
        ' Nothing, not "".
        _feeTitle = DataHelper.TryGetValueFromReader(Of String)(reader, "FeeTitle", Nothing)
        _feeDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "FeeDescription", Nothing)
        _accountsLinkID = DataHelper.TryGetValueFromReader(Of Long)(reader, "AccountsLinkID", Long.MinValue)
        _feeTypeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "FeeTypeID", Long.MinValue)
        _feeType = DataHelper.TryGetValueFromReader(Of String)(reader, "FeeType", Nothing)
        _feeApplyObjectID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "FeeApplyObjectID", Integer.MinValue)
        _feeApplyObjectName = DataHelper.TryGetValueFromReader(Of String)(reader, "FeeApplyObjectName", Nothing)
        _accountingExportable = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AccountingExportable", False)
        _bankingExportable = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "BankingExportable", False)
        _bankAccount = DataHelper.TryGetValueFromReader(Of String)(reader, "BankAccount", Nothing)
        _isInConcession = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsInConcession", False)
        _currentFee = DataHelper.TryGetValueFromReader(Of Double)(reader, "CurrentFee", Double.MinValue)
        _feeTypeActual = DataHelper.TryGetValueFromReader(Of String)(reader, "FeeTypeActual", Nothing)
        _feeApplyObjectFormula = DataHelper.TryGetValueFromReader(Of String)(reader, "FeeApplyObjectFormula", Nothing)
        _date = DataHelper.TryGetValueFromReader(Of Date)(reader, "Date", MxConstants.DATETIME_NULL)
        _isFeeTaxable = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsFeeTaxable", False)
        _tax = DataHelper.TryGetValueFromReader(Of Double)(reader, "Tax", Double.MinValue)
        _concEntityFeeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ConcEntityFeeID", Long.MinValue)
        _concStartDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "ConcStartDate", MxConstants.DATETIME_NULL)
        _taxCode = DataHelper.TryGetValueFromReader(Of Short)(reader, "TaxCode", Short.MinValue)
        _active = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Active", False)
        ' The reader is closed only when the caller asks for it; otherwise ownership stays with
        ' the caller.
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' The keys are the same names that Items writes. A dictionary taken from one instance's
        ' Items can therefore rebuild an equal instance through this constructor, apart from the
        ' sentinel defaults.
        _entityFeeId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityFeeId", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _feeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "FeeID", Long.MinValue)
        _fee = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Fee", Double.MinValue)
        ' Missing string keys become String.Empty here, matching Empty but not the reader
        ' constructor.
        _feeTitle = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FeeTitle", String.Empty)
        _feeDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FeeDescription", String.Empty)
        _accountsLinkID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "AccountsLinkID", Long.MinValue)
        _feeTypeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "FeeTypeID", Long.MinValue)
        _feeType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FeeType", String.Empty)
        _feeApplyObjectID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "FeeApplyObjectID", Integer.MinValue)
        _feeApplyObjectName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FeeApplyObjectName", String.Empty)
        _accountingExportable = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AccountingExportable", False)
        _bankingExportable = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "BankingExportable", False)
        _bankAccount = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BankAccount", String.Empty)
        _isInConcession = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsInConcession", False)
        _currentFee = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CurrentFee", Double.MinValue)
        _feeTypeActual = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FeeTypeActual", String.Empty)
        _feeApplyObjectFormula = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FeeApplyObjectFormula", String.Empty)
        _date = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "Date", MxConstants.DATETIME_NULL)
        _isFeeTaxable = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsFeeTaxable", False)
        _tax = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Tax", Double.MinValue)
        _concEntityFeeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ConcEntityFeeID", Long.MinValue)
        _concStartDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "ConcStartDate", MxConstants.DATETIME_NULL)
        _taxCode = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "TaxCode", Short.MinValue)
        _active = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)
    End Sub

    Public Sub New(ByVal source As EntityFee)
        ' Copies through the public setters rather than the fields. Each value that differs from
        ' the new object's default raises OnPropertyChanged and clears _items on the copy. A Fee
        ' of Double.MinValue, for instance, differs from 0.0 and raises "Fee", while a Nothing
        ' string raises nothing.
        EntityFeeId = source.EntityFeeId
        EntityID = source.EntityID
        FeeID = source.FeeID
        Fee = source.Fee
        FeeTitle = source.FeeTitle
        FeeDescription = source.FeeDescription
        AccountsLinkID = source.AccountsLinkID
        FeeTypeID = source.FeeTypeID
        FeeType = source.FeeType
        FeeApplyObjectID = source.FeeApplyObjectID
        FeeApplyObjectName = source.FeeApplyObjectName
        AccountingExportable = source.AccountingExportable
        BankingExportable = source.BankingExportable
        BankAccount = source.BankAccount
        IsInConcession = source.IsInConcession
        CurrentFee = source.CurrentFee
        FeeTypeActual = source.FeeTypeActual
        FeeApplyObjectFormula = source.FeeApplyObjectFormula
        [Date] = source.Date
        IsFeeTaxable = source.IsFeeTaxable
        Tax = source.Tax
        ConcEntityFeeID = source.ConcEntityFeeID
        ConcStartDate = source.ConcStartDate
        ' The Me qualifier makes no difference here; it still calls this instance's TaxCode setter
        ' like the lines around it.
        Me.TaxCode = source.TaxCode
        Active = source.Active
    End Sub
#End Region
#Region "Public Methods"
    ''' <summary>
    ''' Lazily built name-to-value snapshot of the fields. Nothing means it must be rebuilt, and
    ''' every setter resets it on a real change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from writing this dictionary; the same values are already
    ''' written through the individual properties.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built only on the first read after construction or after a setter
            ' has cleared it. Later reads reuse the same object.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                ' Dictionary.Add throws on a duplicate key, so each of the twenty-five names must
                ' stay unique. Value-type fields are boxed as they stand at build time.
                _items.Add("EntityFeeId", _entityFeeId)
                _items.Add("EntityID", _entityID)
                _items.Add("FeeID", _feeID)
                _items.Add("Fee", _fee)
                _items.Add("FeeTitle", _feeTitle)
                _items.Add("FeeDescription", _feeDescription)
                _items.Add("AccountsLinkID", _accountsLinkID)
                _items.Add("FeeTypeID", _feeTypeID)
                _items.Add("FeeType", _feeType)
                _items.Add("FeeApplyObjectID", _feeApplyObjectID)
                _items.Add("FeeApplyObjectName", _feeApplyObjectName)
                _items.Add("AccountingExportable", _accountingExportable)
                _items.Add("BankingExportable", _bankingExportable)
                _items.Add("BankAccount", _bankAccount)
                _items.Add("IsInConcession", _isInConcession)
                _items.Add("CurrentFee", _currentFee)
                _items.Add("FeeTypeActual", _feeTypeActual)
                _items.Add("FeeApplyObjectFormula", _feeApplyObjectFormula)
                _items.Add("Date", _date)
                _items.Add("IsFeeTaxable", _isFeeTaxable)
                _items.Add("Tax", _tax)
                _items.Add("ConcEntityFeeID", _concEntityFeeID)
                _items.Add("ConcStartDate", _concStartDate)
                _items.Add("TaxCode", _taxCode)
                _items.Add("Active", _active)
            End If
            ' Every reader receives the same dictionary object until a setter clears it. Editing
            ' its entries changes what later readers see, but it does not change the fields or the
            ' properties.
            Return _items
        End Get
    End Property
#End Region
#Region "Shared Methods"
    Public Shared ReadOnly Property Empty() As EntityFee
        Get
            ' Built lazily on the first request and kept in the shared field for every later call.
            If _empty Is Nothing Then
                ' The values are applied through the setters of a fresh instance. That raises
                ' change notifications, but nothing has subscribed yet at this point.
                Dim emptyInstance As New EntityFee
                With emptyInstance
                    ' Numeric fields use their type's MinValue as the "no value" marker, matching
                    ' the fallbacks in the reader and dictionary constructors.
                    .EntityFeeId = Long.MinValue
                    .EntityID = Long.MinValue
                    .FeeID = Long.MinValue
                    .Fee = Double.MinValue
                    ' Strings become String.Empty here, unlike the Nothing that the reader
                    ' constructor uses for missing columns.
                    .FeeTitle = String.Empty
                    .FeeDescription = String.Empty
                    .AccountsLinkID = Long.MinValue
                    .FeeTypeID = Long.MinValue
                    .FeeType = String.Empty
                    .FeeApplyObjectID = Integer.MinValue
                    .FeeApplyObjectName = String.Empty
                    .AccountingExportable = False
                    .BankingExportable = False
                    .BankAccount = String.Empty
                    .IsInConcession = False
                    .CurrentFee = Double.MinValue
                    .FeeTypeActual = String.Empty
                    .FeeApplyObjectFormula = String.Empty
                    ' Both dates use MxConstants.DATETIME_NULL, the same marker the constructors
                    ' use when a date is missing.
                    .Date = MxConstants.DATETIME_NULL
                    .IsFeeTaxable = False
                    .Tax = Double.MinValue
                    .ConcEntityFeeID = Long.MinValue
                    .ConcStartDate = MxConstants.DATETIME_NULL
                    .TaxCode = Short.MinValue
                    .Active = False
                End With
                ' The shared field is assigned only after every property has been set, so later
                ' callers of Empty get the fully filled instance.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region
#Region "PropertyInformation"
    ''' <summary>
    ''' Returns a new collection on every call, listing the reflected properties in the same order
    ''' as the constructors and Items. IsCurrency, FeeTitleFull and Items are not part of it.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim myPropertyInfoCollection As New PropertyInfoCollection
        Dim myType As System.Type = GetType(EntityFee)

        With myPropertyInfoCollection
            .Add(myType.GetProperty("EntityFeeId"))
            .Add(myType.GetProperty("EntityID"))
            .Add(myType.GetProperty("FeeID"))
            .Add(myType.GetProperty("Fee"))
            .Add(myType.GetProperty("FeeTitle"))
            .Add(myType.GetProperty("FeeDescription"))
            .Add(myType.GetProperty("AccountsLinkID"))
            .Add(myType.GetProperty("FeeTypeID"))
            .Add(myType.GetProperty("FeeType"))
            .Add(myType.GetProperty("FeeApplyObjectID"))
            .Add(myType.GetProperty("FeeApplyObjectName"))
            .Add(myType.GetProperty("AccountingExportable"))
            .Add(myType.GetProperty("BankingExportable"))
            .Add(myType.GetProperty("BankAccount"))
            .Add(myType.GetProperty("IsInConcession"))
            .Add(myType.GetProperty("CurrentFee"))
            .Add(myType.GetProperty("FeeTypeActual"))
            .Add(myType.GetProperty("FeeApplyObjectFormula"))
            ' GetProperty("Date") finds the bracketed [Date] property, because the brackets only
            ' escape the keyword and are not part of the name.
            .Add(myType.GetProperty("Date"))
            .Add(myType.GetProperty("IsFeeTaxable"))
            .Add(myType.GetProperty("Tax"))
            .Add(myType.GetProperty("ConcEntityFeeID"))
            .Add(myType.GetProperty("ConcStartDate"))
            .Add(myType.GetProperty("TaxCode"))
            .Add(myType.GetProperty("Active"))
        End With

        Return myPropertyInfoCollection
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Reader mapping uses exactly the same property list as PropertyInformation, so both stay
        ' in step when a property is added there.
        Return PropertyInformation()
    End Function
#End Region
End Class
