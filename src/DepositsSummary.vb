' Holds one deposit record: banking and deposit dates, a bag number, several money amounts,
' manager and witness names, and two flags. An instance is filled in one of four ways: from
' positional values, from a data reader's columns, from a dictionary that uses the same key names,
' or by copying another instance through its setters. Setters drive change notification and clear
' the Items dictionary, which is then rebuilt from the fields on its next read, so Items matches
' the fields after any setter call. Read-only properties combine the stored fields into display
' names and totals, and the shared members supply a single blank instance and a reflection list of
' the twenty stored properties.
Imports System
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports System.Collections.Generic

''' <summary>
''' One day's deposit for one location. Every settable property follows the same pattern: it
''' assigns only on a real change, then drops the cached Items dictionary, then raises
''' OnPropertyChanged.
''' </summary>
<Serializable()> _
Public Class DepositsSummary
    Inherits EntityBase

#Region " Fields "

    ''' <summary>
    ''' Backing fields are hidden from the debugger's variable views, so the debugger lists the
    ''' public properties instead of showing each value twice.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bankingDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _depositDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bagNo As String
    ''' <summary>
    ''' Money fields start at zero, so totals on a new instance are zero until amounts are set, and
    ''' each amount setter treats a first assignment of zero as no change.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _amount As Decimal = 0D
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _autoBillAmount As Decimal = 0D
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _manualCashAmount As Decimal = 0D
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _manualCheckAmount As Decimal = 0D
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _moniesReceived As Decimal = 0D
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _changeFundDeposits As Decimal = 0D
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endingChangeFundDeposits As Decimal = 0D
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _managerFirstName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _managerLastName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _managerUserName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _witnessFirstName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _witnessLastName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _witnessUserName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _showWitnessColumn As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _achAmount As Decimal = 0D
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _achEnabled As Boolean
    ''' <summary>
    ''' Shared cache behind the Empty property; it stays Nothing until Empty is first read and is
    ''' then reused by every later read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As DepositsSummary

    ''' <summary>
    ''' Lazily built name-to-value snapshot returned by Items; each setter resets it to Nothing on a
    ''' change, so the next Items read rebuilds it from the current fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its default: strings Nothing, dates at the default DateTime, amounts
    ''' zero and flags False. This differs from Empty, which sets strings to String.Empty and dates
    ''' to MxConstants.DATETIME_NULL.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly rather than through the properties, so no change test runs and
    ''' no OnPropertyChanged is raised; values, including Nothing strings and negative amounts, are
    ''' stored as given.
    ''' </summary>
    Public Sub New(ByVal entity As String, _
              ByVal bankingDate As Date, _
              ByVal depositDate As Date, _
              ByVal bagNo As String, _
              ByVal amount As Decimal, _
              ByVal autoBillAmount As Decimal, _
              ByVal manualCashAmount As Decimal, _
              ByVal manualCheckAmount As Decimal, _
              ByVal moniesReceived As Decimal, _
              ByVal changeFundDeposits As Decimal, _
              ByVal endingChangeFundDeposits As Decimal, _
              ByVal managerFirstName As String, _
              ByVal managerLastName As String, _
              ByVal managerUserName As String, _
              ByVal witnessFirstName As String, _
              ByVal witnessLastName As String, _
              ByVal witnessUserName As String, _
              ByVal showWitnessColumn As Boolean, _
              ByVal achAmount As Decimal, _
              ByVal achEnabled As Boolean _
              )

        _entity = entity
        _bankingDate = bankingDate
        _depositDate = depositDate
        _bagNo = bagNo
        _amount = amount
        _autoBillAmount = autoBillAmount
        _manualCashAmount = manualCashAmount
        _manualCheckAmount = manualCheckAmount
        _moniesReceived = moniesReceived
        _changeFundDeposits = changeFundDeposits
        _endingChangeFundDeposits = endingChangeFundDeposits
        _managerFirstName = managerFirstName
        _managerLastName = managerLastName
        _managerUserName = managerUserName
        _witnessFirstName = witnessFirstName
        _witnessLastName = witnessLastName
        _witnessUserName = witnessUserName
        _showWitnessColumn = showWitnessColumn
        _achAmount = achAmount
        _achEnabled = achEnabled

    End Sub

    ''' <summary>
    ''' Closes the reader once the fields are read, so it suits a reader that returns one row; to
    ''' build several instances from one reader, pass False to the two-argument overload instead.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads each field by column name from the reader in its current state; this constructor never
    ''' calls Read, so the caller must position it on the row first. Each lookup passes
    ''' DataHelper.TryGetValueFromReader a per-column fallback as its third argument.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' String columns fall back to Nothing here, whereas the dictionary constructor falls back
        ' to String.Empty, so code that tests these strings has to handle both, depending on which
        ' constructor built the instance.
        _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        ' Date columns fall back to MxConstants.DATETIME_NULL, the same marker that Empty uses,
        ' rather than the default DateTime left by the parameterless constructor.
        _bankingDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "BankingDate", MxConstants.DATETIME_NULL)
        _depositDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DepositDate", MxConstants.DATETIME_NULL)
        _bagNo = DataHelper.TryGetValueFromReader(Of String)(reader, "BagNo", Nothing)
        _amount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Amount", Decimal.Zero)
        _autoBillAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AutoBillAmount", Decimal.Zero)
        _manualCashAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ManualCashAmount", Decimal.Zero)
        _manualCheckAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ManualCheckAmount", Decimal.Zero)
        _moniesReceived = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "MoniesReceived", Decimal.Zero)
        _changeFundDeposits = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ChangeFundDeposits", Decimal.Zero)
        _endingChangeFundDeposits = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "EndingChangeFundDeposits", Decimal.Zero)
        _managerFirstName = DataHelper.TryGetValueFromReader(Of String)(reader, "ManagerFirstName", Nothing)
        _managerLastName = DataHelper.TryGetValueFromReader(Of String)(reader, "ManagerLastName", Nothing)
        _managerUserName = DataHelper.TryGetValueFromReader(Of String)(reader, "ManagerUserName", Nothing)
        _witnessFirstName = DataHelper.TryGetValueFromReader(Of String)(reader, "WitnessFirstName", Nothing)
        _witnessLastName = DataHelper.TryGetValueFromReader(Of String)(reader, "WitnessLastName", Nothing)
        _witnessUserName = DataHelper.TryGetValueFromReader(Of String)(reader, "WitnessUserName", Nothing)
        ' Flags fall back to False and amounts to Decimal.Zero, matching the field initializers.
        _showWitnessColumn = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowWitnessColumn", False)
        _achAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AchAmount", Decimal.Zero)
        _achEnabled = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AchEnabled", False)

        ' The reader is closed only after all twenty reads, so every column comes from the same
        ' row; with closeAfterRead False the reader stays open for the caller to advance or
        ' dispose.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the same key names as the reader constructor, so a dictionary keyed like the one
    ''' Items returns carries matching names. Fields are assigned directly, so no change
    ''' notification fires.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        ' Strings default to String.Empty in this overload, not Nothing as in the reader overload;
        ' dates, amounts and flags use the same fallbacks as there.
        _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        _bankingDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "BankingDate", MxConstants.DATETIME_NULL)
        _depositDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "DepositDate", MxConstants.DATETIME_NULL)
        _bagNo = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BagNo", String.Empty)
        _amount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Amount", Decimal.Zero)
        _autoBillAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AutoBillAmount", Decimal.Zero)
        _manualCashAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ManualCashAmount", Decimal.Zero)
        _manualCheckAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ManualCheckAmount", Decimal.Zero)
        _moniesReceived = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MoniesReceived", Decimal.Zero)
        _changeFundDeposits = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ChangeFundDeposits", Decimal.Zero)
        _endingChangeFundDeposits = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "EndingChangeFundDeposits", Decimal.Zero)
        _managerFirstName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ManagerFirstName", String.Empty)
        _managerLastName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ManagerLastName", String.Empty)
        _managerUserName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ManagerUserName", String.Empty)
        _witnessFirstName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "WitnessFirstName", String.Empty)
        _witnessLastName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "WitnessLastName", String.Empty)
        _witnessUserName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "WitnessUserName", String.Empty)
        _showWitnessColumn = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowWitnessColumn", False)
        _achAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AchAmount", Decimal.Zero)
        _achEnabled = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AchEnabled", False)

    End Sub

    ''' <summary>
    ''' Copies through the public setters, so each value is tested against the new object's
    ''' defaults. Only values that differ, such as a non-empty Entity or a nonzero Amount, raise
    ''' OnPropertyChanged; a zero amount or a Nothing string raises nothing. A source of Nothing
    ''' throws NullReferenceException on the first read.
    ''' </summary>
    Public Sub New(ByVal source As DepositsSummary)
        Entity = source.Entity
        BankingDate = source.BankingDate
        DepositDate = source.DepositDate
        BagNo = source.BagNo
        Amount = source.Amount
        AutoBillAmount = source.AutoBillAmount
        ManualCashAmount = source.ManualCashAmount
        ManualCheckAmount = source.ManualCheckAmount
        MoniesReceived = source.MoniesReceived
        ChangeFundDeposits = source.ChangeFundDeposits
        EndingChangeFundDeposits = source.EndingChangeFundDeposits
        ManagerFirstName = source.ManagerFirstName
        ManagerLastName = source.ManagerLastName
        ManagerUserName = source.ManagerUserName
        WitnessFirstName = source.WitnessFirstName
        WitnessLastName = source.WitnessLastName
        WitnessUserName = source.WitnessUserName
        ShowWitnessColumn = source.ShowWitnessColumn
        AchAmount = source.AchAmount
        AchEnabled = source.AchEnabled

    End Sub
#End Region
#Region " Public Properties "

    ''' <summary>
    ''' Builds "First Last" with one space between the parts and falls back to the user name only
    ''' when that result is blank. Example: first name "Ann" with last name Nothing gives "Ann "
    ''' with a trailing space. If both names are Nothing or empty, the result is " ", which counts
    ''' as whitespace, so ManagerUserName is returned, and that value may itself be Nothing.
    ''' </summary>
    Public ReadOnly Property ManagerFullName() As String
        Get
            Dim fullName As String = String.Format("{0}{1}{2}", _
                        ManagerFirstName, _
                        " ", _
                        ManagerLastName)
            ' IsNullOrWhiteSpace is needed rather than IsNullOrEmpty because the format always
            ' yields at least the separating space.
            If String.IsNullOrWhiteSpace(fullName) Then

                Return ManagerUserName

            Else
                Return fullName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as ManagerFullName for the witness fields: blank first and last names
    ''' give WitnessUserName, otherwise the joined names are returned untrimmed. ShowWitnessColumn
    ''' is not consulted.
    ''' </summary>
    Public ReadOnly Property WitnessFullName() As String
        Get
            Dim fullName As String = String.Format("{0}{1}{2}", _
                        WitnessFirstName, _
                        " ", _
                        WitnessLastName)
            If String.IsNullOrWhiteSpace(fullName) Then

                Return WitnessUserName

            Else
                Return fullName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on each read from the two manual amounts; example: cash 50.00 and checks 25.50
    ''' give 75.50. Because it is not stored, it appears in neither Items nor PropertyInformation.
    ''' </summary>
    Public ReadOnly Property TotalManualDeposit() As Decimal
        Get
            Return ManualCashAmount + ManualCheckAmount
        End Get
    End Property

    ''' <summary>
    ''' Adds the auto-billed, manual and ACH amounts, then subtracts ChangeFundDeposits. Example:
    ''' AutoBillAmount 100, cash 50, checks 25, AchAmount 10 and ChangeFundDeposits 20 give 100 + 75
    ''' + 10 - 20 = 165.
    ''' </summary>
    Public ReadOnly Property TotalDailyDeposit() As Decimal
        Get
            ' AchAmount is added whether or not AchEnabled is set, and Amount, MoniesReceived and
            ' EndingChangeFundDeposits take no part in this total.
            Return AutoBillAmount + TotalManualDeposit + AchAmount - ChangeFundDeposits
        End Get
    End Property
#End Region

#Region " Properties "

    ''' <summary>
    ''' Overridable, so a derived type can replace the accessors; the setter compares old and new
    ''' values before storing.
    ''' </summary>
    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' The three clauses cover Nothing to a value, a value to a different value, and a
            ' value to Nothing. Short-circuiting keeps _entity.Equals from running while _entity
            ' is Nothing, and when both are Nothing every clause is False, so nothing is stored or
            ' raised. String.Equals here is ordinal and case-sensitive, so changing "abc" to "ABC"
            ' counts as a change.
            If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing)) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    Public Overridable Property BankingDate() As DateTime
        Get
            Return _bankingDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime is a value type, so CObj never yields Nothing and the test reduces to Not
            ' _bankingDate.Equals(value). DateTime.Equals compares ticks only, so a value with the
            ' same ticks but a different Kind is treated as equal and the stored Kind is kept.
            If (CObj(_bankingDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _bankingDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_bankingDate) IsNot Nothing)) Then
                _bankingDate = value
                _items = Nothing
                OnPropertyChanged("BankingDate")
            End If
        End Set
    End Property

    Public Overridable Property DepositDate() As DateTime
        Get
            Return _depositDate
        End Get
        Set(ByVal value As DateTime)
            ' Same reduction as BankingDate: only a difference in ticks stores the value and
            ' clears Items.
            If (CObj(_depositDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _depositDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_depositDate) IsNot Nothing)) Then
                _depositDate = value
                _items = Nothing
                OnPropertyChanged("DepositDate")
            End If
        End Set
    End Property

    Public Overridable Property BagNo() As String
        Get
            Return _bagNo
        End Get
        Set(ByVal value As String)
            ' Uses the same null-aware comparison as Entity. The reader constructor can leave
            ' _bagNo as Nothing and the dictionary constructor as String.Empty, so going from
            ' Nothing to "" still counts as a change and raises BagNo.
            If (_bagNo Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _bagNo.Equals(value)) OrElse (value Is Nothing AndAlso _bagNo IsNot Nothing)) Then
                _bagNo = value
                _items = Nothing
                OnPropertyChanged("BagNo")
            End If
        End Set
    End Property

    Public Overridable Property Amount() As Decimal
        Get
            Return _amount
        End Get
        Set(ByVal value As Decimal)
            ' For Decimal the boxed values are never Nothing, so only Equals decides. Decimal
            ' equality ignores scale: with 1.0 stored, assigning 1.00 is not a change, so the
            ' stored scale stays that of 1.0.
            If (CObj(_amount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _amount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_amount) IsNot Nothing)) Then
                _amount = value
                _items = Nothing
                OnPropertyChanged("Amount")
            End If
        End Set
    End Property

    Public Overridable Property AutoBillAmount() As Decimal
        Get
            Return _autoBillAmount
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_autoBillAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _autoBillAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_autoBillAmount) IsNot Nothing)) Then
                _autoBillAmount = value
                _items = Nothing
                OnPropertyChanged("AutoBillAmount")
            End If
        End Set
    End Property

    Public Overridable Property ManualCashAmount() As Decimal
        Get
            Return _manualCashAmount
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_manualCashAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _manualCashAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_manualCashAmount) IsNot Nothing)) Then
                _manualCashAmount = value
                _items = Nothing
                OnPropertyChanged("ManualCashAmount")
            End If
        End Set
    End Property

    Public Overridable Property ManualCheckAmount() As Decimal
        Get
            Return _manualCheckAmount
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_manualCheckAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _manualCheckAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_manualCheckAmount) IsNot Nothing)) Then
                _manualCheckAmount = value
                _items = Nothing
                OnPropertyChanged("ManualCheckAmount")
            End If
        End Set
    End Property

    Public Overridable Property MoniesReceived() As Decimal
        Get
            Return _moniesReceived
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_moniesReceived) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _moniesReceived.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_moniesReceived) IsNot Nothing)) Then
                _moniesReceived = value
                _items = Nothing
                OnPropertyChanged("MoniesReceived")
            End If
        End Set
    End Property

    Public Overridable Property ChangeFundDeposits() As Decimal
        Get
            Return _changeFundDeposits
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_changeFundDeposits) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _changeFundDeposits.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_changeFundDeposits) IsNot Nothing)) Then
                _changeFundDeposits = value
                _items = Nothing
                OnPropertyChanged("ChangeFundDeposits")
            End If
        End Set
    End Property

    Public Overridable Property EndingChangeFundDeposits() As Decimal
        Get
            Return _endingChangeFundDeposits
        End Get
        Set(ByVal value As Decimal)
            ' EndingChangeFundDeposits is stored and exposed through Items, but neither computed
            ' total reads it.
            If (CObj(_endingChangeFundDeposits) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _endingChangeFundDeposits.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_endingChangeFundDeposits) IsNot Nothing)) Then
                _endingChangeFundDeposits = value
                _items = Nothing
                OnPropertyChanged("EndingChangeFundDeposits")
            End If
        End Set
    End Property

    Public Overridable Property ManagerFirstName() As String
        Get
            Return _managerFirstName
        End Get
        Set(ByVal value As String)
            ' A change here announces only ManagerFirstName, not ManagerFullName, even though the
            ' computed name reads this field.
            If (_managerFirstName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _managerFirstName.Equals(value)) OrElse (value Is Nothing AndAlso _managerFirstName IsNot Nothing)) Then
                _managerFirstName = value
                _items = Nothing
                OnPropertyChanged("ManagerFirstName")
            End If
        End Set
    End Property

    Public Overridable Property ManagerLastName() As String
        Get
            Return _managerLastName
        End Get
        Set(ByVal value As String)
            If (_managerLastName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _managerLastName.Equals(value)) OrElse (value Is Nothing AndAlso _managerLastName IsNot Nothing)) Then
                _managerLastName = value
                _items = Nothing
                OnPropertyChanged("ManagerLastName")
            End If
        End Set
    End Property

    Public Overridable Property ManagerUserName() As String
        Get
            Return _managerUserName
        End Get
        Set(ByVal value As String)
            ' ManagerFullName returns this value when both name parts are blank, so a change here
            ' can alter the displayed name without any name-part notification.
            If (_managerUserName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _managerUserName.Equals(value)) OrElse (value Is Nothing AndAlso _managerUserName IsNot Nothing)) Then
                _managerUserName = value
                _items = Nothing
                OnPropertyChanged("ManagerUserName")
            End If
        End Set
    End Property

    Public Overridable Property WitnessFirstName() As String
        Get
            Return _witnessFirstName
        End Get
        Set(ByVal value As String)
            If (_witnessFirstName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _witnessFirstName.Equals(value)) OrElse (value Is Nothing AndAlso _witnessFirstName IsNot Nothing)) Then
                _witnessFirstName = value
                _items = Nothing
                OnPropertyChanged("WitnessFirstName")
            End If
        End Set
    End Property

    Public Overridable Property WitnessLastName() As String
        Get
            Return _witnessLastName
        End Get
        Set(ByVal value As String)
            If (_witnessLastName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _witnessLastName.Equals(value)) OrElse (value Is Nothing AndAlso _witnessLastName IsNot Nothing)) Then
                _witnessLastName = value
                _items = Nothing
                OnPropertyChanged("WitnessLastName")
            End If
        End Set
    End Property

    Public Overridable Property WitnessUserName() As String
        Get
            Return _witnessUserName
        End Get
        Set(ByVal value As String)
            If (_witnessUserName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _witnessUserName.Equals(value)) OrElse (value Is Nothing AndAlso _witnessUserName IsNot Nothing)) Then
                _witnessUserName = value
                _items = Nothing
                OnPropertyChanged("WitnessUserName")
            End If
        End Set
    End Property

    Public Overridable Property ShowWitnessColumn() As Boolean
        Get
            Return _showWitnessColumn
        End Get
        Set(ByVal value As Boolean)
            ' A Boolean never boxes to Nothing either, so this reduces to a plain inequality test;
            ' assigning the current value is ignored.
            If (CObj(_showWitnessColumn) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _showWitnessColumn.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_showWitnessColumn) IsNot Nothing)) Then
                _showWitnessColumn = value
                _items = Nothing
                OnPropertyChanged("ShowWitnessColumn")
            End If
        End Set
    End Property

    Public Overridable Property AchAmount() As Decimal
        Get
            Return _achAmount
        End Get
        Set(ByVal value As Decimal)
            ' AchAmount feeds TotalDailyDeposit, so a change here alters that total, yet the
            ' notification names only AchAmount.
            If (CObj(_achAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _achAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_achAmount) IsNot Nothing)) Then
                _achAmount = value
                _items = Nothing
                OnPropertyChanged("AchAmount")
            End If
        End Set
    End Property

    Public Overridable Property AchEnabled() As Boolean
        Get
            Return _achEnabled
        End Get
        Set(ByVal value As Boolean)
            ' AchEnabled is stored and announced like the other flags, but nothing in this class
            ' reads it when computing totals.
            If (CObj(_achEnabled) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _achEnabled.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_achEnabled) IsNot Nothing)) Then
                _achEnabled = value
                _items = Nothing
                OnPropertyChanged("AchEnabled")
            End If
        End Set
    End Property

#End Region

#Region " Overridden Properties "
    ''' <summary>
    ''' Excluded from XML serialization, so the XML serializer writes the individual properties
    ''' rather than this derived dictionary.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt on the first read or after a setter has cleared the cache. Values are taken
            ' from the fields directly, so reading Items runs no property getters, including any
            ' that a derived type overrides.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()

                ' Keys are the same strings the reader and dictionary constructors look up, so a
                ' rename has to be made in each of those places and in PropertyInformation.
                ' Dictionary.Add throws on a duplicate key, so each name may appear only once.
                _items.Add("Entity", _entity)
                _items.Add("BankingDate", _bankingDate)
                _items.Add("DepositDate", _depositDate)
                _items.Add("BagNo", _bagNo)
                _items.Add("Amount", _amount)
                _items.Add("AutoBillAmount", _autoBillAmount)
                _items.Add("ManualCashAmount", _manualCashAmount)
                _items.Add("ManualCheckAmount", _manualCheckAmount)
                _items.Add("MoniesReceived", _moniesReceived)
                _items.Add("ChangeFundDeposits", _changeFundDeposits)
                _items.Add("EndingChangeFundDeposits", _endingChangeFundDeposits)
                _items.Add("ManagerFirstName", _managerFirstName)
                _items.Add("ManagerLastName", _managerLastName)
                _items.Add("ManagerUserName", _managerUserName)
                _items.Add("WitnessFirstName", _witnessFirstName)
                _items.Add("WitnessLastName", _witnessLastName)
                _items.Add("WitnessUserName", _witnessUserName)
                _items.Add("ShowWitnessColumn", _showWitnessColumn)
                _items.Add("AchAmount", _achAmount)
                _items.Add("AchEnabled", _achEnabled)
            End If
            ' Returns the cached instance itself, not a copy. An entry changed by a caller stays
            ' in the cache until the next setter call clears it, and it never flows back into the
            ' fields.
            Return _items
        End Get
    End Property
