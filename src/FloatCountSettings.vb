Option Explicit On
Option Strict On

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Extensions
Imports RENVATEC.Utilities
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports System.Reflection

''' <summary>
''' FloatCountSettings holds one store's float-count options as a flat set of fields. Every
''' setting appears in eight places that must agree by name: the backing field, the property,
''' the string passed to OnPropertyChanged, the reader column, the dictionary key, the Items
''' key, the Empty assignment and the PropertyInformation entry. Adding, renaming or removing a
''' setting means editing all of them. A mismatched string still compiles, so the error shows up
''' only at run time. Keep the same order in every list so they can be checked side by side.
''' </summary>
<Serializable()> _
Public Class FloatCountSettings
    Inherits EntityBase

#Region " Private Property "

    ''' <summary>
    ''' The backing fields are hidden from the debugger's variable view; the properties show the
    ''' same values.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _floatCountSettingsID As Int32
    ''' <summary>
    ''' Holds Nothing after New() and after the reader fallback, and String.Empty after the
    ''' dictionary fallback or Empty. The full constructor stores whatever it is passed. The first
    ''' clause of the Description setter keeps a Nothing value here from reaching Equals.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
    ''' <summary>
    ''' From here down, every Boolean setting except _showFinalMessage is False in New(), in both
    ''' loader fallbacks and in Empty. A False read from storage and a value that was never supplied
    ''' therefore end up identical, and nothing in this class can tell them apart.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _useBlindCount As Boolean
    ''' <summary>
    ''' CashCountDisplay, ChangeReceiveCashCountDisplay, ChangeRebankCashCountDisplay and
    ''' FloatCountAuthorizerPlacement are Byte, so they hold 0 to 255. Both load paths fall back
    ''' to 0 for them, and Empty holds 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashCountDisplay As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _allowRelease As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _allowVariance As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showRegisters As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showLooseCoins As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showWitnessForMorning As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showWitnessForChangeOver As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showWitnessForNight As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showChangeRebank As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showChangeReceive As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showChangeSwap As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showChangeBagNo As Boolean
    ''' <summary>
    ''' This is one of five String settings, with _description, _printOnVarianceFilePath,
    ''' _bankingDenominationCutoff and _floatTabOrder. All five share the null-guarded setter shape
    ''' and the Nothing versus String.Empty split between the two loaders. Empty sets each of them
    ''' to String.Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _changeBagNoDefaultValue As String
    ''' <summary>
    ''' Both tolerances fall back to Decimal.MinValue (about -7.9 × 10^28), not 0, in both load
    ''' paths and in Empty. Code that compares an amount against them gets that huge negative
    ''' limit when no real value was loaded.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _varianceToleranceForReason As Decimal
    ''' <summary>
    ''' This is stored independently of _varianceToleranceForReason. No code in this class compares
    ''' or orders the two, so any pair of values is kept exactly as given. For example, 10 here and
    ''' 50 for the reason tolerance are both stored unchanged.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _varianceToleranceForNotification As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showDisclaimers As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showComment As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _autoPopulateRegisters As Boolean
    ''' <summary>
    ''' RecountAllowance falls back to Int32.MinValue (-2147483648). With VB's default overflow
    ''' checking, subtracting even 1 from that raises OverflowException.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _recountAllowance As Integer
    ''' <summary>
    ''' This is the only field with an initializer. ShowFinalMessage starts True for New(). True
    ''' is also the fallback in the reader and dictionary loaders and the value set by Empty, so
    ''' keep all four in step.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showFinalMessage As Boolean = True
    ''' <summary>
    ''' Held as plain text. No setter, constructor or loader checks its form or whether it names an
    ''' existing file; the value is passed through as received.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _printOnVarianceFilePath As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showBankingInfo As Boolean
    ''' <summary>
    ''' Because this is text, the setter compares it ordinally. "5" and "5.00" are different values,
    ''' so changing one to the other raises PropertyChanged even if a consumer parses both to the
    ''' same amount.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bankingDenominationCutoff As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _useChangeFund As Boolean
    ''' <summary>
    ''' This is a Byte like _cashCountDisplay and _changeRebankCashCountDisplay. All three fall back
    ''' to 0 in both loaders, which is also their New() value and their Empty value.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _changeReceiveCashCountDisplay As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _changeRebankCashCountDisplay As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showWitnessForChangeReceive As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showWitnessForChangeRebank As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _syncOffline As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _singleAuthorisationButton As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _allowBagNumberEdit As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showTargetStoreFloat As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _registerConfirmationEnabled As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _enforceSeparateAuthorisingUsers As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showCustom1OnChangeReceived As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showCustom1OnChangeRebank As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showCustom2OnChangeRebank As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _allowNegativeEntries As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tabOrderChangeBeforeFloatCount As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showChangeFundDetail As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lockPastFloatCount As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showCustomField2 As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showCustomField3 As Boolean
    ''' <summary>
    ''' The fourth and last Byte setting. Its 0 fallback equals its New() default, so Empty's
    ''' assignment of 0 raises no PropertyChanged for it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _floatCountAuthorizerPlacement As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showCompareAmountDetail1 As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showCompareAmountDetail2 As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _showCompareAmountDetail3 As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _addPettyCashForVariance As Boolean
    ''' <summary>
    ''' The fifth String setting and the last non-Boolean one. Like the other strings, it reads as
    ''' Nothing from the reader fallback and String.Empty from the dictionary fallback.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _floatTabOrder As String
    ''' <summary>
    ''' This setting closes every per-setting list: field, constructor parameter, reader column,
    ''' dictionary key, Items key, Empty assignment and PropertyInformation entry. A new setting
    ''' appended after this one has to be appended at the end of each of those lists to keep them
    ''' aligned.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isSmartSafe As Boolean
    ''' <summary>
    ''' Backing field for Empty. It is Shared, so one instance serves the whole AppDomain once
    ''' it has been built.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As FloatCountSettings
    ''' <summary>
    ''' Cache behind Items. Nothing means the cache must be rebuilt on the next read, and every
    ''' setter that changes a value resets it. Constructors write the fields directly and leave
    ''' this Nothing, so the first Items read after construction sees the loaded values.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Public Property "

    ''' <summary>
    ''' The ID falls back to Int32.MinValue in both loaders and in Empty. New() leaves it at 0,
    ''' so a blank instance and Empty differ here.
    ''' </summary>
    Public Overridable Property FloatCountSettingsID() As Int32
        Get
            ' Returns the raw field with no translation of the marker. A caller gets
            ' Int32.MinValue from either loader's fallback or from Empty, and 0 from New(), so a
            ' test for an unloaded ID has to consider both values.
            Return Me._floatCountSettingsID
        End Get
        Set(ByVal Value As Int32)
            ' Boxing an Int32 with CObj never gives Nothing, so this test comes down to Not
            ' _floatCountSettingsID.Equals(Value). Assigning the current value raises no
            ' PropertyChanged and keeps the cached Items. Any other value raises the event and
            ' drops the cache. Every non-string setter below has the same shape.
            If (CObj(Me._floatCountSettingsID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._floatCountSettingsID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._floatCountSettingsID) IsNot Nothing) Then
                ' The field is written before the cache is cleared and before the event, so
                ' anything that runs from OnPropertyChanged and reads the property back already
                ' sees Value.
                Me._floatCountSettingsID = Value
                ' The cache is dropped before the event call, so anything OnPropertyChanged
                ' runs that reads Items gets the new value.
                _items = Nothing
                ' OnPropertyChanged is inherited from EntityBase and receives only this string.
                ' The literal has to match the property name exactly, because a misspelling still
                ' compiles and passes the wrong name on.
                OnPropertyChanged("FloatCountSettingsID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The reader loader falls back to Nothing for Description. The dictionary loader and Empty
    ''' use String.Empty. So the same missing value can arrive either way, and a check for "no
    ''' description" has to accept both.
    ''' </summary>
    Public Overridable Property Description() As String
        Get
            Return Me._description
        End Get
        Set(ByVal Value As String)
            ' Clause order matters. The first clause catches a Nothing field before the second
            ' clause calls _description.Equals, which would throw NullReferenceException on
            ' Nothing. String.Equals is ordinal and case-sensitive, so "Till" to "till" counts
            ' as a change. Nothing to Nothing and "" to "" do not count as changes, but
            ' Nothing to "" does. The other string setters follow the same rules.
            If (Me._description Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._description.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._description IsNot Nothing) Then
                ' String is immutable, so storing the reference is enough. Nothing the caller does
                ' afterwards can change the text held here.
                Me._description = Value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every property is Overridable, so a subclass may replace either accessor. The loaders, the
    ''' full constructor and Items read and write the backing field directly, so they bypass any
    ''' override. Empty's setup calls the setters, but on a plain FloatCountSettings instance.
    ''' </summary>
    Public Overridable Property UseBlindCount() As Boolean
        Get
            Return Me._useBlindCount
        End Get
        Set(ByVal Value As Boolean)
            ' For a Boolean this condition reduces to Value <> _useBlindCount. False to True and
            ' True to False both raise the event. Assigning the current value changes nothing,
            ' including the cached Items.
            If (CObj(Me._useBlindCount) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._useBlindCount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._useBlindCount) IsNot Nothing) Then
                Me._useBlindCount = Value
                _items = Nothing
                OnPropertyChanged("UseBlindCount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed Byte, so under Option Strict On an Integer argument needs an explicit conversion.
    ''' CByte(n) with n = 300 throws OverflowException before this setter runs, and any value from 0
    ''' to 255 is accepted without further checks.
    ''' </summary>
    Public Overridable Property CashCountDisplay() As Byte
        Get
            Return Me._cashCountDisplay
        End Get
        Set(ByVal Value As Byte)
            If (CObj(Me._cashCountDisplay) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._cashCountDisplay.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._cashCountDisplay) IsNot Nothing) Then
                Me._cashCountDisplay = Value
                _items = Nothing
                OnPropertyChanged("CashCountDisplay")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AllowRelease and AllowVariance are separate flags. Nothing in this class sets one from the
    ''' other or rejects any combination of the two.
    ''' </summary>
    Public Overridable Property AllowRelease() As Boolean
        Get
            Return Me._allowRelease
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._allowRelease) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._allowRelease.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._allowRelease) IsNot Nothing) Then
                Me._allowRelease = Value
                _items = Nothing
                OnPropertyChanged("AllowRelease")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AllowVariance is independent of both tolerance properties. Turning it off leaves
    ''' VarianceToleranceForReason and VarianceToleranceForNotification unchanged, and the
    ''' tolerances can still be set while it is False.
    ''' </summary>
    Public Overridable Property AllowVariance() As Boolean
        Get
            Return Me._allowVariance
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._allowVariance) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._allowVariance.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._allowVariance) IsNot Nothing) Then
                Me._allowVariance = Value
                _items = Nothing
                OnPropertyChanged("AllowVariance")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ShowRegisters and AutoPopulateRegisters are stored separately. AutoPopulateRegisters can be
    ''' True while ShowRegisters is False, and no code here adjusts one when the other changes.
    ''' </summary>
    Public Overridable Property ShowRegisters() As Boolean
        Get
            Return Me._showRegisters
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showRegisters) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showRegisters.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showRegisters) IsNot Nothing) Then
                Me._showRegisters = Value
                _items = Nothing
                OnPropertyChanged("ShowRegisters")
            End If
        End Set
    End Property

    Public Overridable Property ShowLooseCoins() As Boolean
        Get
            Return Me._showLooseCoins
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showLooseCoins) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showLooseCoins.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showLooseCoins) IsNot Nothing) Then
                Me._showLooseCoins = Value
                _items = Nothing
                OnPropertyChanged("ShowLooseCoins")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ShowWitnessForMorning, ShowWitnessForChangeOver and ShowWitnessForNight are three
    ''' independent flags. Any of the eight combinations can be stored, and each flag raises its own
    ''' PropertyChanged when it changes.
    ''' </summary>
    Public Overridable Property ShowWitnessForMorning() As Boolean
        Get
            Return Me._showWitnessForMorning
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showWitnessForMorning) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showWitnessForMorning.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showWitnessForMorning) IsNot Nothing) Then
                Me._showWitnessForMorning = Value
                _items = Nothing
                OnPropertyChanged("ShowWitnessForMorning")
            End If
        End Set
    End Property

    Public Overridable Property ShowWitnessForChangeOver() As Boolean
        Get
            Return Me._showWitnessForChangeOver
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showWitnessForChangeOver) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showWitnessForChangeOver.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showWitnessForChangeOver) IsNot Nothing) Then
                Me._showWitnessForChangeOver = Value
                _items = Nothing
                OnPropertyChanged("ShowWitnessForChangeOver")
            End If
        End Set
    End Property

    Public Overridable Property ShowWitnessForNight() As Boolean
        Get
            Return Me._showWitnessForNight
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showWitnessForNight) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showWitnessForNight.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showWitnessForNight) IsNot Nothing) Then
                Me._showWitnessForNight = Value
                _items = Nothing
                OnPropertyChanged("ShowWitnessForNight")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this to False does not reset ShowWitnessForChangeRebank,
    ''' ChangeRebankCashCountDisplay, ShowCustom1OnChangeRebank or ShowCustom2OnChangeRebank; each
    ''' keeps its own value.
    ''' </summary>
    Public Overridable Property ShowChangeRebank() As Boolean
        Get
            Return Me._showChangeRebank
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showChangeRebank) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showChangeRebank.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showChangeRebank) IsNot Nothing) Then
                Me._showChangeRebank = Value
                _items = Nothing
                OnPropertyChanged("ShowChangeRebank")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The receive settings are likewise untouched. ShowWitnessForChangeReceive,
    ''' ChangeReceiveCashCountDisplay and ShowCustom1OnChangeReceived keep their values whatever
    ''' this flag holds.
    ''' </summary>
    Public Overridable Property ShowChangeReceive() As Boolean
        Get
            Return Me._showChangeReceive
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showChangeReceive) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showChangeReceive.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showChangeReceive) IsNot Nothing) Then
                Me._showChangeReceive = Value
                _items = Nothing
                OnPropertyChanged("ShowChangeReceive")
            End If
        End Set
    End Property

    ''' <summary>
    ''' No other setting in this class pairs with ShowChangeSwap. It has no witness, display or
    ''' custom-field counterpart of the kind the receive and rebank flags have.
    ''' </summary>
    Public Overridable Property ShowChangeSwap() As Boolean
        Get
            Return Me._showChangeSwap
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showChangeSwap) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showChangeSwap.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showChangeSwap) IsNot Nothing) Then
                Me._showChangeSwap = Value
                _items = Nothing
                OnPropertyChanged("ShowChangeSwap")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ShowChangeBagNo, ChangeBagNoDefaultValue and AllowBagNumberEdit are stored independently.
    ''' Setting this to False neither clears the default value nor changes AllowBagNumberEdit.
    ''' </summary>
    Public Overridable Property ShowChangeBagNo() As Boolean
        Get
            Return Me._showChangeBagNo
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showChangeBagNo) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showChangeBagNo.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showChangeBagNo) IsNot Nothing) Then
                Me._showChangeBagNo = Value
                _items = Nothing
                OnPropertyChanged("ShowChangeBagNo")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like Description, this is Nothing when it comes from the reader fallback and
    ''' String.Empty when it comes from the dictionary fallback or Empty.
    ''' </summary>
    Public Overridable Property ChangeBagNoDefaultValue() As String
        Get
            Return Me._changeBagNoDefaultValue
        End Get
        Set(ByVal Value As String)
            ' The comparison is ordinal, so "001" over "1" counts as a change and raises
            ' PropertyChanged, even though both could parse to the same number.
            If (Me._changeBagNoDefaultValue Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._changeBagNoDefaultValue.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._changeBagNoDefaultValue IsNot Nothing) Then
                Me._changeBagNoDefaultValue = Value
                _items = Nothing
                OnPropertyChanged("ChangeBagNoDefaultValue")
            End If
        End Set
    End Property

    Public Overridable Property VarianceToleranceForReason() As Decimal
        Get
            Return Me._varianceToleranceForReason
        End Get
        Set(ByVal Value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale. Setting 1.00 over 1.0
            ' raises no event, and the field and Items keep 1.0.
            If (CObj(Me._varianceToleranceForReason) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._varianceToleranceForReason.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._varianceToleranceForReason) IsNot Nothing) Then
                Me._varianceToleranceForReason = Value
                _items = Nothing
                OnPropertyChanged("VarianceToleranceForReason")
            End If
        End Set
    End Property

    Public Overridable Property VarianceToleranceForNotification() As Decimal
        Get
            Return Me._varianceToleranceForNotification
        End Get
        Set(ByVal Value As Decimal)
            ' Going from the Decimal.MinValue marker to 0 raises the event. Going from 0 to 0.00
            ' raises nothing, because Equals ignores scale.
            If (CObj(Me._varianceToleranceForNotification) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._varianceToleranceForNotification.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._varianceToleranceForNotification) IsNot Nothing) Then
                Me._varianceToleranceForNotification = Value
                _items = Nothing
                OnPropertyChanged("VarianceToleranceForNotification")
            End If
        End Set
    End Property

    Public Overridable Property ShowDisclaimers() As Boolean
        Get
            Return Me._showDisclaimers
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showDisclaimers) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showDisclaimers.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showDisclaimers) IsNot Nothing) Then
                Me._showDisclaimers = Value
                _items = Nothing
                OnPropertyChanged("ShowDisclaimers")
            End If
        End Set
    End Property

    Public Overridable Property ShowComment() As Boolean
        Get
            Return Me._showComment
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showComment) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showComment.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showComment) IsNot Nothing) Then
                Me._showComment = Value
                _items = Nothing
                OnPropertyChanged("ShowComment")
            End If
        End Set
    End Property

    Public Overridable Property AutoPopulateRegisters() As Boolean
        Get
            Return Me._autoPopulateRegisters
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._autoPopulateRegisters) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._autoPopulateRegisters.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._autoPopulateRegisters) IsNot Nothing) Then
                Me._autoPopulateRegisters = Value
                _items = Nothing
                OnPropertyChanged("AutoPopulateRegisters")
            End If
        End Set
    End Property

    ''' <summary>
    ''' RecountAllowance is declared Integer, and the loaders read it as Int32. These are the
    ''' same type, so no conversion happens.
    ''' </summary>
    Public Overridable Property RecountAllowance() As Integer
        Get
            Return Me._recountAllowance
        End Get
        Set(ByVal Value As Integer)
            ' Going from 0 to Int32.MinValue, as Empty does, is a change and raises the event.
            ' Nothing here rejects a negative allowance.
            If (CObj(Me._recountAllowance) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._recountAllowance.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._recountAllowance) IsNot Nothing) Then
                Me._recountAllowance = Value
                _items = Nothing
                OnPropertyChanged("RecountAllowance")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the only Boolean whose New() value is True. Assigning True to a fresh instance
    ''' raises nothing, while assigning False raises PropertyChanged and clears the cache.
    ''' </summary>
    Public Overridable Property ShowFinalMessage() As Boolean
        Get
            Return Me._showFinalMessage
        End Get
        Set(ByVal Value As Boolean)
            ' Because the field starts True, the first False assigned after New() is the first
            ' change this setter reports.
            If (CObj(Me._showFinalMessage) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showFinalMessage.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showFinalMessage) IsNot Nothing) Then
                Me._showFinalMessage = Value
                _items = Nothing
                OnPropertyChanged("ShowFinalMessage")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like Description, this path is Nothing from the reader fallback and String.Empty from
    ''' the dictionary fallback or Empty.
    ''' </summary>
    Public Overridable Property PrintOnVarianceFilePath() As String
        Get
            Return Me._printOnVarianceFilePath
        End Get
        Set(ByVal Value As String)
            ' The comparison is ordinal and case-sensitive, so "report.txt" replacing "Report.txt"
            ' counts as a change even where the file system would treat both names as one file.
            If (Me._printOnVarianceFilePath Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._printOnVarianceFilePath.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._printOnVarianceFilePath IsNot Nothing) Then
                Me._printOnVarianceFilePath = Value
                _items = Nothing
                OnPropertyChanged("PrintOnVarianceFilePath")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ShowBankingInfo and BankingDenominationCutoff are stored separately. Turning this off leaves
    ''' the cutoff text in place.
    ''' </summary>
    Public Overridable Property ShowBankingInfo() As Boolean
        Get
            Return Me._showBankingInfo
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showBankingInfo) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showBankingInfo.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showBankingInfo) IsNot Nothing) Then
                Me._showBankingInfo = Value
                _items = Nothing
                OnPropertyChanged("ShowBankingInfo")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is held as a string, not a number. It has the same Nothing versus String.Empty
    ''' split between the two loaders.
    ''' </summary>
    Public Overridable Property BankingDenominationCutoff() As String
        Get
            Return Me._bankingDenominationCutoff
        End Get
        Set(ByVal Value As String)
            ' Whitespace counts in the ordinal test. " 5" over "5" raises PropertyChanged and
            ' stores the padded text, and nothing here trims it.
            If (Me._bankingDenominationCutoff Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._bankingDenominationCutoff.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._bankingDenominationCutoff IsNot Nothing) Then
                Me._bankingDenominationCutoff = Value
                _items = Nothing
                OnPropertyChanged("BankingDenominationCutoff")
            End If
        End Set
    End Property

    ''' <summary>
    ''' UseChangeFund does not drive ShowChangeFundDetail. ShowChangeFundDetail can be True while
    ''' this is False, and the class stores that pair unchanged.
    ''' </summary>
    Public Overridable Property UseChangeFund() As Boolean
        Get
            Return Me._useChangeFund
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._useChangeFund) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._useChangeFund.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._useChangeFund) IsNot Nothing) Then
                Me._useChangeFund = Value
                _items = Nothing
                OnPropertyChanged("UseChangeFund")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ChangeReceiveCashCountDisplay and ChangeRebankCashCountDisplay are separate Bytes from
    ''' CashCountDisplay. Setting one never copies its value to the others.
    ''' </summary>
    Public Overridable Property ChangeReceiveCashCountDisplay() As Byte
        Get
            Return Me._changeReceiveCashCountDisplay
        End Get
        Set(ByVal Value As Byte)
            If (CObj(Me._changeReceiveCashCountDisplay) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._changeReceiveCashCountDisplay.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._changeReceiveCashCountDisplay) IsNot Nothing) Then
                Me._changeReceiveCashCountDisplay = Value
                _items = Nothing
                OnPropertyChanged("ChangeReceiveCashCountDisplay")
            End If
        End Set
    End Property

    Public Overridable Property ChangeRebankCashCountDisplay() As Byte
        Get
            Return Me._changeRebankCashCountDisplay
        End Get
        Set(ByVal Value As Byte)
            If (CObj(Me._changeRebankCashCountDisplay) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._changeRebankCashCountDisplay.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._changeRebankCashCountDisplay) IsNot Nothing) Then
                Me._changeRebankCashCountDisplay = Value
                _items = Nothing
                OnPropertyChanged("ChangeRebankCashCountDisplay")
            End If
        End Set
    End Property

    Public Overridable Property ShowWitnessForChangeReceive() As Boolean
        Get
            Return Me._showWitnessForChangeReceive
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showWitnessForChangeReceive) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showWitnessForChangeReceive.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showWitnessForChangeReceive) IsNot Nothing) Then
                Me._showWitnessForChangeReceive = Value
                _items = Nothing
                OnPropertyChanged("ShowWitnessForChangeReceive")
            End If
        End Set
    End Property

    Public Overridable Property ShowWitnessForChangeRebank() As Boolean
        Get
            Return Me._showWitnessForChangeRebank
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showWitnessForChangeRebank) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showWitnessForChangeRebank.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showWitnessForChangeRebank) IsNot Nothing) Then
                Me._showWitnessForChangeRebank = Value
                _items = Nothing
                OnPropertyChanged("ShowWitnessForChangeRebank")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like every setting here, SyncOffline is only stored, loaded, copied into Items and listed by
    ''' PropertyInformation. No behaviour in this class depends on its value.
    ''' </summary>
    Public Overridable Property SyncOffline() As Boolean
        Get
            Return Me._syncOffline
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._syncOffline) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._syncOffline.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._syncOffline) IsNot Nothing) Then
                Me._syncOffline = Value
                _items = Nothing
                OnPropertyChanged("SyncOffline")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SingleAuthorisationButton and EnforceSeparateAuthorisingUsers are independent flags. Both
    ''' can be True at once, and nothing in this class reconciles them.
    ''' </summary>
    Public Overridable Property SingleAuthorisationButton() As Boolean
        Get
            Return Me._singleAuthorisationButton
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._singleAuthorisationButton) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._singleAuthorisationButton.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._singleAuthorisationButton) IsNot Nothing) Then
                Me._singleAuthorisationButton = Value
                _items = Nothing
                OnPropertyChanged("SingleAuthorisationButton")
            End If
        End Set
    End Property

    Public Overridable Property AllowBagNumberEdit() As Boolean
        Get
            Return Me._allowBagNumberEdit
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._allowBagNumberEdit) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._allowBagNumberEdit.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._allowBagNumberEdit) IsNot Nothing) Then
                Me._allowBagNumberEdit = Value
                _items = Nothing
                OnPropertyChanged("AllowBagNumberEdit")
            End If
        End Set
    End Property

    Public Overridable Property ShowTargetStoreFloat() As Boolean
        Get
            Return Me._showTargetStoreFloat
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showTargetStoreFloat) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showTargetStoreFloat.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showTargetStoreFloat) IsNot Nothing) Then
                Me._showTargetStoreFloat = Value
                _items = Nothing
                OnPropertyChanged("ShowTargetStoreFloat")
            End If
        End Set
    End Property

    Public Overridable Property RegisterConfirmationEnabled() As Boolean
        Get
            Return Me._registerConfirmationEnabled
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._registerConfirmationEnabled) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._registerConfirmationEnabled.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._registerConfirmationEnabled) IsNot Nothing) Then
                Me._registerConfirmationEnabled = Value
                _items = Nothing
                OnPropertyChanged("RegisterConfirmationEnabled")
            End If
        End Set
    End Property

    Public Overridable Property EnforceSeparateAuthorisingUsers() As Boolean
        Get
            Return Me._enforceSeparateAuthorisingUsers
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._enforceSeparateAuthorisingUsers) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._enforceSeparateAuthorisingUsers.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._enforceSeparateAuthorisingUsers) IsNot Nothing) Then
                Me._enforceSeparateAuthorisingUsers = Value
                _items = Nothing
                OnPropertyChanged("EnforceSeparateAuthorisingUsers")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This name ends in Received, while the section flag is ShowChangeReceive. The same spelling
    ''' is used in the field, reader column, dictionary key, Items key and reflection string, so a
    ''' rename must change all of them together.
    ''' </summary>
    Public Overridable Property ShowCustom1OnChangeReceived() As Boolean
        Get
            Return Me._showCustom1OnChangeReceived
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showCustom1OnChangeReceived) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showCustom1OnChangeReceived.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showCustom1OnChangeReceived) IsNot Nothing) Then
                Me._showCustom1OnChangeReceived = Value
                _items = Nothing
                OnPropertyChanged("ShowCustom1OnChangeReceived")
            End If
        End Set
    End Property

    Public Overridable Property ShowCustom1OnChangeRebank() As Boolean
        Get
            Return Me._showCustom1OnChangeRebank
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showCustom1OnChangeRebank) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showCustom1OnChangeRebank.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showCustom1OnChangeRebank) IsNot Nothing) Then
                Me._showCustom1OnChangeRebank = Value
                _items = Nothing
                OnPropertyChanged("ShowCustom1OnChangeRebank")
            End If
        End Set
    End Property

    ''' <summary>
    ''' There is a ShowCustom2OnChangeRebank but no ShowCustom2OnChangeReceived among the settings.
    ''' The receive side has only the Custom1 flag.
    ''' </summary>
    Public Overridable Property ShowCustom2OnChangeRebank() As Boolean
        Get
            Return Me._showCustom2OnChangeRebank
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showCustom2OnChangeRebank) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showCustom2OnChangeRebank.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showCustom2OnChangeRebank) IsNot Nothing) Then
                Me._showCustom2OnChangeRebank = Value
                _items = Nothing
                OnPropertyChanged("ShowCustom2OnChangeRebank")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This flag constrains no numeric setting in this class. RecountAllowance and both tolerances
    ''' accept negative values whatever it holds.
    ''' </summary>
    Public Overridable Property AllowNegativeEntries() As Boolean
        Get
            Return Me._allowNegativeEntries
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._allowNegativeEntries) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._allowNegativeEntries.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._allowNegativeEntries) IsNot Nothing) Then
                Me._allowNegativeEntries = Value
                _items = Nothing
                OnPropertyChanged("AllowNegativeEntries")
            End If
        End Set
    End Property

    ''' <summary>
    ''' TabOrderChangeBeforeFloatCount is a Boolean and FloatTabOrder is a String. They are stored
    ''' separately, and neither is derived from or checked against the other.
    ''' </summary>
    Public Overridable Property TabOrderChangeBeforeFloatCount() As Boolean
        Get
            Return Me._tabOrderChangeBeforeFloatCount
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._tabOrderChangeBeforeFloatCount) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._tabOrderChangeBeforeFloatCount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._tabOrderChangeBeforeFloatCount) IsNot Nothing) Then
                Me._tabOrderChangeBeforeFloatCount = Value
                _items = Nothing
                OnPropertyChanged("TabOrderChangeBeforeFloatCount")
            End If
        End Set
    End Property

    Public Overridable Property ShowChangeFundDetail() As Boolean
        Get
            Return Me._showChangeFundDetail
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showChangeFundDetail) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showChangeFundDetail.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showChangeFundDetail) IsNot Nothing) Then
                Me._showChangeFundDetail = Value
                _items = Nothing
                OnPropertyChanged("ShowChangeFundDetail")
            End If
        End Set
    End Property

    Public Overridable Property LockPastFloatCount() As Boolean
        Get
            Return Me._lockPastFloatCount
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._lockPastFloatCount) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._lockPastFloatCount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._lockPastFloatCount) IsNot Nothing) Then
                Me._lockPastFloatCount = Value
                _items = Nothing
                OnPropertyChanged("LockPastFloatCount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' There is no ShowCustomField1 beside ShowCustomField2 and ShowCustomField3 in this class. The
    ''' Custom1 settings are the change-receive and change-rebank flags.
    ''' </summary>
    Public Overridable Property ShowCustomField2() As Boolean
        Get
            Return Me._showCustomField2
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showCustomField2) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showCustomField2.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showCustomField2) IsNot Nothing) Then
                Me._showCustomField2 = Value
                _items = Nothing
                OnPropertyChanged("ShowCustomField2")
            End If
        End Set
    End Property

    Public Overridable Property ShowCustomField3() As Boolean
        Get
            Return Me._showCustomField3
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showCustomField3) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showCustomField3.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showCustomField3) IsNot Nothing) Then
                Me._showCustomField3 = Value
                _items = Nothing
                OnPropertyChanged("ShowCustomField3")
            End If
        End Set
    End Property

    Public Overridable Property FloatCountAuthorizerPlacement() As Byte
        Get
            Return Me._floatCountAuthorizerPlacement
        End Get
        Set(ByVal Value As Byte)
            ' Any Byte from 0 to 255 is stored. This class defines no list of allowed placements,
            ' so a value such as 9 is accepted and later cached in Items like any other.
            If (CObj(Me._floatCountAuthorizerPlacement) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._floatCountAuthorizerPlacement.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._floatCountAuthorizerPlacement) IsNot Nothing) Then
                Me._floatCountAuthorizerPlacement = Value
                _items = Nothing
                OnPropertyChanged("FloatCountAuthorizerPlacement")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ShowCompareAmountDetail1, 2 and 3 are independent flags, and any of their eight combinations
    ''' is stored as given.
    ''' </summary>
    Public Overridable Property ShowCompareAmountDetail1() As Boolean
        Get
            Return Me._showCompareAmountDetail1
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showCompareAmountDetail1) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showCompareAmountDetail1.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showCompareAmountDetail1) IsNot Nothing) Then
                Me._showCompareAmountDetail1 = Value
                _items = Nothing
                OnPropertyChanged("ShowCompareAmountDetail1")
            End If
        End Set
    End Property

    Public Overridable Property ShowCompareAmountDetail2() As Boolean
        Get
            Return Me._showCompareAmountDetail2
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showCompareAmountDetail2) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showCompareAmountDetail2.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showCompareAmountDetail2) IsNot Nothing) Then
                Me._showCompareAmountDetail2 = Value
                _items = Nothing
                OnPropertyChanged("ShowCompareAmountDetail2")
            End If
        End Set
    End Property

    Public Overridable Property ShowCompareAmountDetail3() As Boolean
        Get
            Return Me._showCompareAmountDetail3
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._showCompareAmountDetail3) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._showCompareAmountDetail3.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showCompareAmountDetail3) IsNot Nothing) Then
                Me._showCompareAmountDetail3 = Value
                _items = Nothing
                OnPropertyChanged("ShowCompareAmountDetail3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This flag is independent of AllowVariance and both tolerances. No arithmetic in this class
    ''' uses it.
    ''' </summary>
    Public Overridable Property AddPettyCashForVariance() As Boolean
        Get
            Return Me._addPettyCashForVariance
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._addPettyCashForVariance) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._addPettyCashForVariance.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._addPettyCashForVariance) IsNot Nothing) Then
                Me._addPettyCashForVariance = Value
                _items = Nothing
                OnPropertyChanged("AddPettyCashForVariance")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The same Nothing versus String.Empty split between the loaders applies to FloatTabOrder.
    ''' </summary>
    Public Overridable Property FloatTabOrder() As String
        Get
            Return Me._floatTabOrder
        End Get
        Set(ByVal Value As String)
            ' Assigning Nothing over String.Empty fires the third clause and raises
            ' PropertyChanged. An instance from the dictionary loader or Empty therefore reports a
            ' change when FloatTabOrder is cleared to Nothing.
            If (Me._floatTabOrder Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._floatTabOrder.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._floatTabOrder IsNot Nothing) Then
                Me._floatTabOrder = Value
                _items = Nothing
                OnPropertyChanged("FloatTabOrder")
            End If
        End Set
    End Property

    Public Overridable Property IsSmartSafe() As Boolean
        Get
            Return Me._isSmartSafe
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(Me._isSmartSafe) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._isSmartSafe.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._isSmartSafe) IsNot Nothing) Then
                Me._isSmartSafe = Value
                _items = Nothing
                OnPropertyChanged("IsSmartSafe")
            End If
        End Set
    End Property

#End Region

#Region " Constructor "

    ''' <summary>
    ''' All fields keep their type defaults except ShowFinalMessage, which is True. That gives
    ''' ID 0, RecountAllowance 0, tolerances 0 and strings Nothing. This is not the same state
    ''' as Empty, which uses the MinValue markers and String.Empty.
    ''' </summary>
    Public Sub New()
        ' VB runs field initializers right after this base call, so _showFinalMessage becomes True
        ' before the constructor returns. Every other field keeps its type default.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Parameters follow the field order, and more than forty of them are Boolean. Swapping two
    ''' same-typed arguments at a call site compiles and silently stores the wrong settings.
    ''' Adding a setting changes this signature, so every positional caller has to be updated.
    ''' </summary>
    Public Sub New( _
        ByVal floatCountSettingsID As Int32, _
        ByVal description As String, _
        ByVal useBlindCount As Boolean, _
        ByVal cashCountDisplay As Byte, _
        ByVal allowRelease As Boolean, _
        ByVal allowVariance As Boolean, _
        ByVal showRegisters As Boolean, _
        ByVal showLooseCoins As Boolean, _
        ByVal showWitnessForMorning As Boolean, _
        ByVal showWitnessForChangeOver As Boolean, _
        ByVal showWitnessForNight As Boolean, _
        ByVal showChangeRebank As Boolean, _
        ByVal showChangeReceive As Boolean, _
        ByVal showChangeSwap As Boolean, _
        ByVal showChangeBagNo As Boolean, _
        ByVal changeBagNoDefaultValue As String, _
        ByVal varianceToleranceForReason As Decimal, _
        ByVal varianceToleranceForNotification As Decimal, _
        ByVal showDisclaimers As Boolean, _
        ByVal showComment As Boolean, _
        ByVal autoPopulateRegisters As Boolean, _
        ByVal recountAllowance As Integer, _
        ByVal showFinalMessage As Boolean, _
        ByVal printOnVarianceFilePath As String, _
        ByVal showBankingInfo As Boolean, _
        ByVal bankingDenominationCutoff As String, _
        ByVal useChangeFund As Boolean, _
        ByVal changeReceiveCashCountDisplay As Byte, _
        ByVal changeRebankCashCountDisplay As Byte, _
        ByVal showWitnessForChangeReceive As Boolean, _
        ByVal showWitnessForChangeRebank As Boolean, _
        ByVal syncOffline As Boolean, _
        ByVal singleAuthorisationButton As Boolean, _
        ByVal allowBagNumberEdit As Boolean, _
        ByVal showTargetStoreFloat As Boolean, _
        ByVal registerConfirmationEnabled As Boolean, _
        ByVal enforceSeparateAuthorisingUsers As Boolean, _
        ByVal showCustom1OnChangeReceived As Boolean, _
        ByVal showCustom1OnChangeRebank As Boolean, _
        ByVal showCustom2OnChangeRebank As Boolean, _
        ByVal allowNegativeEntries As Boolean, _
        ByVal tabOrderChangeBeforeFloatCount As Boolean, _
        ByVal showChangeFundDetail As Boolean, _
        ByVal lockPastFloatCount As Boolean, _
        ByVal showCustomField2 As Boolean, _
        ByVal showCustomField3 As Boolean, _
        ByVal floatCountAuthorizerPlacement As Byte, _
        ByVal showCompareAmountDetail1 As Boolean, _
        ByVal showCompareAmountDetail2 As Boolean, _
        ByVal showCompareAmountDetail3 As Boolean, _
        ByVal addPettyCashForVariance As Boolean, _
        ByVal floatTabOrder As String, _
        ByVal isSmartSafe As Boolean _
        )
        ' After this call the field initializer sets _showFinalMessage to True. The assignment
        ' from the showFinalMessage argument further down then overwrites it, so passing False
        ' yields False.
        MyBase.New()
        ' The fields are assigned directly. No PropertyChanged is raised, no values are
        ' checked, and _items stays Nothing.
        Me._floatCountSettingsID = floatCountSettingsID
        ' Unlike the setter, no comparison runs here, so Nothing, String.Empty and any text pass
        ' straight into the field.
        Me._description = description
        Me._useBlindCount = useBlindCount
        ' The value arrives already converted to Byte. An out-of-range Integer fails in the
        ' caller's conversion, before this constructor is entered.
        Me._cashCountDisplay = cashCountDisplay
        Me._allowRelease = allowRelease
        Me._allowVariance = allowVariance
        Me._showRegisters = showRegisters
        Me._showLooseCoins = showLooseCoins
        Me._showWitnessForMorning = showWitnessForMorning
        Me._showWitnessForChangeOver = showWitnessForChangeOver
        Me._showWitnessForNight = showWitnessForNight
        Me._showChangeRebank = showChangeRebank
        Me._showChangeReceive = showChangeReceive
        Me._showChangeSwap = showChangeSwap
        Me._showChangeBagNo = showChangeBagNo
        ' Strings are stored exactly as given, including Nothing. This constructor applies
        ' none of the loaders' fallbacks.
        Me._changeBagNoDefaultValue = changeBagNoDefaultValue
        ' The tolerances are stored as passed. Passing 0 stores 0, not the Decimal.MinValue
        ' marker used by the loaders and Empty.
        Me._varianceToleranceForReason = varianceToleranceForReason
        Me._varianceToleranceForNotification = varianceToleranceForNotification
        Me._showDisclaimers = showDisclaimers
        Me._showComment = showComment
        Me._autoPopulateRegisters = autoPopulateRegisters
        ' Any Integer is stored without a range check, including Int32.MinValue or any other
        ' negative value.
        Me._recountAllowance = recountAllowance
        Me._showFinalMessage = showFinalMessage
        Me._printOnVarianceFilePath = printOnVarianceFilePath
        Me._showBankingInfo = showBankingInfo
        Me._bankingDenominationCutoff = bankingDenominationCutoff
        Me._useChangeFund = useChangeFund
        Me._changeReceiveCashCountDisplay = changeReceiveCashCountDisplay
        Me._changeRebankCashCountDisplay = changeRebankCashCountDisplay
        Me._showWitnessForChangeReceive = showWitnessForChangeReceive
        Me._showWitnessForChangeRebank = showWitnessForChangeRebank
        Me._syncOffline = syncOffline
        Me._singleAuthorisationButton = singleAuthorisationButton
        Me._allowBagNumberEdit = allowBagNumberEdit
        Me._showTargetStoreFloat = showTargetStoreFloat
        Me._registerConfirmationEnabled = registerConfirmationEnabled
        Me._enforceSeparateAuthorisingUsers = enforceSeparateAuthorisingUsers
        Me._showCustom1OnChangeReceived = showCustom1OnChangeReceived
        Me._showCustom1OnChangeRebank = showCustom1OnChangeRebank
        Me._showCustom2OnChangeRebank = showCustom2OnChangeRebank
        Me._allowNegativeEntries = allowNegativeEntries
        Me._tabOrderChangeBeforeFloatCount = tabOrderChangeBeforeFloatCount
        Me._showChangeFundDetail = showChangeFundDetail
        Me._lockPastFloatCount = lockPastFloatCount
        Me._showCustomField2 = showCustomField2
        Me._showCustomField3 = showCustomField3
        Me._floatCountAuthorizerPlacement = floatCountAuthorizerPlacement
        Me._showCompareAmountDetail1 = showCompareAmountDetail1
        Me._showCompareAmountDetail2 = showCompareAmountDetail2
        Me._showCompareAmountDetail3 = showCompareAmountDetail3
        Me._addPettyCashForVariance = addPettyCashForVariance
        Me._floatTabOrder = floatTabOrder
        Me._isSmartSafe = isSmartSafe
    End Sub