#End Region


#Region " Empty "

    ''' <summary>
    ''' Lazily creates one shared blank instance with strings String.Empty, dates
    ''' MxConstants.DATETIME_NULL, amounts zero and flags False. Every caller receives the same
    ''' object, so a property set on it is seen by all later callers of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As DepositsSummary
        Get
            If _empty Is Nothing Then
                ' Built through the setters: the String.Empty assignments differ from the fresh
                ' object's Nothing and raise notifications, while the zero and False assignments
                ' equal the defaults and are skipped.
                Dim emptyInstance As New DepositsSummary()
                With emptyInstance
                    .Entity = String.Empty
                    .BankingDate = MxConstants.DATETIME_NULL
                    .DepositDate = MxConstants.DATETIME_NULL
                    .BagNo = String.Empty
                    .Amount = Decimal.Zero
                    .AutoBillAmount = Decimal.Zero
                    .ManualCashAmount = Decimal.Zero
                    .ManualCheckAmount = Decimal.Zero
                    .MoniesReceived = Decimal.Zero
                    .ChangeFundDeposits = Decimal.Zero
                    .EndingChangeFundDeposits = Decimal.Zero
                    .ManagerFirstName = String.Empty
                    .ManagerLastName = String.Empty
                    .ManagerUserName = String.Empty
                    .WitnessFirstName = String.Empty
                    .WitnessLastName = String.Empty
                    .WitnessUserName = String.Empty
                    .ShowWitnessColumn = False
                    .AchAmount = Decimal.Zero
                    .AchEnabled = False
                End With
                ' Stored only after the With block, so the cached object is fully populated when
                ' it is first returned.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Property Information "

    ''' <summary>
    ''' Lists the twenty stored properties by reflection, in the same order as the constructors and
    ''' Items; the computed properties and Items are left out. Type.GetProperty returns Nothing for
    ''' a name with no matching public property, so each string must match its property's name.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection()
        Dim t As Type = GetType(DepositsSummary)
        result.Add(t.GetProperty("Entity"))
        result.Add(t.GetProperty("BankingDate"))
        result.Add(t.GetProperty("DepositDate"))
        result.Add(t.GetProperty("BagNo"))
        result.Add(t.GetProperty("Amount"))
        result.Add(t.GetProperty("AutoBillAmount"))
        result.Add(t.GetProperty("ManualCashAmount"))
        result.Add(t.GetProperty("ManualCheckAmount"))
        result.Add(t.GetProperty("MoniesReceived"))
        result.Add(t.GetProperty("ChangeFundDeposits"))
        result.Add(t.GetProperty("EndingChangeFundDeposits"))
        result.Add(t.GetProperty("ManagerFirstName"))
        result.Add(t.GetProperty("ManagerLastName"))
        result.Add(t.GetProperty("ManagerUserName"))
        result.Add(t.GetProperty("WitnessFirstName"))
        result.Add(t.GetProperty("WitnessLastName"))
        result.Add(t.GetProperty("WitnessUserName"))
        result.Add(t.GetProperty("ShowWitnessColumn"))
        result.Add(t.GetProperty("AchAmount"))
        result.Add(t.GetProperty("AchEnabled"))
        Return result
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, because the reader constructor reads columns
    ''' named exactly like the properties.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