#End Region

#Region " Constructor based on IDataReader "

    ''' <summary>
    ''' This overload closes the reader once this row is loaded. To read several rows from one
    ''' reader, use the two-argument overload with False, because reads after Close fail.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Me.New has to be the first statement of a constructor. The chained overload makes the
        ' MyBase.New call, so this one does not.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' closeAfterRead decides who owns the reader. True lets this constructor close it; False
    ''' leaves it open for the caller.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Nothing in this constructor calls Read. The caller has to position the reader on the row
        ' to load before passing it in.
        MyBase.New()

        ' Each value is looked up by a column name equal to its property name. The last
        ' argument is the fallback handed to DataHelper. The fallbacks match Empty's markers,
        ' except that strings fall back to Nothing here.
        Me._floatCountSettingsID = DataHelper.TryGetValueFromReader(Of Int32)(reader, "FloatCountSettingsID", Int32.MinValue)
        ' The String fallback is Nothing here but String.Empty in the dictionary constructor.
        ' Callers that test for "no value" need to allow for both.
        Me._description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        Me._useBlindCount = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UseBlindCount", False)
        ' The fallback 0 is an Integer constant. Option Strict still accepts it as the Byte
        ' argument, because a constant within 0 to 255 narrows implicitly. A fallback of 256 would
        ' not compile.
        Me._cashCountDisplay = DataHelper.TryGetValueFromReader(Of Byte)(reader, "CashCountDisplay", 0)
        Me._allowRelease = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AllowRelease", False)
        Me._allowVariance = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AllowVariance", False)
        Me._showRegisters = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowRegisters", False)
        Me._showLooseCoins = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowLooseCoins", False)
        Me._showWitnessForMorning = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowWitnessForMorning", False)
        Me._showWitnessForChangeOver = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowWitnessForChangeOver", False)
        Me._showWitnessForNight = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowWitnessForNight", False)
        Me._showChangeRebank = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowChangeRebank", False)
        Me._showChangeReceive = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowChangeReceive", False)
        Me._showChangeSwap = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowChangeSwap", False)
        Me._showChangeBagNo = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowChangeBagNo", False)
        ' The fallback is Nothing here but String.Empty in the dictionary loader and Empty.
        ' PrintOnVarianceFilePath, BankingDenominationCutoff and FloatTabOrder below follow the
        ' same pattern.
        Me._changeBagNoDefaultValue = DataHelper.TryGetValueFromReader(Of String)(reader, "ChangeBagNoDefaultValue", Nothing)
        ' The Decimal.MinValue fallback matches Empty, so an instance loaded without a
        ' tolerance compares equal to Empty on this field.
        Me._varianceToleranceForReason = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "VarianceToleranceForReason", Decimal.MinValue)
        Me._varianceToleranceForNotification = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "VarianceToleranceForNotification", Decimal.MinValue)
        Me._showDisclaimers = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowDisclaimers", False)
        Me._showComment = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowComment", False)
        Me._autoPopulateRegisters = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AutoPopulateRegisters", False)
        ' Reading as Int32 matches the Integer field exactly. Int32.MinValue is the same
        ' marker that Empty sets.
        Me._recountAllowance = DataHelper.TryGetValueFromReader(Of Int32)(reader, "RecountAllowance", Int32.MinValue)
        ' True is the fallback here, matching the field initializer and Empty. A missing
        ' column therefore turns the final message on rather than off.
        Me._showFinalMessage = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowFinalMessage", True)
        Me._printOnVarianceFilePath = DataHelper.TryGetValueFromReader(Of String)(reader, "PrintOnVarianceFilePath", Nothing)
        Me._showBankingInfo = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowBankingInfo", False)
        Me._bankingDenominationCutoff = DataHelper.TryGetValueFromReader(Of String)(reader, "BankingDenominationCutoff", Nothing)
        Me._useChangeFund = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UseChangeFund", False)
        Me._changeReceiveCashCountDisplay = DataHelper.TryGetValueFromReader(Of Byte)(reader, "ChangeReceiveCashCountDisplay", 0)
        Me._changeRebankCashCountDisplay = DataHelper.TryGetValueFromReader(Of Byte)(reader, "ChangeRebankCashCountDisplay", 0)
        Me._showWitnessForChangeReceive = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowWitnessForChangeReceive", False)
        Me._showWitnessForChangeRebank = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowWitnessForChangeRebank", False)
        Me._syncOffline = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "SyncOffline", False)
        Me._singleAuthorisationButton = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "SingleAuthorisationButton", False)
        Me._allowBagNumberEdit = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AllowBagNumberEdit", False)
        Me._showTargetStoreFloat = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowTargetStoreFloat", False)
        Me._registerConfirmationEnabled = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "RegisterConfirmationEnabled", False)
        Me._enforceSeparateAuthorisingUsers = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "EnforceSeparateAuthorisingUsers", False)
        Me._showCustom1OnChangeReceived = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowCustom1OnChangeReceived", False)
        Me._showCustom1OnChangeRebank = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowCustom1OnChangeRebank", False)
        Me._showCustom2OnChangeRebank = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowCustom2OnChangeRebank", False)
        Me._allowNegativeEntries = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AllowNegativeEntries", False)
        Me._tabOrderChangeBeforeFloatCount = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "TabOrderChangeBeforeFloatCount", False)
        Me._showChangeFundDetail = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowChangeFundDetail", False)
        Me._lockPastFloatCount = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "LockPastFloatCount", False)
        Me._showCustomField2 = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowCustomField2", False)
        Me._showCustomField3 = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowCustomField3", False)
        ' The last Byte column. Its type argument must stay Byte, because Option Strict rejects
        ' assigning a wider result such as Integer to this Byte field.
        Me._floatCountAuthorizerPlacement = DataHelper.TryGetValueFromReader(Of Byte)(reader, "FloatCountAuthorizerPlacement", 0)
        Me._showCompareAmountDetail1 = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowCompareAmountDetail1", False)
        Me._showCompareAmountDetail2 = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowCompareAmountDetail2", False)
        Me._showCompareAmountDetail3 = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowCompareAmountDetail3", False)
        Me._addPettyCashForVariance = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AddPettyCashForVariance", False)
        ' The reader fallback for the last string column is Nothing, as for the other string
        ' columns on this path.
        Me._floatTabOrder = DataHelper.TryGetValueFromReader(Of String)(reader, "FloatTabOrder", Nothing)
        ' This is the last column read. After it, every field holds either a reader value or its
        ' fallback, and only then does the optional Close run.
        Me._isSmartSafe = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsSmartSafe", False)

        ' Close is reached only after every read above returns. If one of them throws, the
        ' reader is still open and the caller must close it.
        If closeAfterRead Then
            ' This call is skipped when closeAfterRead is False, and the reader stays on the same
            ' row. The caller then calls Read before constructing the next instance from it.
            reader.Close()
        End If
    End Sub

#End Region

#Region " Constructor based on IDictionary "

    ''' <summary>
    ''' This constructor uses the same keys and fallbacks as the reader constructor, except that
    ''' strings fall back to String.Empty, which matches Empty. No reader is involved, so there
    ''' is nothing to close.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The parameter is the non-generic IDictionary, so every value arrives as Object and each
        ' lookup below names its target type. Another instance's Items can be passed here, since
        ' Dictionary(Of String, Object) implements IDictionary and uses the same keys.
        MyBase.New()

        ' Keys are exactly the property names, the same strings used as reader columns and Items
        ' keys. With a dictionary built on the default comparer, a key in different case is a
        ' different key.
        Me._floatCountSettingsID = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "FloatCountSettingsID", Int32.MinValue)
        ' String.Empty here versus Nothing in the reader constructor is the one systematic
        ' difference between the two load paths.
        Me._description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        Me._useBlindCount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UseBlindCount", False)
        Me._cashCountDisplay = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "CashCountDisplay", 0)
        Me._allowRelease = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AllowRelease", False)
        Me._allowVariance = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AllowVariance", False)
        Me._showRegisters = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowRegisters", False)
        Me._showLooseCoins = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowLooseCoins", False)
        Me._showWitnessForMorning = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowWitnessForMorning", False)
        Me._showWitnessForChangeOver = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowWitnessForChangeOver", False)
        Me._showWitnessForNight = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowWitnessForNight", False)
        Me._showChangeRebank = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowChangeRebank", False)
        Me._showChangeReceive = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowChangeReceive", False)
        Me._showChangeSwap = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowChangeSwap", False)
        Me._showChangeBagNo = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowChangeBagNo", False)
        ' The fallback is String.Empty here, while the reader loader uses Nothing for the same
        ' key.
        Me._changeBagNoDefaultValue = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ChangeBagNoDefaultValue", String.Empty)
        ' The Decimal.MinValue fallback is identical to the reader loader's and to Empty's value.
        Me._varianceToleranceForReason = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "VarianceToleranceForReason", Decimal.MinValue)
        Me._varianceToleranceForNotification = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "VarianceToleranceForNotification", Decimal.MinValue)
        Me._showDisclaimers = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowDisclaimers", False)
        Me._showComment = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowComment", False)
        Me._autoPopulateRegisters = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AutoPopulateRegisters", False)
        ' The Int32.MinValue fallback is the same as the reader loader's and Empty's, whereas
        ' New() alone would leave 0.
        Me._recountAllowance = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "RecountAllowance", Int32.MinValue)

        ' True is the fallback for ShowFinalMessage, as in the reader constructor and Empty.
        Me._showFinalMessage = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowFinalMessage", True)

        Me._printOnVarianceFilePath = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PrintOnVarianceFilePath", String.Empty)
        Me._showBankingInfo = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowBankingInfo", False)
        Me._bankingDenominationCutoff = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BankingDenominationCutoff", String.Empty)
        Me._useChangeFund = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UseChangeFund", False)
        Me._changeReceiveCashCountDisplay = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "ChangeReceiveCashCountDisplay", 0)
        Me._changeRebankCashCountDisplay = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "ChangeRebankCashCountDisplay", 0)
        Me._showWitnessForChangeReceive = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowWitnessForChangeReceive", False)
        Me._showWitnessForChangeRebank = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowWitnessForChangeRebank", False)
        Me._syncOffline = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "SyncOffline", False)
        Me._singleAuthorisationButton = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "SingleAuthorisationButton", False)
        Me._allowBagNumberEdit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AllowBagNumberEdit", False)
        Me._showTargetStoreFloat = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowTargetStoreFloat", False)
        Me._registerConfirmationEnabled = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "RegisterConfirmationEnabled", False)
        Me._enforceSeparateAuthorisingUsers = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "EnforceSeparateAuthorisingUsers", False)
        Me._showCustom1OnChangeReceived = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowCustom1OnChangeReceived", False)
        Me._showCustom1OnChangeRebank = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowCustom1OnChangeRebank", False)
        Me._showCustom2OnChangeRebank = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowCustom2OnChangeRebank", False)
        Me._allowNegativeEntries = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AllowNegativeEntries", False)
        Me._tabOrderChangeBeforeFloatCount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "TabOrderChangeBeforeFloatCount", False)
        Me._showChangeFundDetail = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowChangeFundDetail", False)
        Me._lockPastFloatCount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "LockPastFloatCount", False)
        Me._showCustomField2 = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowCustomField2", False)
        Me._showCustomField3 = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowCustomField3", False)
        ' The Byte fallback 0 relies on the same constant-narrowing rule as in the reader loader.
        Me._floatCountAuthorizerPlacement = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "FloatCountAuthorizerPlacement", 0)

        Me._showCompareAmountDetail1 = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowCompareAmountDetail1", False)
        Me._showCompareAmountDetail2 = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowCompareAmountDetail2", False)
        Me._showCompareAmountDetail3 = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowCompareAmountDetail3", False)
        Me._addPettyCashForVariance = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AddPettyCashForVariance", False)
        ' The last string key, with the String.Empty fallback shared by all string keys in this
        ' constructor.
        Me._floatTabOrder = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FloatTabOrder", String.Empty)
        ' This is the last key looked up. This constructor has no counterpart to the reader
        ' overload's Close step.
        Me._isSmartSafe = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsSmartSafe", False)
    End Sub

#End Region

#Region " Items "
    ''' <summary>
    ''' XmlIgnore keeps the cached map out of XmlSerializer output. XmlSerializer cannot handle
    ''' Dictionary types, and the public properties already carry the same values.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built once and reused until a setter clears _items. A
            ' dictionary already handed out is not updated by later changes, and writing to it
            ' does not change any field. The next changing setter discards it.
            If Me._items Is Nothing Then
                ' The dictionary is built with the default comparer, so keys are case-sensitive.
                ' Items("description") throws KeyNotFoundException, while Items("Description")
                ' returns the value. The dictionary grows as the 53 entries are added.
                Me._items = New Dictionary(Of String, Object)

                ' Keys must equal the property names. Dictionary.Add throws ArgumentException
                ' on a repeated key, so a duplicated line fails on the first Items read.
                ' Value-type fields are boxed here, so each entry is a copy taken at build
                ' time.
                Me._items.Add("FloatCountSettingsID", Me._floatCountSettingsID)
                ' A Nothing Description is stored as a Nothing value, since Dictionary rejects
                ' only null keys. A reader-loaded instance with no description therefore has this
                ' key with value Nothing, not a missing key.
                Me._items.Add("Description", Me._description)
                Me._items.Add("UseBlindCount", Me._useBlindCount)
                ' The value is boxed as Byte, and unboxing must use that exact type.
                ' DirectCast(Items("CashCountDisplay"), Integer) throws InvalidCastException,
                ' while CInt or DirectCast to Byte works.
                Me._items.Add("CashCountDisplay", Me._cashCountDisplay)
                Me._items.Add("AllowRelease", Me._allowRelease)
                Me._items.Add("AllowVariance", Me._allowVariance)
                Me._items.Add("ShowRegisters", Me._showRegisters)
                Me._items.Add("ShowLooseCoins", Me._showLooseCoins)
                Me._items.Add("ShowWitnessForMorning", Me._showWitnessForMorning)
                Me._items.Add("ShowWitnessForChangeOver", Me._showWitnessForChangeOver)
                Me._items.Add("ShowWitnessForNight", Me._showWitnessForNight)
                Me._items.Add("ShowChangeRebank", Me._showChangeRebank)
                Me._items.Add("ShowChangeReceive", Me._showChangeReceive)
                Me._items.Add("ShowChangeSwap", Me._showChangeSwap)
                Me._items.Add("ShowChangeBagNo", Me._showChangeBagNo)
                ' String values are references. Since String is immutable, the entry keeps the
                ' text it had when the cache was built.
                Me._items.Add("ChangeBagNoDefaultValue", Me._changeBagNoDefaultValue)
                ' Unset tolerances appear here as Decimal.MinValue, and an unset
                ' RecountAllowance as Int32.MinValue. Anything consuming Items receives those
                ' markers as ordinary numbers.
                Me._items.Add("VarianceToleranceForReason", Me._varianceToleranceForReason)
                Me._items.Add("VarianceToleranceForNotification", Me._varianceToleranceForNotification)
                Me._items.Add("ShowDisclaimers", Me._showDisclaimers)
                Me._items.Add("ShowComment", Me._showComment)
                Me._items.Add("AutoPopulateRegisters", Me._autoPopulateRegisters)
                ' The value is boxed as Int32, so DirectCast to Integer succeeds here; Integer and
                ' Int32 are the same type.
                Me._items.Add("RecountAllowance", Me._recountAllowance)
                ' For an instance made with New(), this entry is True unless ShowFinalMessage was
                ' later set to False.
                Me._items.Add("ShowFinalMessage", Me._showFinalMessage)
                Me._items.Add("PrintOnVarianceFilePath", Me._printOnVarianceFilePath)
                Me._items.Add("ShowBankingInfo", Me._showBankingInfo)
                Me._items.Add("BankingDenominationCutoff", Me._bankingDenominationCutoff)
                Me._items.Add("UseChangeFund", Me._useChangeFund)
                Me._items.Add("ChangeReceiveCashCountDisplay", Me._changeReceiveCashCountDisplay)
                Me._items.Add("ChangeRebankCashCountDisplay", Me._changeRebankCashCountDisplay)
                Me._items.Add("ShowWitnessForChangeReceive", Me._showWitnessForChangeReceive)
                Me._items.Add("ShowWitnessForChangeRebank", Me._showWitnessForChangeRebank)
                Me._items.Add("SyncOffline", Me._syncOffline)
                Me._items.Add("SingleAuthorisationButton", Me._singleAuthorisationButton)
                Me._items.Add("AllowBagNumberEdit", Me._allowBagNumberEdit)
                Me._items.Add("ShowTargetStoreFloat", Me._showTargetStoreFloat)
                Me._items.Add("RegisterConfirmationEnabled", Me._registerConfirmationEnabled)
                Me._items.Add("EnforceSeparateAuthorisingUsers", Me._enforceSeparateAuthorisingUsers)
                Me._items.Add("ShowCustom1OnChangeReceived", Me._showCustom1OnChangeReceived)
                Me._items.Add("ShowCustom1OnChangeRebank", Me._showCustom1OnChangeRebank)
                Me._items.Add("ShowCustom2OnChangeRebank", Me._showCustom2OnChangeRebank)
                Me._items.Add("AllowNegativeEntries", Me._allowNegativeEntries)
                Me._items.Add("TabOrderChangeBeforeFloatCount", Me._tabOrderChangeBeforeFloatCount)
                Me._items.Add("ShowChangeFundDetail", Me._showChangeFundDetail)
                Me._items.Add("LockPastFloatCount", Me._lockPastFloatCount)
                Me._items.Add("ShowCustomField2", Me._showCustomField2)
                Me._items.Add("ShowCustomField3", Me._showCustomField3)
                ' This is the fourth boxed Byte entry, and the same exact-type unboxing rule as
                ' for CashCountDisplay applies.
                Me._items.Add("FloatCountAuthorizerPlacement", Me._floatCountAuthorizerPlacement)
                Me._items.Add("ShowCompareAmountDetail1", Me._showCompareAmountDetail1)
                Me._items.Add("ShowCompareAmountDetail2", Me._showCompareAmountDetail2)
                Me._items.Add("ShowCompareAmountDetail3", Me._showCompareAmountDetail3)
                Me._items.Add("AddPettyCashForVariance", Me._addPettyCashForVariance)
                Me._items.Add("FloatTabOrder", Me._floatTabOrder)
                ' The 53rd and last entry, so once every Add succeeds the returned dictionary's
                ' Count is 53.
                Me._items.Add("IsSmartSafe", Me._isSmartSafe)
            End If
            ' The same instance is returned on every read until a setter clears _items.
            Return Me._items
        End Get
    End Property
#End Region

#Region " Properties Information "

    ''' <summary>
    ''' This is a shared default instance holding the unset markers: Int32.MinValue for the ID
    ''' and RecountAllowance, Decimal.MinValue for both tolerances, String.Empty for every
    ''' string, 0 for the Byte settings, and False for the flags except ShowFinalMessage, which
    ''' is True. Every call returns the same object, so a property changed on it is changed for
    ''' every other user of Empty.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As FloatCountSettings
        Get
            ' The instance is built on first access only; later calls skip this block.
            If _empty Is Nothing Then
                ' The instance stays local until every setter has run. If any setter threw, _empty
                ' would stay Nothing and the next access would start again from a fresh instance.
                Dim emptyInstance As New FloatCountSettings
                ' Values go through the setters, not the fields. Each value that differs from
                ' the New() default raises OnPropertyChanged and clears _items. Values equal
                ' to the default raise nothing: the False flags, the 0 Bytes and
                ' ShowFinalMessage's True.
                With emptyInstance
                    ' This raises PropertyChanged, since Int32.MinValue differs from New()'s 0.
                    ' Nine assignments in this block differ from the New() defaults and raise the
                    ' event: this one, the five strings, both tolerances and RecountAllowance.
                    .FloatCountSettingsID = Int32.MinValue
                    ' Nothing to String.Empty counts as a change in the string setter. This
                    ' assignment therefore raises PropertyChanged and leaves Empty with
                    ' String.Empty rather than the reader fallback's Nothing.
                    .Description = String.Empty
                    .UseBlindCount = False
                    .CashCountDisplay = 0
                    .AllowRelease = False
                    .AllowVariance = False
                    .ShowRegisters = False
                    .ShowLooseCoins = False
                    .ShowWitnessForMorning = False
                    .ShowWitnessForChangeOver = False
                    .ShowWitnessForNight = False
                    .ShowChangeRebank = False
                    .ShowChangeReceive = False
                    .ShowChangeSwap = False
                    .ShowChangeBagNo = False
                    .ChangeBagNoDefaultValue = String.Empty
                    ' Decimal.MinValue rather than 0, so Empty matches what both loaders
                    ' produce when no tolerance is available.
                    .VarianceToleranceForReason = Decimal.MinValue
                    .VarianceToleranceForNotification = Decimal.MinValue
                    .ShowDisclaimers = False
                    .ShowComment = False
                    .AutoPopulateRegisters = False
                    ' Int32.MinValue rather than 0, matching both loaders' fallback. New()
                    ' alone leaves this at 0.
                    .RecountAllowance = Int32.MinValue
                    .ShowFinalMessage = True
                    .PrintOnVarianceFilePath = String.Empty
                    .ShowBankingInfo = False
                    .BankingDenominationCutoff = String.Empty
                    .UseChangeFund = False
                    .ChangeReceiveCashCountDisplay = 0
                    .ChangeRebankCashCountDisplay = 0
                    .ShowWitnessForChangeReceive = False
                    .ShowWitnessForChangeRebank = False
                    .SyncOffline = False
                    .SingleAuthorisationButton = False
                    .AllowBagNumberEdit = False
                    .ShowTargetStoreFloat = False
                    .RegisterConfirmationEnabled = False
                    .EnforceSeparateAuthorisingUsers = False
                    .ShowCustom1OnChangeReceived = False
                    .ShowCustom1OnChangeRebank = False
                    .ShowCustom2OnChangeRebank = False
                    .AllowNegativeEntries = False
                    .TabOrderChangeBeforeFloatCount = False
                    .ShowChangeFundDetail = False
                    .LockPastFloatCount = False
                    .ShowCustomField2 = False
                    .ShowCustomField3 = False
                    .FloatCountAuthorizerPlacement = 0
                    .ShowCompareAmountDetail1 = False
                    .ShowCompareAmountDetail2 = False
                    .ShowCompareAmountDetail3 = False
                    .AddPettyCashForVariance = False
                    ' This is the last String.Empty assignment and the last assignment in this
                    ' block that raises PropertyChanged. IsSmartSafe's False equals its default.
                    .FloatTabOrder = String.Empty
                    .IsSmartSafe = False
                End With
                ' The instance is published only after the With block completes, so the shared
                ' field never refers to an instance with only some settings assigned.
                _empty = emptyInstance
            End If
            ' Returns the same reference each time. An Is comparison against Empty succeeds for
            ' this object and fails for a separately loaded instance with identical values.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Returns the PropertyInfo of every setting, in the same order as Items. Each call builds
    ''' a new collection through reflection, so callers that use it often should keep the
    ''' result.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is created on every call, so changes a caller makes to it do not affect
        ' the next call's result.
        Dim propertyInfoList As New PropertyInfoCollection
        ' The type is fixed to FloatCountSettings, so properties added by a subclass are never
        ' listed. GetProperty returns Nothing for a misspelt or renamed name, and that Nothing
        ' is passed to Add rather than failing at this line.
        With GetType(FloatCountSettings)
            ' GetProperty with a name alone searches public instance and static members. Items and
            ' Empty are not requested, so the list holds only the 53 settings.
            propertyInfoList.Add(.GetProperty("FloatCountSettingsID"))
            propertyInfoList.Add(.GetProperty("Description"))
            propertyInfoList.Add(.GetProperty("UseBlindCount"))
            propertyInfoList.Add(.GetProperty("CashCountDisplay"))
            propertyInfoList.Add(.GetProperty("AllowRelease"))
            propertyInfoList.Add(.GetProperty("AllowVariance"))
            propertyInfoList.Add(.GetProperty("ShowRegisters"))
            propertyInfoList.Add(.GetProperty("ShowLooseCoins"))
            propertyInfoList.Add(.GetProperty("ShowWitnessForMorning"))
            propertyInfoList.Add(.GetProperty("ShowWitnessForChangeOver"))
            propertyInfoList.Add(.GetProperty("ShowWitnessForNight"))
            propertyInfoList.Add(.GetProperty("ShowChangeRebank"))
            propertyInfoList.Add(.GetProperty("ShowChangeReceive"))
            propertyInfoList.Add(.GetProperty("ShowChangeSwap"))
            propertyInfoList.Add(.GetProperty("ShowChangeBagNo"))
            propertyInfoList.Add(.GetProperty("ChangeBagNoDefaultValue"))
            ' This entry describes the property itself, with PropertyType Decimal. The collection
            ' carries no current values and none of the fallback markers.
            propertyInfoList.Add(.GetProperty("VarianceToleranceForReason"))
            propertyInfoList.Add(.GetProperty("VarianceToleranceForNotification"))
            propertyInfoList.Add(.GetProperty("ShowDisclaimers"))
            propertyInfoList.Add(.GetProperty("ShowComment"))
            propertyInfoList.Add(.GetProperty("AutoPopulateRegisters"))
            propertyInfoList.Add(.GetProperty("RecountAllowance"))
            propertyInfoList.Add(.GetProperty("ShowFinalMessage"))
            propertyInfoList.Add(.GetProperty("PrintOnVarianceFilePath"))
            propertyInfoList.Add(.GetProperty("ShowBankingInfo"))
            propertyInfoList.Add(.GetProperty("BankingDenominationCutoff"))
            propertyInfoList.Add(.GetProperty("UseChangeFund"))
            propertyInfoList.Add(.GetProperty("ChangeReceiveCashCountDisplay"))
            propertyInfoList.Add(.GetProperty("ChangeRebankCashCountDisplay"))
            propertyInfoList.Add(.GetProperty("ShowWitnessForChangeReceive"))
            propertyInfoList.Add(.GetProperty("ShowWitnessForChangeRebank"))
            propertyInfoList.Add(.GetProperty("SyncOffline"))
            propertyInfoList.Add(.GetProperty("SingleAuthorisationButton"))
            propertyInfoList.Add(.GetProperty("AllowBagNumberEdit"))
            propertyInfoList.Add(.GetProperty("ShowTargetStoreFloat"))
            propertyInfoList.Add(.GetProperty("RegisterConfirmationEnabled"))
            propertyInfoList.Add(.GetProperty("EnforceSeparateAuthorisingUsers"))
            propertyInfoList.Add(.GetProperty("ShowCustom1OnChangeReceived"))
            propertyInfoList.Add(.GetProperty("ShowCustom1OnChangeRebank"))
            propertyInfoList.Add(.GetProperty("ShowCustom2OnChangeRebank"))
            propertyInfoList.Add(.GetProperty("AllowNegativeEntries"))
            propertyInfoList.Add(.GetProperty("TabOrderChangeBeforeFloatCount"))
            propertyInfoList.Add(.GetProperty("ShowChangeFundDetail"))
            propertyInfoList.Add(.GetProperty("LockPastFloatCount"))
            propertyInfoList.Add(.GetProperty("ShowCustomField2"))
            propertyInfoList.Add(.GetProperty("ShowCustomField3"))
            propertyInfoList.Add(.GetProperty("FloatCountAuthorizerPlacement"))
            propertyInfoList.Add(.GetProperty("ShowCompareAmountDetail1"))
            propertyInfoList.Add(.GetProperty("ShowCompareAmountDetail2"))
            propertyInfoList.Add(.GetProperty("ShowCompareAmountDetail3"))
            propertyInfoList.Add(.GetProperty("AddPettyCashForVariance"))
            propertyInfoList.Add(.GetProperty("FloatTabOrder"))
            ' The last entry, matching IsSmartSafe's place at the end of Items, the constructors
            ' and Empty.
            propertyInfoList.Add(.GetProperty("IsSmartSafe"))
        End With
        ' The collection holds one entry per setting, in the order they were added.
        Return propertyInfoList
    End Function

    ''' <summary>
    ''' Reader columns are named after the properties, so the reader list is the same list as
    ''' PropertyInformation. That holds only while every column name equals its property name.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Each call builds a fresh list through PropertyInformation, so the two functions never
        ' share a collection.
        Return PropertyInformation()
    End Function

#End Region

End Class
