Option Strict On
Option Explicit On 

Imports System.Diagnostics
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

#Region "PayrollEmployeesDetail"
''' <summary>
''' Holds one employee's payroll settings, tax flags, allowances, withholding amounts, filing
''' statuses, year-to-date and last-pay totals, contract bounds and document dates. A setter stores
''' a value, drops the Items cache and calls OnPropertyChanged only when the new value differs from
''' the stored one. Unset numbers are held as MinValue of their type, and unset dates as
''' MxConstants.DATETIME_NULL. The loading constructors assign fields directly and raise no change
''' notification.
''' </summary>
<Global.System.Serializable()> _
Public Class PayrollEmployeesDetail
    Inherits EntityBase

#Region " Field Definitions "
    ''' <summary>
    ''' DebuggerBrowsable Never hides these backing fields in debugger windows. The same values are
    ''' shown through the public properties.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _companyID As System.String
    ''' <summary>
    ''' Like the other three key strings, the division is stored exactly as given, with no trimming
    ''' and no case folding. "D1" and "d1" are therefore different values both to the setter test
    ''' and to Items.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _divisionID As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _departmentID As System.String
    ''' <summary>
    ''' This string identifier is separate from the Int64 _systemEmployeeID further down. Each has
    ''' its own setter and is stored independently, so nothing in this class keeps the two in step.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _employeeID As System.String
    ''' <summary>
    ''' False is both the type default and the fallback in every loading path. A stored False and a
    ''' column or key that was missing therefore end up as the same value and cannot be told apart
    ''' afterwards.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _payYN As System.Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _payType As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _payFrequency As System.String
    ''' <summary>
    ''' Holds 0D after the parameterless constructor. It holds Decimal.MinValue when taken from
    ''' Empty, or when a loading constructor falls back. Code that tests whether a salary was set
    ''' must handle both 0 and Decimal.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salary As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hourlyRate As System.Decimal
    ''' <summary>
    ''' Has no initializer, so it is 0 after the parameterless constructor and Int32.MinValue only
    ''' when set by Empty or by a loading fallback.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _commissionCalc As System.Int32
    ''' <summary>
    ''' A binary Double, so a percentage such as 0.1 is held as the nearest Double, not exactly.
    ''' Double arithmetic on the unset marker throws nothing: Double.MinValue * 2 gives negative
    ''' infinity.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _comissionPerc As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _overtimeRate As System.Decimal
    ''' <summary>
    ''' Nine Boolean flags follow, each stored and compared on its own. Nothing here ties a flag to
    ''' another flag or to the matching year-to-date or last-pay amount.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fICAYN As System.Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fITYN As System.Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fICAMedYN As System.Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fUTAYN As System.Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sUTAYN As System.Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sITYN As System.Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sDIYN As System.Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _localYN As System.Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lUIYN As System.Boolean
    ''' <summary>
    ''' Four Int32 allowance counts, one per level. They hold whole numbers only, with
    ''' Int32.MinValue as the unset marker used by Empty and by both loading constructors.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _federalAllowance As System.Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stateAllowance As System.Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countyAllowance As System.Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cityAllowance As System.Int32
    ''' <summary>
    ''' These withholding amounts are fixed Decimal figures. They are stored independently of the
    ''' allowance counts and filing statuses, and nothing here computes one from the others.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _federalWithholdingAmount As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stateWithholdingAmount As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countyWithhoddingAmount As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cityWithhoddingAmount As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherAmount As System.Decimal
    ''' <summary>
    ''' Four filing statuses and an other status, held as free text. No list of allowed values is
    ''' checked anywhere in this class.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _federalFilingStatus As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stateFilingStatus As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countyFilingStatus As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cityFilingStatus As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherStatus As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dependents As System.Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maleFemale As System.String
    ''' <summary>
    ''' Amount, NetAmount, Additions, Deductions and PreTaxedAmount are each stored as given. No
    ''' relation between them is computed or checked here, so changing one leaves the others as they
    ''' were.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _amount As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netAmount As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _additions As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deductions As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _preTaxedAmount As System.Decimal
    ''' <summary>
    ''' The blank-check rates are separate Decimals from _hourlyRate and _overtimeRate. Setting
    ''' either pair leaves the other pair unchanged.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _blankCheckHourlyRate As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _blankCheckOvertimeRate As System.Decimal
    ''' <summary>
    ''' Eleven year-to-date totals start here, from Gross to LUI. None is derived from the matching
    ''' last-pay field, so setting LastGross does not add anything to YearToDateGross.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yearToDateGross As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yearToDateAGI As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yearToDateFICA As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yearToDateFIT As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yearToDateFICAMed As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yearToDateFUTA As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yearToDateSUTA As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yearToDateSIT As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yearToDateSDI As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yearToDateLocal As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yearToDateLUI As System.Decimal
    ''' <summary>
    ''' Eleven last-pay figures start here, matching the year-to-date list one for one, followed by
    ''' the commission amount. Each is a plain stored Decimal.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastGross As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastAGI As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastFICA As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastFIT As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastFICAMed As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastFUTA As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastSUTA As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastSIT As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastSDI As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastLocal As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastLUI As System.Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastCommissionAmount As System.Decimal
    ''' <summary>
    ''' These three Single fields, and _baseHours below, start at MinValue where every other numeric
    ''' field starts at zero. After the parameterless constructor, hours read as unset while amounts
    ''' read as 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yearToDateRegularHours As System.Single = Single.MinValue
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yearToDateOvertimeHours As System.Single = Single.MinValue
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastHours As System.Single = Single.MinValue
    ''' <summary>
    ''' Has no initializer, so it holds DateTime.MinValue, 1 January 0001, after the parameterless
    ''' constructor. It holds MxConstants.DATETIME_NULL only through Empty or a loading fallback.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastPayDate As System.DateTime
    ''' <summary>
    ''' Free text with no format check. It is stored and compared independently of _lockTS.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lockedBy As System.String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lockTS As System.DateTime
    ''' <summary>
    ''' 0L after the parameterless constructor, and Int64.MinValue, -9223372036854775808, after
    ''' Empty or a loading fallback.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _systemEmployeeID As System.Int64
    ''' <summary>
    ''' The four date fields from here down to _contractEnd have no initializers and start at
    ''' DateTime.MinValue on a new record.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _workVisaStart As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _workVisaEnd As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _contractStart As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _contractEnd As System.DateTime
    ''' <summary>
    ''' Unlike _baseHours, these two Doubles have no initializer. They read 0.0 on a new record and
    ''' Double.MinValue only after Empty or a loading fallback.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _contractMinHrs As System.Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _contractMaxHrs As System.Double
    ''' <summary>
    ''' Two expiry dates, stored like the other dates, with DateTime.MinValue on a new record and
    ''' MxConstants.DATETIME_NULL as the unset marker elsewhere.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _healthCertExpiry As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _workPermitExpiry As System.DateTime
    ''' <summary>
    ''' Starts at Double.MinValue, the unset marker used for BaseHours in Empty and in both loading
    ''' constructors.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _baseHours As System.Double = Double.MinValue
    ''' <summary>
    ''' Holds the cached Items dictionary. It is Nothing until Items is read, and every setter sets
    ''' it back to Nothing on a real change. The class is Serializable and this field carries no
    ''' exclusion, so a built cache is serialized with the rest of the record. Unlike the other
    ''' fields, it is not hidden from the debugger.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Properties "

    ''' <summary>
    ''' The property is Overridable, so a subclass may replace this getter and setter. Items and
    ''' both loading constructors read and write _companyID directly, so they do not pass through
    ''' such an override.
    ''' </summary>
    Public Overridable Property CompanyID() As System.String
        Get
            ' Returns the field as stored. A missing value reads as Nothing after the reader
            ' constructor but as String.Empty after the dictionary constructor or from Empty.
            Return _companyID
        End Get
        Set(ByVal value As System.String)
            ' The three clauses cover Nothing to text, text to different text, and text to
            ' Nothing. Nothing to Nothing matches none of them, so it is not a change. AndAlso
            ' binds tighter than OrElse, and Equals is reached only when _companyID is not
            ' Nothing, because a Nothing field with a non-Nothing value already satisfied the
            ' first clause. String.Equals is ordinal and case-sensitive, so "abc" to "ABC" counts
            ' as a change, and so does Nothing to String.Empty. Every string setter in this class
            ' uses this test.
            If _companyID Is Nothing AndAlso value IsNot Nothing OrElse _
                 (value IsNot Nothing AndAlso Not _companyID.Equals(value)) OrElse _
                 value Is Nothing AndAlso _companyID IsNot Nothing Then
                _companyID = value
                ' The field already holds the new value when OnPropertyChanged runs, and _items is
                ' cleared before that call, so anything reached from OnPropertyChanged that reads
                ' Items sees the new value. Every setter in this class uses the same three steps in
                ' the same order: store the value, drop the cache, then notify.
                _items = Nothing
                ' The name passed here is a string literal that the compiler does not check
                ' against the property. A renamed property needs this literal renamed as well.
                MyBase.OnPropertyChanged("CompanyID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Worked case: from Nothing, setting "North" passes the first clause, stores the value and
    ''' raises the change. Setting "North" again fails all three clauses, so the cache stays and
    ''' nothing is raised.
    ''' </summary>
    Public Overridable Property DivisionID() As System.String
        Get
            Return _divisionID
        End Get
        Set(ByVal value As System.String)
            ' Setting String.Empty over Nothing counts as a change, and so does setting Nothing
            ' over String.Empty. Moving a record between reader-style and Empty-style blanks
            ' therefore raises notifications even though both look blank.
            If _divisionID Is Nothing AndAlso value IsNot Nothing OrElse _
                 (value IsNot Nothing AndAlso Not _divisionID.Equals(value)) OrElse _
                 value Is Nothing AndAlso _divisionID IsNot Nothing Then
                _divisionID = value
                _items = Nothing
                MyBase.OnPropertyChanged("DivisionID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' No trimming is done. "Sales " with a trailing space differs in length from "Sales", so
    ''' Equals is False and the value is stored with its space.
    ''' </summary>
    Public Overridable Property DepartmentID() As System.String
        Get
            Return _departmentID
        End Get
        Set(ByVal value As System.String)
            If _departmentID Is Nothing AndAlso value IsNot Nothing OrElse _
                 (value IsNot Nothing AndAlso Not _departmentID.Equals(value)) OrElse _
                 value Is Nothing AndAlso _departmentID IsNot Nothing Then
                _departmentID = value
                _items = Nothing
                MyBase.OnPropertyChanged("DepartmentID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This setter accepts Nothing and String.Empty like any other string and checks neither length
    ''' nor format.
    ''' </summary>
    Public Overridable Property EmployeeID() As System.String
        Get
            Return _employeeID
        End Get
        Set(ByVal value As System.String)
            If _employeeID Is Nothing AndAlso value IsNot Nothing OrElse _
                 (value IsNot Nothing AndAlso Not _employeeID.Equals(value)) OrElse _
                 value Is Nothing AndAlso _employeeID IsNot Nothing Then
                _employeeID = value
                _items = Nothing
                MyBase.OnPropertyChanged("EmployeeID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Worked case: on a fresh record PayYN is False. Setting True makes Equals(False, True) False,
    ''' so the field becomes True, the cache is dropped and "PayYN" is raised.
    ''' </summary>
    Public Overridable Property PayYN() As System.Boolean
        Get
            Return _payYN
        End Get
        Set(ByVal value As System.Boolean)
            ' CObj boxes the Boolean, and a boxed value is never Nothing. The first and third
            ' clauses are therefore always False, and the test reduces to Not
            ' _payYN.Equals(value). Assigning the value already held does nothing: no notification
            ' is raised and the cached Items survives. Every value-type setter in this class
            ' (Boolean, Int32, Int64, Single, Double, Decimal and DateTime) follows this same
            ' test.
            If CObj(_payYN) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _payYN.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_payYN) IsNot Nothing Then
                _payYN = value
                _items = Nothing
                MyBase.OnPropertyChanged("PayYN")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free text, stored as passed. No list of pay types is checked here, and setting it does not
    ''' clear Salary or HourlyRate.
    ''' </summary>
    Public Overridable Property PayType() As System.String
        Get
            Return _payType
        End Get
        Set(ByVal value As System.String)
            If _payType Is Nothing AndAlso value IsNot Nothing OrElse _
                 (value IsNot Nothing AndAlso Not _payType.Equals(value)) OrElse _
                 value Is Nothing AndAlso _payType IsNot Nothing Then
                _payType = value
                _items = Nothing
                MyBase.OnPropertyChanged("PayType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored only. Salary is not divided by the frequency anywhere in this class, and changing the
    ''' frequency leaves every amount unchanged.
    ''' </summary>
    Public Overridable Property PayFrequency() As System.String
        Get
            Return _payFrequency
        End Get
        Set(ByVal value As System.String)
            If _payFrequency Is Nothing AndAlso value IsNot Nothing OrElse _
                 (value IsNot Nothing AndAlso Not _payFrequency.Equals(value)) OrElse _
                 value Is Nothing AndAlso _payFrequency IsNot Nothing Then
                _payFrequency = value
                _items = Nothing
                MyBase.OnPropertyChanged("PayFrequency")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Worked case: a new record reads 0 here. After Salary = 52000D the getter returns 52000, and
    ''' Items reports 52000 from its next rebuild onward.
    ''' </summary>
    Public Overridable Property Salary() As System.Decimal
        Get
            Return _salary
        End Get
        Set(ByVal value As System.Decimal)
            ' Decimal.Equals compares numeric value, not scale. Setting 1.00 over a stored 1.0 is
            ' not a change, so the field keeps 1.0 with its original scale and nothing is raised.
            ' A caller that relies on the scale of a stored amount must not expect a same-valued
            ' assignment to replace it. The same holds for every Decimal property in this class.
            If CObj(_salary) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _salary.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_salary) IsNot Nothing Then
                _salary = value
                _items = Nothing
                MyBase.OnPropertyChanged("Salary")
            End If
        End Set
    End Property

    ''' <summary>
    ''' HourlyRate and Salary are kept side by side and both are stored whatever PayType says.
    ''' Nothing here clears one when the other is set.
    ''' </summary>
    Public Overridable Property HourlyRate() As System.Decimal
        Get
            Return _hourlyRate
        End Get
        Set(ByVal value As System.Decimal)
            ' Decimal.MinValue is an ordinary value for this test. Assigning it to a record
            ' holding 0 is a change and is notified, which is how Empty moves this field from 0 to
            ' the unset marker.
            If CObj(_hourlyRate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _hourlyRate.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_hourlyRate) IsNot Nothing Then
                _hourlyRate = value
                _items = Nothing
                MyBase.OnPropertyChanged("HourlyRate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CommissionCalc is an Int32 with Int32.MinValue as its unset value. ComissionPerc below is a
    ''' Double with Double.MinValue as its unset value; it is spelled as it stands in every key and
    ''' column name.
    ''' </summary>
    Public Overridable Property CommissionCalc() As System.Int32
        Get
            ' Returns 0 on a fresh record and Int32.MinValue on Empty. Callers that need to tell
            ' "none" from "unset" must compare against both values.
            Return _commissionCalc
        End Get
        Set(ByVal value As System.Int32)
            If CObj(_commissionCalc) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _commissionCalc.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_commissionCalc) IsNot Nothing Then
                _commissionCalc = value
                _items = Nothing
                MyBase.OnPropertyChanged("CommissionCalc")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Multiplying a Decimal amount by this Double gives a Double, since Decimal widens to Double.
    ''' Under Option Strict, turning the product back into a Decimal needs an explicit conversion by
    ''' the caller.
    ''' </summary>
    Public Overridable Property ComissionPerc() As System.Double
        Get
            Return _comissionPerc
        End Get
        Set(ByVal value As System.Double)
            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Neither of those
            ' assignments counts as a change, so the stored bits stay as they were and no
            ' notification is raised.
            If CObj(_comissionPerc) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _comissionPerc.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_comissionPerc) IsNot Nothing Then
                ' The value is stored with no range check, so 5, 0.05 and negative numbers are all
                ' accepted as given.
                _comissionPerc = value
                _items = Nothing
                MyBase.OnPropertyChanged("ComissionPerc")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The rate is stored, not derived from HourlyRate. Setting HourlyRate leaves OvertimeRate
    ''' unchanged, and the reverse also holds.
    ''' </summary>
    Public Overridable Property OvertimeRate() As System.Decimal
        Get
            Return _overtimeRate
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_overtimeRate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _overtimeRate.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_overtimeRate) IsNot Nothing Then
                _overtimeRate = value
                _items = Nothing
                MyBase.OnPropertyChanged("OvertimeRate")
            End If
        End Set
    End Property

    Public Overridable Property FICAYN() As System.Boolean
        Get
            Return _fICAYN
        End Get
        Set(ByVal value As System.Boolean)
            ' Setting True over True fails the Equals test, so a repeated assignment from a form
            ' or grid neither rebuilds Items nor raises "FICAYN".
            If CObj(_fICAYN) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _fICAYN.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_fICAYN) IsNot Nothing Then
                _fICAYN = value
                _items = Nothing
                MyBase.OnPropertyChanged("FICAYN")
            End If
        End Set
    End Property

    Public Overridable Property FITYN() As System.Boolean
        Get
            Return _fITYN
        End Get
        Set(ByVal value As System.Boolean)
            ' Like every flag, this accepts only True or False. There is no third state, so "not
            ' loaded" reads as False.
            If CObj(_fITYN) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _fITYN.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_fITYN) IsNot Nothing Then
                _fITYN = value
                _items = Nothing
                MyBase.OnPropertyChanged("FITYN")
            End If
        End Set
    End Property

    Public Overridable Property FICAMedYN() As System.Boolean
        Get
            Return _fICAMedYN
        End Get
        Set(ByVal value As System.Boolean)
            If CObj(_fICAMedYN) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _fICAMedYN.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_fICAMedYN) IsNot Nothing Then
                _fICAMedYN = value
                _items = Nothing
                MyBase.OnPropertyChanged("FICAMedYN")
            End If
        End Set
    End Property

    Public Overridable Property FUTAYN() As System.Boolean
        Get
            Return _fUTAYN
        End Get
        Set(ByVal value As System.Boolean)
            ' Each flag setter notifies under its own name only. Changing FUTAYN raises nothing
            ' for YearToDateFUTA or LastFUTA.
            If CObj(_fUTAYN) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _fUTAYN.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_fUTAYN) IsNot Nothing Then
                _fUTAYN = value
                _items = Nothing
                MyBase.OnPropertyChanged("FUTAYN")
            End If
        End Set
    End Property

    Public Overridable Property SUTAYN() As System.Boolean
        Get
            Return _sUTAYN
        End Get
        Set(ByVal value As System.Boolean)
            If CObj(_sUTAYN) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _sUTAYN.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_sUTAYN) IsNot Nothing Then
                _sUTAYN = value
                _items = Nothing
                MyBase.OnPropertyChanged("SUTAYN")
            End If
        End Set
    End Property

    Public Overridable Property SITYN() As System.Boolean
        Get
            Return _sITYN
        End Get
        Set(ByVal value As System.Boolean)
            If CObj(_sITYN) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _sITYN.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_sITYN) IsNot Nothing Then
                _sITYN = value
                _items = Nothing
                MyBase.OnPropertyChanged("SITYN")
            End If
        End Set
    End Property

    Public Overridable Property SDIYN() As System.Boolean
        Get
            Return _sDIYN
        End Get
        Set(ByVal value As System.Boolean)
            If CObj(_sDIYN) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _sDIYN.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_sDIYN) IsNot Nothing Then
                _sDIYN = value
                _items = Nothing
                MyBase.OnPropertyChanged("SDIYN")
            End If
        End Set
    End Property

    Public Overridable Property LocalYN() As System.Boolean
        Get
            Return _localYN
        End Get
        Set(ByVal value As System.Boolean)
            If CObj(_localYN) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _localYN.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_localYN) IsNot Nothing Then
                _localYN = value
                _items = Nothing
                MyBase.OnPropertyChanged("LocalYN")
            End If
        End Set
    End Property

    Public Overridable Property LUIYN() As System.Boolean
        Get
            Return _lUIYN
        End Get
        Set(ByVal value As System.Boolean)
            If CObj(_lUIYN) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lUIYN.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lUIYN) IsNot Nothing Then
                _lUIYN = value
                _items = Nothing
                MyBase.OnPropertyChanged("LUIYN")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The type is Int32, so fractional allowances cannot be held. Under Option Strict, assigning a
    ''' Double here does not compile without an explicit conversion.
    ''' </summary>
    Public Overridable Property FederalAllowance() As System.Int32
        Get
            Return _federalAllowance
        End Get
        Set(ByVal value As System.Int32)
            ' Worked case: going from 2 to 3, Equals is False, so the field becomes 3 and
            ' "FederalAllowance" is raised. Setting 3 again raises nothing.
            If CObj(_federalAllowance) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _federalAllowance.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_federalAllowance) IsNot Nothing Then
                _federalAllowance = value
                _items = Nothing
                MyBase.OnPropertyChanged("FederalAllowance")
            End If
        End Set
    End Property

    Public Overridable Property StateAllowance() As System.Int32
        Get
            ' Returns Int32.MinValue when unset. Math.Abs on that value throws OverflowException,
            ' because +2147483648 does not fit in Int32.
            Return _stateAllowance
        End Get
        Set(ByVal value As System.Int32)
            If CObj(_stateAllowance) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _stateAllowance.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_stateAllowance) IsNot Nothing Then
                _stateAllowance = value
                _items = Nothing
                MyBase.OnPropertyChanged("StateAllowance")
            End If
        End Set
    End Property

    Public Overridable Property CountyAllowance() As System.Int32
        Get
            Return _countyAllowance
        End Get
        Set(ByVal value As System.Int32)
            If CObj(_countyAllowance) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _countyAllowance.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_countyAllowance) IsNot Nothing Then
                _countyAllowance = value
                _items = Nothing
                MyBase.OnPropertyChanged("CountyAllowance")
            End If
        End Set
    End Property

    Public Overridable Property CityAllowance() As System.Int32
        Get
            Return _cityAllowance
        End Get
        Set(ByVal value As System.Int32)
            If CObj(_cityAllowance) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _cityAllowance.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_cityAllowance) IsNot Nothing Then
                _cityAllowance = value
                _items = Nothing
                MyBase.OnPropertyChanged("CityAllowance")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The amount is a fixed figure, independent of FederalAllowance and FederalFilingStatus. No
    ''' withholding is calculated in this class.
    ''' </summary>
    Public Overridable Property FederalWithholdingAmount() As System.Decimal
        Get
            Return _federalWithholdingAmount
        End Get
        Set(ByVal value As System.Decimal)
            ' Negative amounts pass the test like any other value. No sign or range check is made.
            If CObj(_federalWithholdingAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _federalWithholdingAmount.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_federalWithholdingAmount) IsNot Nothing Then
                _federalWithholdingAmount = value
                _items = Nothing
                MyBase.OnPropertyChanged("FederalWithholdingAmount")
            End If
        End Set
    End Property

    Public Overridable Property StateWithholdingAmount() As System.Decimal
        Get
            Return _stateWithholdingAmount
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_stateWithholdingAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _stateWithholdingAmount.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_stateWithholdingAmount) IsNot Nothing Then
                _stateWithholdingAmount = value
                _items = Nothing
                MyBase.OnPropertyChanged("StateWithholdingAmount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property name, the notification literal, the Items key and the column name all use this
    ''' spelling. Changing any one of them alone breaks the match with the others.
    ''' </summary>
    Public Overridable Property CountyWithhoddingAmount() As System.Decimal
        Get
            Return _countyWithhoddingAmount
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_countyWithhoddingAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _countyWithhoddingAmount.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_countyWithhoddingAmount) IsNot Nothing Then
                _countyWithhoddingAmount = value
                _items = Nothing
                ' The literal matches the property's spelling, so listeners keyed on the property
                ' name receive the same string.
                MyBase.OnPropertyChanged("CountyWithhoddingAmount")
            End If
        End Set
    End Property

    Public Overridable Property CityWithhoddingAmount() As System.Decimal
        Get
            Return _cityWithhoddingAmount
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_cityWithhoddingAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _cityWithhoddingAmount.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_cityWithhoddingAmount) IsNot Nothing Then
                _cityWithhoddingAmount = value
                _items = Nothing
                MyBase.OnPropertyChanged("CityWithhoddingAmount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The amount is stored independently of OtherStatus. Setting one does not clear or check the
    ''' other.
    ''' </summary>
    Public Overridable Property OtherAmount() As System.Decimal
        Get
            Return _otherAmount
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_otherAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _otherAmount.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_otherAmount) IsNot Nothing Then
                _otherAmount = value
                _items = Nothing
                MyBase.OnPropertyChanged("OtherAmount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free text with no list of allowed codes. It is compared ordinally, so "S" and "s" are
    ''' different statuses to the setter.
    ''' </summary>
    Public Overridable Property FederalFilingStatus() As System.String
        Get
            Return _federalFilingStatus
        End Get
        Set(ByVal value As System.String)
            If _federalFilingStatus Is Nothing AndAlso value IsNot Nothing OrElse _
                 (value IsNot Nothing AndAlso Not _federalFilingStatus.Equals(value)) OrElse _
                 value Is Nothing AndAlso _federalFilingStatus IsNot Nothing Then
                _federalFilingStatus = value
                _items = Nothing
                MyBase.OnPropertyChanged("FederalFilingStatus")
            End If
        End Set
    End Property

    Public Overridable Property StateFilingStatus() As System.String
        Get
            Return _stateFilingStatus
        End Get
        Set(ByVal value As System.String)
            If _stateFilingStatus Is Nothing AndAlso value IsNot Nothing OrElse _
                 (value IsNot Nothing AndAlso Not _stateFilingStatus.Equals(value)) OrElse _
                 value Is Nothing AndAlso _stateFilingStatus IsNot Nothing Then
                _stateFilingStatus = value
                _items = Nothing
                MyBase.OnPropertyChanged("StateFilingStatus")
            End If
        End Set
    End Property

    Public Overridable Property CountyFilingStatus() As System.String
        Get
            Return _countyFilingStatus
        End Get
        Set(ByVal value As System.String)
            If _countyFilingStatus Is Nothing AndAlso value IsNot Nothing OrElse _
                 (value IsNot Nothing AndAlso Not _countyFilingStatus.Equals(value)) OrElse _
                 value Is Nothing AndAlso _countyFilingStatus IsNot Nothing Then
                _countyFilingStatus = value
                _items = Nothing
                MyBase.OnPropertyChanged("CountyFilingStatus")
            End If
        End Set
    End Property

    Public Overridable Property CityFilingStatus() As System.String
        Get
            Return _cityFilingStatus
        End Get
        Set(ByVal value As System.String)
            If _cityFilingStatus Is Nothing AndAlso value IsNot Nothing OrElse _
                 (value IsNot Nothing AndAlso Not _cityFilingStatus.Equals(value)) OrElse _
                 value Is Nothing AndAlso _cityFilingStatus IsNot Nothing Then
                _cityFilingStatus = value
                _items = Nothing
                MyBase.OnPropertyChanged("CityFilingStatus")
            End If
        End Set
    End Property

    ''' <summary>
    ''' OtherStatus pairs by name with OtherAmount, but each has its own field and setter.
    ''' </summary>
    Public Overridable Property OtherStatus() As System.String
        Get
            Return _otherStatus
        End Get
        Set(ByVal value As System.String)
            If _otherStatus Is Nothing AndAlso value IsNot Nothing OrElse _
                 (value IsNot Nothing AndAlso Not _otherStatus.Equals(value)) OrElse _
                 value Is Nothing AndAlso _otherStatus IsNot Nothing Then
                _otherStatus = value
                _items = Nothing
                MyBase.OnPropertyChanged("OtherStatus")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int32.MinValue is -2147483648, the unset value for Dependents and the allowances. Dependents
    ''' - 1 on an unset record throws OverflowException, since Visual Basic checks integer overflow
    ''' by default.
    ''' </summary>
    Public Overridable Property Dependents() As System.Int32
        Get
            ' Worked case: an unset record returns -2147483648. Adding 1 gives -2147483647 with no
            ' error, a negative count that looks like data.
            Return _dependents
        End Get
        Set(ByVal value As System.Int32)
            If CObj(_dependents) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _dependents.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_dependents) IsNot Nothing Then
                _dependents = value
                _items = Nothing
                MyBase.OnPropertyChanged("Dependents")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any string is accepted, with no length limit and no list of allowed values.
    ''' </summary>
    Public Overridable Property MaleFemale() As System.String
        Get
            Return _maleFemale
        End Get
        Set(ByVal value As System.String)
            If _maleFemale Is Nothing AndAlso value IsNot Nothing OrElse _
                 (value IsNot Nothing AndAlso Not _maleFemale.Equals(value)) OrElse _
                 value Is Nothing AndAlso _maleFemale IsNot Nothing Then
                _maleFemale = value
                _items = Nothing
                MyBase.OnPropertyChanged("MaleFemale")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. NetAmount, Additions and Deductions are not updated when Amount changes.
    ''' </summary>
    Public Overridable Property Amount() As System.Decimal
        Get
            Return _amount
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_amount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _amount.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_amount) IsNot Nothing Then
                _amount = value
                _items = Nothing
                MyBase.OnPropertyChanged("Amount")
            End If
        End Set
    End Property

    Public Overridable Property NetAmount() As System.Decimal
        Get
            Return _netAmount
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_netAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _netAmount.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_netAmount) IsNot Nothing Then
                _netAmount = value
                _items = Nothing
                MyBase.OnPropertyChanged("NetAmount")
            End If
        End Set
    End Property

    Public Overridable Property Additions() As System.Decimal
        Get
            Return _additions
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_additions) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _additions.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_additions) IsNot Nothing Then
                _additions = value
                _items = Nothing
                MyBase.OnPropertyChanged("Additions")
            End If
        End Set
    End Property

    ''' <summary>
    ''' No sign rule is applied: a deduction of -50 is stored as -50, and no total is recomputed.
    ''' </summary>
    Public Overridable Property Deductions() As System.Decimal
        Get
            Return _deductions
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_deductions) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _deductions.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_deductions) IsNot Nothing Then
                _deductions = value
                _items = Nothing
                MyBase.OnPropertyChanged("Deductions")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The amount is stored as a plain Decimal and plays no part in any calculation in this class.
    ''' </summary>
    Public Overridable Property PreTaxedAmount() As System.Decimal
        Get
            Return _preTaxedAmount
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_preTaxedAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _preTaxedAmount.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_preTaxedAmount) IsNot Nothing Then
                _preTaxedAmount = value
                _items = Nothing
                MyBase.OnPropertyChanged("PreTaxedAmount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of HourlyRate. A change to either rate leaves the other as it was.
    ''' </summary>
    Public Overridable Property BlankCheckHourlyRate() As System.Decimal
        Get
            Return _blankCheckHourlyRate
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_blankCheckHourlyRate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _blankCheckHourlyRate.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_blankCheckHourlyRate) IsNot Nothing Then
                _blankCheckHourlyRate = value
                _items = Nothing
                MyBase.OnPropertyChanged("BlankCheckHourlyRate")
            End If
        End Set
    End Property

    Public Overridable Property BlankCheckOvertimeRate() As System.Decimal
        Get
            Return _blankCheckOvertimeRate
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_blankCheckOvertimeRate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _blankCheckOvertimeRate.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_blankCheckOvertimeRate) IsNot Nothing Then
                _blankCheckOvertimeRate = value
                _items = Nothing
                MyBase.OnPropertyChanged("BlankCheckOvertimeRate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Worked case: an unset total is Decimal.MinValue. Adding 1500 gives
    ''' -79228162514264337593543950335 + 1500, which is a legal Decimal, so the result is a huge
    ''' negative number rather than an exception.
    ''' </summary>
    Public Overridable Property YearToDateGross() As System.Decimal
        Get
            Return _yearToDateGross
        End Get
        Set(ByVal value As System.Decimal)
            ' Re-posting the same year-to-date figure fails Equals, so no notification is raised
            ' and Items stays cached.
            If CObj(_yearToDateGross) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _yearToDateGross.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_yearToDateGross) IsNot Nothing Then
                _yearToDateGross = value
                _items = Nothing
                MyBase.OnPropertyChanged("YearToDateGross")
            End If
        End Set
    End Property

    Public Overridable Property YearToDateAGI() As System.Decimal
        Get
            Return _yearToDateAGI
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_yearToDateAGI) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _yearToDateAGI.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_yearToDateAGI) IsNot Nothing Then
                _yearToDateAGI = value
                _items = Nothing
                MyBase.OnPropertyChanged("YearToDateAGI")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like every year-to-date total, this is written only through its setter or a constructor. No
    ''' code here accumulates it from LastFICA.
    ''' </summary>
    Public Overridable Property YearToDateFICA() As System.Decimal
        Get
            Return _yearToDateFICA
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_yearToDateFICA) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _yearToDateFICA.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_yearToDateFICA) IsNot Nothing Then
                _yearToDateFICA = value
                _items = Nothing
                MyBase.OnPropertyChanged("YearToDateFICA")
            End If
        End Set
    End Property

    Public Overridable Property YearToDateFIT() As System.Decimal
        Get
            Return _yearToDateFIT
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_yearToDateFIT) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _yearToDateFIT.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_yearToDateFIT) IsNot Nothing Then
                _yearToDateFIT = value
                _items = Nothing
                MyBase.OnPropertyChanged("YearToDateFIT")
            End If
        End Set
    End Property

    Public Overridable Property YearToDateFICAMed() As System.Decimal
        Get
            Return _yearToDateFICAMed
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_yearToDateFICAMed) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _yearToDateFICAMed.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_yearToDateFICAMed) IsNot Nothing Then
                _yearToDateFICAMed = value
                _items = Nothing
                MyBase.OnPropertyChanged("YearToDateFICAMed")
            End If
        End Set
    End Property

    Public Overridable Property YearToDateFUTA() As System.Decimal
        Get
            Return _yearToDateFUTA
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_yearToDateFUTA) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _yearToDateFUTA.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_yearToDateFUTA) IsNot Nothing Then
                _yearToDateFUTA = value
                _items = Nothing
                MyBase.OnPropertyChanged("YearToDateFUTA")
            End If
        End Set
    End Property

    Public Overridable Property YearToDateSUTA() As System.Decimal
        Get
            Return _yearToDateSUTA
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_yearToDateSUTA) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _yearToDateSUTA.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_yearToDateSUTA) IsNot Nothing Then
                _yearToDateSUTA = value
                _items = Nothing
                MyBase.OnPropertyChanged("YearToDateSUTA")
            End If
        End Set
    End Property

    Public Overridable Property YearToDateSIT() As System.Decimal
        Get
            Return _yearToDateSIT
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_yearToDateSIT) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _yearToDateSIT.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_yearToDateSIT) IsNot Nothing Then
                _yearToDateSIT = value
                _items = Nothing
                MyBase.OnPropertyChanged("YearToDateSIT")
            End If
        End Set
    End Property

    Public Overridable Property YearToDateSDI() As System.Decimal
        Get
            Return _yearToDateSDI
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_yearToDateSDI) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _yearToDateSDI.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_yearToDateSDI) IsNot Nothing Then
                _yearToDateSDI = value
                _items = Nothing
                MyBase.OnPropertyChanged("YearToDateSDI")
            End If
        End Set
    End Property

    Public Overridable Property YearToDateLocal() As System.Decimal
        Get
            Return _yearToDateLocal
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_yearToDateLocal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _yearToDateLocal.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_yearToDateLocal) IsNot Nothing Then
                _yearToDateLocal = value
                _items = Nothing
                MyBase.OnPropertyChanged("YearToDateLocal")
            End If
        End Set
    End Property

    Public Overridable Property YearToDateLUI() As System.Decimal
        Get
            Return _yearToDateLUI
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_yearToDateLUI) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _yearToDateLUI.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_yearToDateLUI) IsNot Nothing Then
                _yearToDateLUI = value
                _items = Nothing
                MyBase.OnPropertyChanged("YearToDateLUI")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting LastGross leaves YearToDateGross untouched. Any running total must be updated by the
    ''' caller through its own setter.
    ''' </summary>
    Public Overridable Property LastGross() As System.Decimal
        Get
            Return _lastGross
        End Get
        Set(ByVal value As System.Decimal)
            ' A value equal to the stored one is ignored, so posting the same last gross twice
            ' raises a single notification.
            If CObj(_lastGross) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lastGross.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lastGross) IsNot Nothing Then
                _lastGross = value
                _items = Nothing
                MyBase.OnPropertyChanged("LastGross")
            End If
        End Set
    End Property

    Public Overridable Property LastAGI() As System.Decimal
        Get
            Return _lastAGI
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_lastAGI) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lastAGI.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lastAGI) IsNot Nothing Then
                _lastAGI = value
                _items = Nothing
                MyBase.OnPropertyChanged("LastAGI")
            End If
        End Set
    End Property

    Public Overridable Property LastFICA() As System.Decimal
        Get
            Return _lastFICA
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_lastFICA) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lastFICA.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lastFICA) IsNot Nothing Then
                _lastFICA = value
                _items = Nothing
                MyBase.OnPropertyChanged("LastFICA")
            End If
        End Set
    End Property

    Public Overridable Property LastFIT() As System.Decimal
        Get
            Return _lastFIT
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_lastFIT) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lastFIT.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lastFIT) IsNot Nothing Then
                _lastFIT = value
                _items = Nothing
                MyBase.OnPropertyChanged("LastFIT")
            End If
        End Set
    End Property

    Public Overridable Property LastFICAMed() As System.Decimal
        Get
            Return _lastFICAMed
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_lastFICAMed) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lastFICAMed.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lastFICAMed) IsNot Nothing Then
                _lastFICAMed = value
                _items = Nothing
                MyBase.OnPropertyChanged("LastFICAMed")
            End If
        End Set
    End Property

    Public Overridable Property LastFUTA() As System.Decimal
        Get
            Return _lastFUTA
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_lastFUTA) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lastFUTA.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lastFUTA) IsNot Nothing Then
                _lastFUTA = value
                _items = Nothing
                MyBase.OnPropertyChanged("LastFUTA")
            End If
        End Set
    End Property

    Public Overridable Property LastSUTA() As System.Decimal
        Get
            Return _lastSUTA
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_lastSUTA) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lastSUTA.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lastSUTA) IsNot Nothing Then
                _lastSUTA = value
                _items = Nothing
                MyBase.OnPropertyChanged("LastSUTA")
            End If
        End Set
    End Property

    Public Overridable Property LastSIT() As System.Decimal
        Get
            Return _lastSIT
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_lastSIT) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lastSIT.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lastSIT) IsNot Nothing Then
                _lastSIT = value
                _items = Nothing
                MyBase.OnPropertyChanged("LastSIT")
            End If
        End Set
    End Property

    Public Overridable Property LastSDI() As System.Decimal
        Get
            Return _lastSDI
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_lastSDI) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lastSDI.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lastSDI) IsNot Nothing Then
                _lastSDI = value
                _items = Nothing
                MyBase.OnPropertyChanged("LastSDI")
            End If
        End Set
    End Property

    Public Overridable Property LastLocal() As System.Decimal
        Get
            Return _lastLocal
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_lastLocal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lastLocal.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lastLocal) IsNot Nothing Then
                _lastLocal = value
                _items = Nothing
                MyBase.OnPropertyChanged("LastLocal")
            End If
        End Set
    End Property

    Public Overridable Property LastLUI() As System.Decimal
        Get
            Return _lastLUI
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_lastLUI) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lastLUI.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lastLUI) IsNot Nothing Then
                _lastLUI = value
                _items = Nothing
                MyBase.OnPropertyChanged("LastLUI")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored, not computed from ComissionPerc or CommissionCalc.
    ''' </summary>
    Public Overridable Property LastCommissionAmount() As System.Decimal
        Get
            Return _lastCommissionAmount
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_lastCommissionAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lastCommissionAmount.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lastCommissionAmount) IsNot Nothing Then
                _lastCommissionAmount = value
                _items = Nothing
                MyBase.OnPropertyChanged("LastCommissionAmount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Single holds about seven significant digits. 40.1 hours is kept as roughly 40.0999985, and
    ''' adding 40 to Single.MinValue still gives Single.MinValue, so an unset total absorbs small
    ''' additions.
    ''' </summary>
    Public Overridable Property YearToDateRegularHours() As System.Single
        Get
            Return _yearToDateRegularHours
        End Get
        Set(ByVal value As System.Single)
            ' Single.Equals treats NaN as equal to NaN, so storing NaN over NaN raises nothing.
            ' Single.MinValue is both this field's initial value and its unset value, so assigning
            ' it to a new record is not a change.
            If CObj(_yearToDateRegularHours) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _yearToDateRegularHours.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_yearToDateRegularHours) IsNot Nothing Then
                _yearToDateRegularHours = value
                _items = Nothing
                MyBase.OnPropertyChanged("YearToDateRegularHours")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Single arithmetic does not throw on overflow. Adding two unset values, Single.MinValue +
    ''' Single.MinValue, gives negative infinity rather than an OverflowException.
    ''' </summary>
    Public Overridable Property YearToDateOvertimeHours() As System.Single
        Get
            Return _yearToDateOvertimeHours
        End Get
        Set(ByVal value As System.Single)
            If CObj(_yearToDateOvertimeHours) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _yearToDateOvertimeHours.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_yearToDateOvertimeHours) IsNot Nothing Then
                _yearToDateOvertimeHours = value
                _items = Nothing
                MyBase.OnPropertyChanged("YearToDateOvertimeHours")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts at Single.MinValue even on a new record, unlike the Decimal amounts, which start at
    ''' 0.
    ''' </summary>
    Public Overridable Property LastHours() As System.Single
        Get
            Return _lastHours
        End Get
        Set(ByVal value As System.Single)
            If CObj(_lastHours) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lastHours.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lastHours) IsNot Nothing Then
                _lastHours = value
                _items = Nothing
                MyBase.OnPropertyChanged("LastHours")
            End If
        End Set
    End Property

    ''' <summary>
    ''' On a new record this returns DateTime.MinValue. A value one tick later than the stored one
    ''' is already a change and is notified.
    ''' </summary>
    Public Overridable Property LastPayDate() As System.DateTime
        Get
            Return _lastPayDate
        End Get
        Set(ByVal value As System.DateTime)
            ' DateTime.Equals compares ticks only and ignores Kind. A value that differs from the
            ' stored one only in Kind is not a change: the field keeps its old Kind and nothing is
            ' raised. This applies to every DateTime property in this class.
            If CObj(_lastPayDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lastPayDate.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lastPayDate) IsNot Nothing Then
                _lastPayDate = value
                _items = Nothing
                MyBase.OnPropertyChanged("LastPayDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any string is accepted. Setting it does not touch LockTS; the two are independent fields.
    ''' </summary>
    Public Overridable Property LockedBy() As System.String
        Get
            Return _lockedBy
        End Get
        Set(ByVal value As System.String)
            ' LockedBy uses the string test above. LockTS below is a plain DateTime, compared by
            ' ticks like the other dates.
            If _lockedBy Is Nothing AndAlso value IsNot Nothing OrElse _
                 (value IsNot Nothing AndAlso Not _lockedBy.Equals(value)) OrElse _
                 value Is Nothing AndAlso _lockedBy IsNot Nothing Then
                _lockedBy = value
                _items = Nothing
                MyBase.OnPropertyChanged("LockedBy")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting the timestamp does not set LockedBy, and neither setter checks the other.
    ''' </summary>
    Public Overridable Property LockTS() As System.DateTime
        Get
            Return _lockTS
        End Get
        Set(ByVal value As System.DateTime)
            If CObj(_lockTS) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _lockTS.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_lockTS) IsNot Nothing Then
                _lockTS = value
                _items = Nothing
                MyBase.OnPropertyChanged("LockTS")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Negating an unset value, -Int64.MinValue, throws OverflowException, because
    ''' 9223372036854775808 does not fit in Int64.
    ''' </summary>
    Public Overridable Property SystemEmployeeID() As System.Int64
        Get
            Return _systemEmployeeID
        End Get
        Set(ByVal value As System.Int64)
            ' Int64.MinValue is the unset value here, in Empty and in both loading constructors.
            If CObj(_systemEmployeeID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _systemEmployeeID.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_systemEmployeeID) IsNot Nothing Then
                _systemEmployeeID = value
                _items = Nothing
                MyBase.OnPropertyChanged("SystemEmployeeID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' On a new record this returns DateTime.MinValue. After Empty or a loading fallback it returns
    ''' MxConstants.DATETIME_NULL.
    ''' </summary>
    Public Overridable Property WorkVisaStart() As System.DateTime
        Get
            Return _workVisaStart
        End Get
        Set(ByVal value As System.DateTime)
            ' Each date setter checks only its own field. Any order between WorkVisaStart and
            ' WorkVisaEnd, and likewise between ContractStart and ContractEnd, is left to callers.
            ' Either date may also hold MxConstants.DATETIME_NULL.
            If CObj(_workVisaStart) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _workVisaStart.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_workVisaStart) IsNot Nothing Then
                _workVisaStart = value
                _items = Nothing
                MyBase.OnPropertyChanged("WorkVisaStart")
            End If
        End Set
    End Property

    Public Overridable Property WorkVisaEnd() As System.DateTime
        Get
            Return _workVisaEnd
        End Get
        Set(ByVal value As System.DateTime)
            If CObj(_workVisaEnd) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _workVisaEnd.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_workVisaEnd) IsNot Nothing Then
                _workVisaEnd = value
                _items = Nothing
                MyBase.OnPropertyChanged("WorkVisaEnd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accepts any DateTime, including one after ContractEnd. Only this field is compared in the
    ''' setter.
    ''' </summary>
    Public Overridable Property ContractStart() As System.DateTime
        Get
            Return _contractStart
        End Get
        Set(ByVal value As System.DateTime)
            If CObj(_contractStart) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _contractStart.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_contractStart) IsNot Nothing Then
                _contractStart = value
                _items = Nothing
                MyBase.OnPropertyChanged("ContractStart")
            End If
        End Set
    End Property

    Public Overridable Property ContractEnd() As System.DateTime
        Get
            Return _contractEnd
        End Get
        Set(ByVal value As System.DateTime)
            If CObj(_contractEnd) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _contractEnd.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_contractEnd) IsNot Nothing Then
                _contractEnd = value
                _items = Nothing
                MyBase.OnPropertyChanged("ContractEnd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads 0.0 on a new record and Double.MinValue once unset through Empty or a loading
    ''' constructor, so a minimum of zero hours and an unset minimum read differently only after
    ''' those paths.
    ''' </summary>
    Public Overridable Property ContractMinHrs() As System.Double
        Get
            Return _contractMinHrs
        End Get
        Set(ByVal value As System.Double)
            ' This setter and the ContractMaxHrs setter each compare only their own field. The
            ' pair is stored exactly as given, with Double.MinValue as the unset value for both.
            If CObj(_contractMinHrs) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _contractMinHrs.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_contractMinHrs) IsNot Nothing Then
                _contractMinHrs = value
                _items = Nothing
                MyBase.OnPropertyChanged("ContractMinHrs")
            End If
        End Set
    End Property

    Public Overridable Property ContractMaxHrs() As System.Double
        Get
            Return _contractMaxHrs
        End Get
        Set(ByVal value As System.Double)
            If CObj(_contractMaxHrs) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _contractMaxHrs.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_contractMaxHrs) IsNot Nothing Then
                _contractMaxHrs = value
                _items = Nothing
                MyBase.OnPropertyChanged("ContractMaxHrs")
            End If
        End Set
    End Property

    ''' <summary>
    ''' An expiry check against today's date must first rule out MxConstants.DATETIME_NULL, since
    ''' that marker is an ordinary DateTime and compares like any other date.
    ''' </summary>
    Public Overridable Property HealthCertExpiry() As System.DateTime
        Get
            Return _healthCertExpiry
        End Get
        Set(ByVal value As System.DateTime)
            If CObj(_healthCertExpiry) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _healthCertExpiry.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_healthCertExpiry) IsNot Nothing Then
                _healthCertExpiry = value
                _items = Nothing
                MyBase.OnPropertyChanged("HealthCertExpiry")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of WorkVisaEnd. Renewing one leaves the other as it was.
    ''' </summary>
    Public Overridable Property WorkPermitExpiry() As System.DateTime
        Get
            Return _workPermitExpiry
        End Get
        Set(ByVal value As System.DateTime)
            If CObj(_workPermitExpiry) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _workPermitExpiry.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_workPermitExpiry) IsNot Nothing Then
                _workPermitExpiry = value
                _items = Nothing
                MyBase.OnPropertyChanged("WorkPermitExpiry")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Arithmetic on the unset marker throws nothing: Double.MinValue + 40 is still
    ''' Double.MinValue, so a sum that includes an unset BaseHours stays at the marker without any
    ''' error.
    ''' </summary>
    Public Overridable Property BaseHours() As System.Double
        Get
            Return _baseHours
        End Get
        Set(ByVal value As System.Double)
            ' BaseHours starts at Double.MinValue from its field initializer. Assigning
            ' Double.MinValue to a fresh record is therefore no change and raises nothing.
            If CObj(_baseHours) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                 (CObj(value) IsNot Nothing AndAlso Not _baseHours.Equals(value)) OrElse _
                 CObj(value) Is Nothing AndAlso CObj(_baseHours) IsNot Nothing Then
                _baseHours = value
                _items = Nothing
                MyBase.OnPropertyChanged("BaseHours")
            End If
        End Set
    End Property

#End Region

#Region " Initialization "

    ''' <summary>
    ''' Fields keep their type defaults (Nothing, False, zero and DateTime.MinValue), except the
    ''' fields declared with MinValue initializers. A new record therefore shows Salary as 0 but
    ''' LastHours as Single.MinValue, while Empty shows both as MinValue.
    ''' </summary>
    Public Sub New()
        ' In Visual Basic, instance field initializers run after the base constructor returns. The
        ' four MinValue initializers are therefore applied after EntityBase is built and before
        ' any code in a derived constructor.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Every field is assigned exactly as passed, with no range checks and no change notification.
    ''' Nothing strings stay Nothing, and MinValue numbers stay MinValue. Parameters follow the
    ''' field order, so positional callers depend on that order being kept.
    ''' </summary>
    Public Sub New(ByVal companyID As System.String, ByVal divisionID As System.String, ByVal departmentID As System.String, ByVal employeeID As System.String, ByVal payYN As System.Boolean, ByVal payType As System.String, ByVal payFrequency As System.String, ByVal salary As System.Decimal, ByVal hourlyRate As System.Decimal, ByVal commissionCalc As System.Int32, ByVal comissionPerc As System.Double, ByVal overtimeRate As System.Decimal, ByVal fICAYN As System.Boolean, ByVal fITYN As System.Boolean, ByVal fICAMedYN As System.Boolean, ByVal fUTAYN As System.Boolean, ByVal sUTAYN As System.Boolean, ByVal sITYN As System.Boolean, ByVal sDIYN As System.Boolean, ByVal localYN As System.Boolean, ByVal lUIYN As System.Boolean, ByVal federalAllowance As System.Int32, ByVal stateAllowance As System.Int32, ByVal countyAllowance As System.Int32, ByVal cityAllowance As System.Int32, ByVal federalWithholdingAmount As System.Decimal, ByVal stateWithholdingAmount As System.Decimal, ByVal countyWithhoddingAmount As System.Decimal, ByVal cityWithhoddingAmount As System.Decimal, ByVal otherAmount As System.Decimal, ByVal federalFilingStatus As System.String, ByVal stateFilingStatus As System.String, ByVal countyFilingStatus As System.String, ByVal cityFilingStatus As System.String, ByVal otherStatus As System.String, ByVal dependents As System.Int32, ByVal maleFemale As System.String, ByVal amount As System.Decimal, ByVal netAmount As System.Decimal, ByVal additions As System.Decimal, ByVal deductions As System.Decimal, ByVal preTaxedAmount As System.Decimal, ByVal blankCheckHourlyRate As System.Decimal, ByVal blankCheckOvertimeRate As System.Decimal, ByVal yearToDateGross As System.Decimal, ByVal yearToDateAGI As System.Decimal, ByVal yearToDateFICA As System.Decimal, ByVal yearToDateFIT As System.Decimal, ByVal yearToDateFICAMed As System.Decimal, ByVal yearToDateFUTA As System.Decimal, ByVal yearToDateSUTA As System.Decimal, ByVal yearToDateSIT As System.Decimal, ByVal yearToDateSDI As System.Decimal, ByVal yearToDateLocal As System.Decimal, ByVal yearToDateLUI As System.Decimal, ByVal lastGross As System.Decimal, ByVal lastAGI As System.Decimal, ByVal lastFICA As System.Decimal, ByVal lastFIT As System.Decimal, ByVal lastFICAMed As System.Decimal, ByVal lastFUTA As System.Decimal, ByVal lastSUTA As System.Decimal, ByVal lastSIT As System.Decimal, ByVal lastSDI As System.Decimal, ByVal lastLocal As System.Decimal, ByVal lastLUI As System.Decimal, ByVal lastCommissionAmount As System.Decimal, ByVal yearToDateRegularHours As System.Single, ByVal yearToDateOvertimeHours As System.Single, ByVal lastHours As System.Single, ByVal lastPayDate As System.DateTime, ByVal lockedBy As System.String, ByVal lockTS As System.DateTime, ByVal systemEmployeeID As System.Int64, ByVal workVisaStart As System.DateTime, ByVal workVisaEnd As System.DateTime, ByVal contractStart As System.DateTime, ByVal contractEnd As System.DateTime, ByVal contractMinHrs As System.Double, ByVal contractMaxHrs As System.Double, ByVal healthCertExpiry As System.DateTime, ByVal workPermitExpiry As System.DateTime, ByVal baseHours As System.Double)
        ' Visual Basic inserts a call to the parameterless base constructor here, and the MinValue
        ' initializers run after it. Every assignment below then overwrites its field, so passing
        ' 0 for lastHours stores 0, not Single.MinValue.
        _companyID = companyID
        _divisionID = divisionID
        _departmentID = departmentID
        _employeeID = employeeID
        _payYN = payYN
        _payType = payType
        _payFrequency = payFrequency
        ' Taken as passed: Decimal.MinValue marks the salary unset, exactly as the loading paths
        ' do, and 0 means zero.
        _salary = salary
        _hourlyRate = hourlyRate
        _commissionCalc = commissionCalc
        _comissionPerc = comissionPerc
        _overtimeRate = overtimeRate
        _fICAYN = fICAYN
        _fITYN = fITYN
        _fICAMedYN = fICAMedYN
        _fUTAYN = fUTAYN
        _sUTAYN = sUTAYN
        _sITYN = sITYN
        _sDIYN = sDIYN
        _localYN = localYN
        _lUIYN = lUIYN
        _federalAllowance = federalAllowance
        _stateAllowance = stateAllowance
        _countyAllowance = countyAllowance
        _cityAllowance = cityAllowance
        _federalWithholdingAmount = federalWithholdingAmount
        _stateWithholdingAmount = stateWithholdingAmount
        _countyWithhoddingAmount = countyWithhoddingAmount
        _cityWithhoddingAmount = cityWithhoddingAmount
        _otherAmount = otherAmount
        _federalFilingStatus = federalFilingStatus
        _stateFilingStatus = stateFilingStatus
        _countyFilingStatus = countyFilingStatus
        _cityFilingStatus = cityFilingStatus
        _otherStatus = otherStatus
        _dependents = dependents
        _maleFemale = maleFemale
        _amount = amount
        _netAmount = netAmount
        _additions = additions
        _deductions = deductions
        _preTaxedAmount = preTaxedAmount
        _blankCheckHourlyRate = blankCheckHourlyRate
        _blankCheckOvertimeRate = blankCheckOvertimeRate
        _yearToDateGross = yearToDateGross
        _yearToDateAGI = yearToDateAGI
        _yearToDateFICA = yearToDateFICA
        _yearToDateFIT = yearToDateFIT
        _yearToDateFICAMed = yearToDateFICAMed
        _yearToDateFUTA = yearToDateFUTA
        _yearToDateSUTA = yearToDateSUTA
        _yearToDateSIT = yearToDateSIT
        _yearToDateSDI = yearToDateSDI
        _yearToDateLocal = yearToDateLocal
        _yearToDateLUI = yearToDateLUI
        _lastGross = lastGross
        _lastAGI = lastAGI
        _lastFICA = lastFICA
        _lastFIT = lastFIT
        _lastFICAMed = lastFICAMed
        _lastFUTA = lastFUTA
        _lastSUTA = lastSUTA
        _lastSIT = lastSIT
        _lastSDI = lastSDI
        _lastLocal = lastLocal
        _lastLUI = lastLUI
        _lastCommissionAmount = lastCommissionAmount
        ' The three Single hour values are stored as given, with no rounding.
        _yearToDateRegularHours = yearToDateRegularHours
        _yearToDateOvertimeHours = yearToDateOvertimeHours
        _lastHours = lastHours
        ' Dates keep whatever Kind the caller's DateTime carries. No conversion to local or
        ' universal time is made.
        _lastPayDate = lastPayDate
        _lockedBy = lockedBy
        _lockTS = lockTS
        _systemEmployeeID = systemEmployeeID
        _workVisaStart = workVisaStart
        _workVisaEnd = workVisaEnd
        _contractStart = contractStart
        _contractEnd = contractEnd
        _contractMinHrs = contractMinHrs
        _contractMaxHrs = contractMaxHrs
        _healthCertExpiry = healthCertExpiry
        _workPermitExpiry = workPermitExpiry
        ' _items is untouched and still Nothing here, so the first read of Items builds its
        ' dictionary from the values assigned above.
        _baseHours = baseHours
    End Sub

    ''' <summary>
    ''' Closes the reader once this row has been read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Passes True, so the reader is closed after this one row. Use the two-argument form to
        ' load several rows from one reader.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader is currently positioned on, so Read must already have returned
    ''' True. The third argument of each call is the fallback passed to TryGetValueFromReader:
    ''' Nothing for strings, False for flags, MinValue of the type for numbers, and
    ''' MxConstants.DATETIME_NULL for dates. Fields are assigned directly, so no change notification
    ''' is raised and Items is first built on its first read. Column names are the property names,
    ''' spelled as declared.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The base constructor runs first, then the field initializers, and the reads below
        ' overwrite every field, the four MinValue initializers included.
        MyBase.New()
        ' String columns fall back to Nothing here, where the dictionary constructor uses
        ' String.Empty.
        _companyID = TryGetValueFromReader(Of System.String)(reader, "CompanyID", Nothing)
        _divisionID = TryGetValueFromReader(Of System.String)(reader, "DivisionID", Nothing)
        _departmentID = TryGetValueFromReader(Of System.String)(reader, "DepartmentID", Nothing)
        _employeeID = TryGetValueFromReader(Of System.String)(reader, "EmployeeID", Nothing)
        ' False is the fallback, so a missing flag column loads as False, the same as a stored
        ' False.
        _payYN = TryGetValueFromReader(Of System.Boolean)(reader, "PayYN", False)
        _payType = TryGetValueFromReader(Of System.String)(reader, "PayType", Nothing)
        _payFrequency = TryGetValueFromReader(Of System.String)(reader, "PayFrequency", Nothing)
        ' Decimal columns fall back to Decimal.MinValue, -79228162514264337593543950335, the same
        ' unset value Empty uses.
        _salary = TryGetValueFromReader(Of System.Decimal)(reader, "Salary", Decimal.MinValue)
        _hourlyRate = TryGetValueFromReader(Of System.Decimal)(reader, "HourlyRate", Decimal.MinValue)
        ' Int32.MinValue is the fallback, the same unset value that Empty sets.
        _commissionCalc = TryGetValueFromReader(Of System.Int32)(reader, "CommissionCalc", Int32.MinValue)
        ' Column names are passed as literals, so this one must read "ComissionPerc" as spelled to
        ' match the property and the Items key.
        _comissionPerc = TryGetValueFromReader(Of System.Double)(reader, "ComissionPerc", Double.MinValue)
        _overtimeRate = TryGetValueFromReader(Of System.Decimal)(reader, "OvertimeRate", Decimal.MinValue)
        _fICAYN = TryGetValueFromReader(Of System.Boolean)(reader, "FICAYN", False)
        _fITYN = TryGetValueFromReader(Of System.Boolean)(reader, "FITYN", False)
        _fICAMedYN = TryGetValueFromReader(Of System.Boolean)(reader, "FICAMedYN", False)
        _fUTAYN = TryGetValueFromReader(Of System.Boolean)(reader, "FUTAYN", False)
        _sUTAYN = TryGetValueFromReader(Of System.Boolean)(reader, "SUTAYN", False)
        _sITYN = TryGetValueFromReader(Of System.Boolean)(reader, "SITYN", False)
        _sDIYN = TryGetValueFromReader(Of System.Boolean)(reader, "SDIYN", False)
        _localYN = TryGetValueFromReader(Of System.Boolean)(reader, "LocalYN", False)
        _lUIYN = TryGetValueFromReader(Of System.Boolean)(reader, "LUIYN", False)
        _federalAllowance = TryGetValueFromReader(Of System.Int32)(reader, "FederalAllowance", Int32.MinValue)
        _stateAllowance = TryGetValueFromReader(Of System.Int32)(reader, "StateAllowance", Int32.MinValue)
        _countyAllowance = TryGetValueFromReader(Of System.Int32)(reader, "CountyAllowance", Int32.MinValue)
        _cityAllowance = TryGetValueFromReader(Of System.Int32)(reader, "CityAllowance", Int32.MinValue)
        _federalWithholdingAmount = TryGetValueFromReader(Of System.Decimal)(reader, "FederalWithholdingAmount", Decimal.MinValue)
        _stateWithholdingAmount = TryGetValueFromReader(Of System.Decimal)(reader, "StateWithholdingAmount", Decimal.MinValue)
        _countyWithhoddingAmount = TryGetValueFromReader(Of System.Decimal)(reader, "CountyWithhoddingAmount", Decimal.MinValue)
        _cityWithhoddingAmount = TryGetValueFromReader(Of System.Decimal)(reader, "CityWithhoddingAmount", Decimal.MinValue)
        _otherAmount = TryGetValueFromReader(Of System.Decimal)(reader, "OtherAmount", Decimal.MinValue)
        _federalFilingStatus = TryGetValueFromReader(Of System.String)(reader, "FederalFilingStatus", Nothing)
        _stateFilingStatus = TryGetValueFromReader(Of System.String)(reader, "StateFilingStatus", Nothing)
        _countyFilingStatus = TryGetValueFromReader(Of System.String)(reader, "CountyFilingStatus", Nothing)
        _cityFilingStatus = TryGetValueFromReader(Of System.String)(reader, "CityFilingStatus", Nothing)
        _otherStatus = TryGetValueFromReader(Of System.String)(reader, "OtherStatus", Nothing)
        _dependents = TryGetValueFromReader(Of System.Int32)(reader, "Dependents", Int32.MinValue)
        _maleFemale = TryGetValueFromReader(Of System.String)(reader, "MaleFemale", Nothing)
        _amount = TryGetValueFromReader(Of System.Decimal)(reader, "Amount", Decimal.MinValue)
        _netAmount = TryGetValueFromReader(Of System.Decimal)(reader, "NetAmount", Decimal.MinValue)
        _additions = TryGetValueFromReader(Of System.Decimal)(reader, "Additions", Decimal.MinValue)
        _deductions = TryGetValueFromReader(Of System.Decimal)(reader, "Deductions", Decimal.MinValue)
        _preTaxedAmount = TryGetValueFromReader(Of System.Decimal)(reader, "PreTaxedAmount", Decimal.MinValue)
        _blankCheckHourlyRate = TryGetValueFromReader(Of System.Decimal)(reader, "BlankCheckHourlyRate", Decimal.MinValue)
        _blankCheckOvertimeRate = TryGetValueFromReader(Of System.Decimal)(reader, "BlankCheckOvertimeRate", Decimal.MinValue)
        _yearToDateGross = TryGetValueFromReader(Of System.Decimal)(reader, "YearToDateGross", Decimal.MinValue)
        _yearToDateAGI = TryGetValueFromReader(Of System.Decimal)(reader, "YearToDateAGI", Decimal.MinValue)
        _yearToDateFICA = TryGetValueFromReader(Of System.Decimal)(reader, "YearToDateFICA", Decimal.MinValue)
        _yearToDateFIT = TryGetValueFromReader(Of System.Decimal)(reader, "YearToDateFIT", Decimal.MinValue)
        _yearToDateFICAMed = TryGetValueFromReader(Of System.Decimal)(reader, "YearToDateFICAMed", Decimal.MinValue)
        _yearToDateFUTA = TryGetValueFromReader(Of System.Decimal)(reader, "YearToDateFUTA", Decimal.MinValue)
        _yearToDateSUTA = TryGetValueFromReader(Of System.Decimal)(reader, "YearToDateSUTA", Decimal.MinValue)
        _yearToDateSIT = TryGetValueFromReader(Of System.Decimal)(reader, "YearToDateSIT", Decimal.MinValue)
        _yearToDateSDI = TryGetValueFromReader(Of System.Decimal)(reader, "YearToDateSDI", Decimal.MinValue)
        _yearToDateLocal = TryGetValueFromReader(Of System.Decimal)(reader, "YearToDateLocal", Decimal.MinValue)
        _yearToDateLUI = TryGetValueFromReader(Of System.Decimal)(reader, "YearToDateLUI", Decimal.MinValue)
        _lastGross = TryGetValueFromReader(Of System.Decimal)(reader, "LastGross", Decimal.MinValue)
        _lastAGI = TryGetValueFromReader(Of System.Decimal)(reader, "LastAGI", Decimal.MinValue)
        _lastFICA = TryGetValueFromReader(Of System.Decimal)(reader, "LastFICA", Decimal.MinValue)
        _lastFIT = TryGetValueFromReader(Of System.Decimal)(reader, "LastFIT", Decimal.MinValue)
        _lastFICAMed = TryGetValueFromReader(Of System.Decimal)(reader, "LastFICAMed", Decimal.MinValue)
        _lastFUTA = TryGetValueFromReader(Of System.Decimal)(reader, "LastFUTA", Decimal.MinValue)
        _lastSUTA = TryGetValueFromReader(Of System.Decimal)(reader, "LastSUTA", Decimal.MinValue)
        _lastSIT = TryGetValueFromReader(Of System.Decimal)(reader, "LastSIT", Decimal.MinValue)
        _lastSDI = TryGetValueFromReader(Of System.Decimal)(reader, "LastSDI", Decimal.MinValue)
        _lastLocal = TryGetValueFromReader(Of System.Decimal)(reader, "LastLocal", Decimal.MinValue)
        _lastLUI = TryGetValueFromReader(Of System.Decimal)(reader, "LastLUI", Decimal.MinValue)
        _lastCommissionAmount = TryGetValueFromReader(Of System.Decimal)(reader, "LastCommissionAmount", Decimal.MinValue)
        ' Hours fall back to Single.MinValue, matching their field initializers, so a missing
        ' column leaves the same value a new record holds.
        _yearToDateRegularHours = TryGetValueFromReader(Of System.Single)(reader, "YearToDateRegularHours", Single.MinValue)
        _yearToDateOvertimeHours = TryGetValueFromReader(Of System.Single)(reader, "YearToDateOvertimeHours", Single.MinValue)
        _lastHours = TryGetValueFromReader(Of System.Single)(reader, "LastHours", Single.MinValue)
        ' Dates fall back to MxConstants.DATETIME_NULL, the same unset date used by Empty.
        _lastPayDate = TryGetValueFromReader(Of System.DateTime)(reader, "LastPayDate", MxConstants.DATETIME_NULL)
        _lockedBy = TryGetValueFromReader(Of System.String)(reader, "LockedBy", Nothing)
        _lockTS = TryGetValueFromReader(Of System.DateTime)(reader, "LockTS", MxConstants.DATETIME_NULL)
        ' The fallback here is Int64.MinValue, not 0, so a missing column differs from a new
        ' record, which holds 0L.
        _systemEmployeeID = TryGetValueFromReader(Of System.Int64)(reader, "SystemEmployeeID", Int64.MinValue)
        _workVisaStart = TryGetValueFromReader(Of System.DateTime)(reader, "WorkVisaStart", MxConstants.DATETIME_NULL)
        _workVisaEnd = TryGetValueFromReader(Of System.DateTime)(reader, "WorkVisaEnd", MxConstants.DATETIME_NULL)
        _contractStart = TryGetValueFromReader(Of System.DateTime)(reader, "ContractStart", MxConstants.DATETIME_NULL)
        _contractEnd = TryGetValueFromReader(Of System.DateTime)(reader, "ContractEnd", MxConstants.DATETIME_NULL)
        _contractMinHrs = TryGetValueFromReader(Of System.Double)(reader, "ContractMinHrs", Double.MinValue)
        _contractMaxHrs = TryGetValueFromReader(Of System.Double)(reader, "ContractMaxHrs", Double.MinValue)
        _healthCertExpiry = TryGetValueFromReader(Of System.DateTime)(reader, "HealthCertExpiry", MxConstants.DATETIME_NULL)
        _workPermitExpiry = TryGetValueFromReader(Of System.DateTime)(reader, "WorkPermitExpiry", MxConstants.DATETIME_NULL)
        ' Close, if requested, comes only after this last read. If any earlier read throws, the
        ' exception leaves the constructor before Close, and the caller still owns the reader and
        ' must close it.
        _baseHours = TryGetValueFromReader(Of System.Double)(reader, "BaseHours", Double.MinValue)
        ' With closeAfterRead True, the reader is closed here and no further rows can be read from
        ' it. A caller that loads several records from one reader passes False and closes the
        ' reader itself.
        If (closeAfterRead) Then reader.Close()
    End Sub

    ''' <summary>
    ''' Strings missing from the dictionary fall back to String.Empty, not Nothing as in the reader
    ''' constructor. A record built from a dictionary and one read from a row with the same missing
    ''' column therefore hold different string values. Other fallbacks match the reader constructor.
    ''' The keys read here are the keys Items writes, and Dictionary(Of String, Object) implements
    ''' IDictionary. Fields are assigned directly, without change notification.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The base constructor and the field initializers run before these reads, as in the reader
        ' constructor.
        MyBase.New()
        ' String keys fall back to String.Empty here, where the reader constructor uses Nothing.
        _companyID = TryGetValueFromDictionary(Of System.String)(dictionary, "CompanyID", System.String.Empty)
        _divisionID = TryGetValueFromDictionary(Of System.String)(dictionary, "DivisionID", System.String.Empty)
        _departmentID = TryGetValueFromDictionary(Of System.String)(dictionary, "DepartmentID", System.String.Empty)
        _employeeID = TryGetValueFromDictionary(Of System.String)(dictionary, "EmployeeID", System.String.Empty)
        ' A missing flag key gives False, the same result as the reader constructor and Empty.
        _payYN = TryGetValueFromDictionary(Of System.Boolean)(dictionary, "PayYN", False)
        _payType = TryGetValueFromDictionary(Of System.String)(dictionary, "PayType", System.String.Empty)
        _payFrequency = TryGetValueFromDictionary(Of System.String)(dictionary, "PayFrequency", System.String.Empty)
        ' A missing amount key gives Decimal.MinValue, the same as a missing reader column, so for
        ' numbers the two loading paths agree.
        _salary = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "Salary", Decimal.MinValue)
        _hourlyRate = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "HourlyRate", Decimal.MinValue)
        _commissionCalc = TryGetValueFromDictionary(Of System.Int32)(dictionary, "CommissionCalc", Int32.MinValue)
        _comissionPerc = TryGetValueFromDictionary(Of System.Double)(dictionary, "ComissionPerc", Double.MinValue)
        _overtimeRate = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "OvertimeRate", Decimal.MinValue)
        _fICAYN = TryGetValueFromDictionary(Of System.Boolean)(dictionary, "FICAYN", False)
        _fITYN = TryGetValueFromDictionary(Of System.Boolean)(dictionary, "FITYN", False)
        _fICAMedYN = TryGetValueFromDictionary(Of System.Boolean)(dictionary, "FICAMedYN", False)
        _fUTAYN = TryGetValueFromDictionary(Of System.Boolean)(dictionary, "FUTAYN", False)
        _sUTAYN = TryGetValueFromDictionary(Of System.Boolean)(dictionary, "SUTAYN", False)
        _sITYN = TryGetValueFromDictionary(Of System.Boolean)(dictionary, "SITYN", False)
        _sDIYN = TryGetValueFromDictionary(Of System.Boolean)(dictionary, "SDIYN", False)
        _localYN = TryGetValueFromDictionary(Of System.Boolean)(dictionary, "LocalYN", False)
        _lUIYN = TryGetValueFromDictionary(Of System.Boolean)(dictionary, "LUIYN", False)
        _federalAllowance = TryGetValueFromDictionary(Of System.Int32)(dictionary, "FederalAllowance", Int32.MinValue)
        _stateAllowance = TryGetValueFromDictionary(Of System.Int32)(dictionary, "StateAllowance", Int32.MinValue)
        _countyAllowance = TryGetValueFromDictionary(Of System.Int32)(dictionary, "CountyAllowance", Int32.MinValue)
        _cityAllowance = TryGetValueFromDictionary(Of System.Int32)(dictionary, "CityAllowance", Int32.MinValue)
        _federalWithholdingAmount = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "FederalWithholdingAmount", Decimal.MinValue)
        _stateWithholdingAmount = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "StateWithholdingAmount", Decimal.MinValue)
        _countyWithhoddingAmount = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "CountyWithhoddingAmount", Decimal.MinValue)
        _cityWithhoddingAmount = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "CityWithhoddingAmount", Decimal.MinValue)
        _otherAmount = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "OtherAmount", Decimal.MinValue)
        _federalFilingStatus = TryGetValueFromDictionary(Of System.String)(dictionary, "FederalFilingStatus", System.String.Empty)
        _stateFilingStatus = TryGetValueFromDictionary(Of System.String)(dictionary, "StateFilingStatus", System.String.Empty)
        _countyFilingStatus = TryGetValueFromDictionary(Of System.String)(dictionary, "CountyFilingStatus", System.String.Empty)
        _cityFilingStatus = TryGetValueFromDictionary(Of System.String)(dictionary, "CityFilingStatus", System.String.Empty)
        _otherStatus = TryGetValueFromDictionary(Of System.String)(dictionary, "OtherStatus", System.String.Empty)
        _dependents = TryGetValueFromDictionary(Of System.Int32)(dictionary, "Dependents", Int32.MinValue)
        _maleFemale = TryGetValueFromDictionary(Of System.String)(dictionary, "MaleFemale", System.String.Empty)
        _amount = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "Amount", Decimal.MinValue)
        _netAmount = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "NetAmount", Decimal.MinValue)
        _additions = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "Additions", Decimal.MinValue)
        _deductions = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "Deductions", Decimal.MinValue)
        _preTaxedAmount = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "PreTaxedAmount", Decimal.MinValue)
        _blankCheckHourlyRate = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "BlankCheckHourlyRate", Decimal.MinValue)
        _blankCheckOvertimeRate = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "BlankCheckOvertimeRate", Decimal.MinValue)
        _yearToDateGross = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "YearToDateGross", Decimal.MinValue)
        _yearToDateAGI = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "YearToDateAGI", Decimal.MinValue)
        _yearToDateFICA = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "YearToDateFICA", Decimal.MinValue)
        _yearToDateFIT = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "YearToDateFIT", Decimal.MinValue)
        _yearToDateFICAMed = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "YearToDateFICAMed", Decimal.MinValue)
        _yearToDateFUTA = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "YearToDateFUTA", Decimal.MinValue)
        _yearToDateSUTA = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "YearToDateSUTA", Decimal.MinValue)
        _yearToDateSIT = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "YearToDateSIT", Decimal.MinValue)
        _yearToDateSDI = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "YearToDateSDI", Decimal.MinValue)
        _yearToDateLocal = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "YearToDateLocal", Decimal.MinValue)
        _yearToDateLUI = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "YearToDateLUI", Decimal.MinValue)
        _lastGross = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "LastGross", Decimal.MinValue)
        _lastAGI = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "LastAGI", Decimal.MinValue)
        _lastFICA = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "LastFICA", Decimal.MinValue)
        _lastFIT = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "LastFIT", Decimal.MinValue)
        _lastFICAMed = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "LastFICAMed", Decimal.MinValue)
        _lastFUTA = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "LastFUTA", Decimal.MinValue)
        _lastSUTA = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "LastSUTA", Decimal.MinValue)
        _lastSIT = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "LastSIT", Decimal.MinValue)
        _lastSDI = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "LastSDI", Decimal.MinValue)
        _lastLocal = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "LastLocal", Decimal.MinValue)
        _lastLUI = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "LastLUI", Decimal.MinValue)
        _lastCommissionAmount = TryGetValueFromDictionary(Of System.Decimal)(dictionary, "LastCommissionAmount", Decimal.MinValue)
        _yearToDateRegularHours = TryGetValueFromDictionary(Of System.Single)(dictionary, "YearToDateRegularHours", Single.MinValue)
        _yearToDateOvertimeHours = TryGetValueFromDictionary(Of System.Single)(dictionary, "YearToDateOvertimeHours", Single.MinValue)
        _lastHours = TryGetValueFromDictionary(Of System.Single)(dictionary, "LastHours", Single.MinValue)
        ' A missing date key gives MxConstants.DATETIME_NULL, matching the reader path and Empty.
        _lastPayDate = TryGetValueFromDictionary(Of System.DateTime)(dictionary, "LastPayDate", MxConstants.DATETIME_NULL)
        ' A missing key gives String.Empty, whereas the reader constructor leaves LockedBy as
        ' Nothing for a missing column.
        _lockedBy = TryGetValueFromDictionary(Of System.String)(dictionary, "LockedBy", System.String.Empty)
        _lockTS = TryGetValueFromDictionary(Of System.DateTime)(dictionary, "LockTS", MxConstants.DATETIME_NULL)
        _systemEmployeeID = TryGetValueFromDictionary(Of System.Int64)(dictionary, "SystemEmployeeID", Int64.MinValue)
        _workVisaStart = TryGetValueFromDictionary(Of System.DateTime)(dictionary, "WorkVisaStart", MxConstants.DATETIME_NULL)
        _workVisaEnd = TryGetValueFromDictionary(Of System.DateTime)(dictionary, "WorkVisaEnd", MxConstants.DATETIME_NULL)
        _contractStart = TryGetValueFromDictionary(Of System.DateTime)(dictionary, "ContractStart", MxConstants.DATETIME_NULL)
        _contractEnd = TryGetValueFromDictionary(Of System.DateTime)(dictionary, "ContractEnd", MxConstants.DATETIME_NULL)
        _contractMinHrs = TryGetValueFromDictionary(Of System.Double)(dictionary, "ContractMinHrs", Double.MinValue)
        _contractMaxHrs = TryGetValueFromDictionary(Of System.Double)(dictionary, "ContractMaxHrs", Double.MinValue)
        _healthCertExpiry = TryGetValueFromDictionary(Of System.DateTime)(dictionary, "HealthCertExpiry", MxConstants.DATETIME_NULL)
        _workPermitExpiry = TryGetValueFromDictionary(Of System.DateTime)(dictionary, "WorkPermitExpiry", MxConstants.DATETIME_NULL)
        ' The last key read. No Close or other cleanup is needed, and the dictionary passed in is
        ' only read, never changed.
        _baseHours = TryGetValueFromDictionary(Of System.Double)(dictionary, "BaseHours", Double.MinValue)
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' XmlSerializer does not support dictionary types. XmlIgnore keeps it from processing this
    ''' property, and every value held here is still written through its own public property.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built on the first read after construction or after any setter
            ' made a real change. Until the next change, the same instance is returned to every
            ' caller. Values are boxed into it at build time and strings are immutable, so the
            ' dictionary shows the state as it was when it was built. A later property change
            ' reaches callers only through a new read of Items.
            If _items Is Nothing Then
                ' The dictionary uses the default string comparer, so keys are case-sensitive:
                ' Items("Salary") succeeds while Items("salary") throws KeyNotFoundException.
                _items = New System.Collections.Generic.Dictionary(Of String, Object)()
                ' Keys are the property names exactly as declared, ComissionPerc and the two
                ' Withhodding names included. The dictionary constructor reads these same keys
                ' back. Dictionary.Add throws on a repeated key, so each name may appear only
                ' once. A new property needs an entry here, in both loading constructors, in Empty
                ' and in PropertyInformation.
                _items.Add("CompanyID", _companyID)
                ' A Nothing string is stored as a Nothing value, which Dictionary allows.
                ' ContainsKey("DivisionID") is still True when the division is Nothing.
                _items.Add("DivisionID", _divisionID)
                _items.Add("DepartmentID", _departmentID)
                _items.Add("EmployeeID", _employeeID)
                ' Value-type fields are boxed here. Changing the boxed entry does not change the
                ' field, and the next real property change discards this dictionary.
                _items.Add("PayYN", _payYN)
                _items.Add("PayType", _payType)
                _items.Add("PayFrequency", _payFrequency)
                ' The Decimal is boxed as Decimal. Reading it back under Option Strict needs
                ' DirectCast(Items("Salary"), Decimal); DirectCast to Double throws
                ' InvalidCastException.
                _items.Add("Salary", _salary)
                _items.Add("HourlyRate", _hourlyRate)
                ' Boxed as Int32, so DirectCast to Int64 throws. CType goes through a conversion
                ' and does not throw here.
                _items.Add("CommissionCalc", _commissionCalc)
                _items.Add("ComissionPerc", _comissionPerc)
                _items.Add("OvertimeRate", _overtimeRate)
                _items.Add("FICAYN", _fICAYN)
                _items.Add("FITYN", _fITYN)
                _items.Add("FICAMedYN", _fICAMedYN)
                _items.Add("FUTAYN", _fUTAYN)
                _items.Add("SUTAYN", _sUTAYN)
                _items.Add("SITYN", _sITYN)
                _items.Add("SDIYN", _sDIYN)
                _items.Add("LocalYN", _localYN)
                _items.Add("LUIYN", _lUIYN)
                _items.Add("FederalAllowance", _federalAllowance)
                _items.Add("StateAllowance", _stateAllowance)
                _items.Add("CountyAllowance", _countyAllowance)
                _items.Add("CityAllowance", _cityAllowance)
                _items.Add("FederalWithholdingAmount", _federalWithholdingAmount)
                _items.Add("StateWithholdingAmount", _stateWithholdingAmount)
                _items.Add("CountyWithhoddingAmount", _countyWithhoddingAmount)
                _items.Add("CityWithhoddingAmount", _cityWithhoddingAmount)
                _items.Add("OtherAmount", _otherAmount)
                _items.Add("FederalFilingStatus", _federalFilingStatus)
                _items.Add("StateFilingStatus", _stateFilingStatus)
                _items.Add("CountyFilingStatus", _countyFilingStatus)
                _items.Add("CityFilingStatus", _cityFilingStatus)
                _items.Add("OtherStatus", _otherStatus)
                _items.Add("Dependents", _dependents)
                _items.Add("MaleFemale", _maleFemale)
                _items.Add("Amount", _amount)
                _items.Add("NetAmount", _netAmount)
                _items.Add("Additions", _additions)
                _items.Add("Deductions", _deductions)
                _items.Add("PreTaxedAmount", _preTaxedAmount)
                _items.Add("BlankCheckHourlyRate", _blankCheckHourlyRate)
                _items.Add("BlankCheckOvertimeRate", _blankCheckOvertimeRate)
                _items.Add("YearToDateGross", _yearToDateGross)
                _items.Add("YearToDateAGI", _yearToDateAGI)
                _items.Add("YearToDateFICA", _yearToDateFICA)
                _items.Add("YearToDateFIT", _yearToDateFIT)
                _items.Add("YearToDateFICAMed", _yearToDateFICAMed)
                _items.Add("YearToDateFUTA", _yearToDateFUTA)
                _items.Add("YearToDateSUTA", _yearToDateSUTA)
                _items.Add("YearToDateSIT", _yearToDateSIT)
                _items.Add("YearToDateSDI", _yearToDateSDI)
                _items.Add("YearToDateLocal", _yearToDateLocal)
                _items.Add("YearToDateLUI", _yearToDateLUI)
                _items.Add("LastGross", _lastGross)
                _items.Add("LastAGI", _lastAGI)
                _items.Add("LastFICA", _lastFICA)
                _items.Add("LastFIT", _lastFIT)
                _items.Add("LastFICAMed", _lastFICAMed)
                _items.Add("LastFUTA", _lastFUTA)
                _items.Add("LastSUTA", _lastSUTA)
                _items.Add("LastSIT", _lastSIT)
                _items.Add("LastSDI", _lastSDI)
                _items.Add("LastLocal", _lastLocal)
                _items.Add("LastLUI", _lastLUI)
                _items.Add("LastCommissionAmount", _lastCommissionAmount)
                ' The three hour values are boxed as Single, not Double, and callers must cast to
                ' Single.
                _items.Add("YearToDateRegularHours", _yearToDateRegularHours)
                _items.Add("YearToDateOvertimeHours", _yearToDateOvertimeHours)
                _items.Add("LastHours", _lastHours)
                ' The DateTime is boxed with its Kind unchanged.
                _items.Add("LastPayDate", _lastPayDate)
                _items.Add("LockedBy", _lockedBy)
                _items.Add("LockTS", _lockTS)
                ' Boxed as Int64, matching the field type.
                _items.Add("SystemEmployeeID", _systemEmployeeID)
                _items.Add("WorkVisaStart", _workVisaStart)
                _items.Add("WorkVisaEnd", _workVisaEnd)
                _items.Add("ContractStart", _contractStart)
                _items.Add("ContractEnd", _contractEnd)
                _items.Add("ContractMinHrs", _contractMinHrs)
                _items.Add("ContractMaxHrs", _contractMaxHrs)
                _items.Add("HealthCertExpiry", _healthCertExpiry)
                _items.Add("WorkPermitExpiry", _workPermitExpiry)
                ' The last key, in the same position as the last field, the last constructor
                ' parameter and the last PropertyInformation entry.
                _items.Add("BaseHours", _baseHours)
            End If
            ' Returns the cached reference itself. A caller that adds or removes keys changes the
            ' dictionary that every later reader gets, until the next real change discards it.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shared, so one instance serves the whole application domain and every thread in it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As PayrollEmployeesDetail
    ''' <summary>
    ''' This is one shared instance, created on first use and returned to every caller afterwards. A
    ''' value set on it through any property is seen by every later user of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As PayrollEmployeesDetail
        Get
            ' This is tested on every read, but the block below runs only while no instance has
            ' been stored yet.
            If _empty Is Nothing Then
                ' The parameterless constructor runs first, so the assignments below are compared
                ' against the field defaults. Because they go through the properties, every
                ' assignment that differs from a default goes through OnPropertyChanged. The False
                ' flags do not differ and raise nothing. YearToDateRegularHours,
                ' YearToDateOvertimeHours, LastHours and BaseHours already start at MinValue and
                ' also raise nothing.
                Dim emptyInstance As New PayrollEmployeesDetail
                ' The With block evaluates emptyInstance once. Each line below is a property set
                ' on that instance, not a direct field write.
                With emptyInstance
                    ' Strings are set to String.Empty here, as in the dictionary constructor. The
                    ' reader constructor falls back to Nothing for strings instead. A record read
                    ' from the database with a missing string therefore does not hold the same
                    ' value as Empty; String.Equals between Nothing and String.Empty fails.
                    .CompanyID = String.Empty
                    ' Each of these sets String.Empty over Nothing, which passes the first clause
                    ' of the string test and so is a change.
                    .DivisionID = String.Empty
                    .DepartmentID = String.Empty
                    .EmployeeID = String.Empty
                    ' False over False is no change, so this line and the other False flags below
                    ' leave the cache and raise nothing.
                    .PayYN = False
                    .PayType = String.Empty
                    .PayFrequency = String.Empty
                    ' Numbers use MinValue of their own type to mark a value as unset, the same
                    ' fallback both loading constructors pass. Decimal.MinValue is
                    ' -79228162514264337593543950335. Adding two unset amounts, or subtracting
                    ' anything from one, throws OverflowException instead of giving zero.
                    .Salary = Decimal.MinValue
                    .HourlyRate = Decimal.MinValue
                    ' Integer.MinValue is the same constant as Int32.MinValue. It replaces the 0
                    ' from the parameterless constructor, so this is a change.
                    .CommissionCalc = Integer.MinValue
                    ' Double.MinValue replaces 0.0, so this is a change and is notified.
                    .ComissionPerc = Double.MinValue
                    .OvertimeRate = Decimal.MinValue
                    ' The nine flag assignments from here down set False over False and change
                    ' nothing.
                    .FICAYN = False
                    .FITYN = False
                    .FICAMedYN = False
                    .FUTAYN = False
                    .SUTAYN = False
                    .SITYN = False
                    .SDIYN = False
                    .LocalYN = False
                    .LUIYN = False
                    .FederalAllowance = Integer.MinValue
                    .StateAllowance = Integer.MinValue
                    .CountyAllowance = Integer.MinValue
                    .CityAllowance = Integer.MinValue
                    .FederalWithholdingAmount = Decimal.MinValue
                    .StateWithholdingAmount = Decimal.MinValue
                    .CountyWithhoddingAmount = Decimal.MinValue
                    .CityWithhoddingAmount = Decimal.MinValue
                    .OtherAmount = Decimal.MinValue
                    .FederalFilingStatus = String.Empty
                    .StateFilingStatus = String.Empty
                    .CountyFilingStatus = String.Empty
                    .CityFilingStatus = String.Empty
                    .OtherStatus = String.Empty
                    .Dependents = Integer.MinValue
                    .MaleFemale = String.Empty
                    .Amount = Decimal.MinValue
                    .NetAmount = Decimal.MinValue
                    .Additions = Decimal.MinValue
                    .Deductions = Decimal.MinValue
                    .PreTaxedAmount = Decimal.MinValue
                    .BlankCheckHourlyRate = Decimal.MinValue
                    .BlankCheckOvertimeRate = Decimal.MinValue
                    .YearToDateGross = Decimal.MinValue
                    .YearToDateAGI = Decimal.MinValue
                    .YearToDateFICA = Decimal.MinValue
                    .YearToDateFIT = Decimal.MinValue
                    .YearToDateFICAMed = Decimal.MinValue
                    .YearToDateFUTA = Decimal.MinValue
                    .YearToDateSUTA = Decimal.MinValue
                    .YearToDateSIT = Decimal.MinValue
                    .YearToDateSDI = Decimal.MinValue
                    .YearToDateLocal = Decimal.MinValue
                    .YearToDateLUI = Decimal.MinValue
                    .LastGross = Decimal.MinValue
                    .LastAGI = Decimal.MinValue
                    .LastFICA = Decimal.MinValue
                    .LastFIT = Decimal.MinValue
                    .LastFICAMed = Decimal.MinValue
                    .LastFUTA = Decimal.MinValue
                    .LastSUTA = Decimal.MinValue
                    .LastSIT = Decimal.MinValue
                    .LastSDI = Decimal.MinValue
                    .LastLocal = Decimal.MinValue
                    .LastLUI = Decimal.MinValue
                    .LastCommissionAmount = Decimal.MinValue
                    ' These three hour assignments match the MinValue initializers already in
                    ' place, so none of them counts as a change.
                    .YearToDateRegularHours = Single.MinValue
                    .YearToDateOvertimeHours = Single.MinValue
                    .LastHours = Single.MinValue
                    ' MxConstants.DATETIME_NULL is the date this class uses for an unset date,
                    ' here and in both loading constructors.
                    .LastPayDate = MxConstants.DATETIME_NULL
                    ' LockedBy becomes String.Empty, whereas the reader constructor loads it as
                    ' Nothing when the column is missing.
                    .LockedBy = String.Empty
                    ' This raises "LockTS" only if MxConstants.DATETIME_NULL differs from
                    ' DateTime.MinValue, the value the parameterless constructor left. The same
                    ' holds for every date set here.
                    .LockTS = MxConstants.DATETIME_NULL
                    ' Int64.MinValue replaces 0L, so this is a change.
                    .SystemEmployeeID = Int64.MinValue
                    .WorkVisaStart = MxConstants.DATETIME_NULL
                    .WorkVisaEnd = MxConstants.DATETIME_NULL
                    .ContractStart = MxConstants.DATETIME_NULL
                    .ContractEnd = MxConstants.DATETIME_NULL
                    ' The contract hour fields start at 0.0, so both of these assignments are
                    ' changes, unlike BaseHours below.
                    .ContractMinHrs = Double.MinValue
                    .ContractMaxHrs = Double.MinValue
                    .HealthCertExpiry = MxConstants.DATETIME_NULL
                    .WorkPermitExpiry = MxConstants.DATETIME_NULL
                    ' BaseHours already holds Double.MinValue from its initializer, so this
                    ' assignment changes nothing.
                    .BaseHours = Double.MinValue
                End With
                ' The instance is stored only after every property has been set. Any later read of
                ' Empty on this thread therefore sees it fully filled.
                _empty = emptyInstance
            End If
            ' Always the same instance once created. Properties changed on it stay changed for
            ' every later caller of Empty.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call, in the same order as the fields and Items. GetType
    ''' names this class, not the runtime type, so properties added by a subclass are not listed.
    ''' Type.GetProperty returns Nothing for a name that does not exist, so a renamed property still
    ''' compiles and passes Nothing to Add here.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' A new collection is built for each call. Changing the returned collection does not
        ' affect later calls.
        Dim propertyInfo As RENVATEC.Utilities.PropertyInfoCollection = New RENVATEC.Utilities.PropertyInfoCollection
        ' GetProperty matches by exact name. These strings must track the property names,
        ' including ComissionPerc, CountyWithhoddingAmount and CityWithhoddingAmount as spelled.
        Dim thisType As System.Type = GetType(PayrollEmployeesDetail)
        ' GetProperty with the default binding flags is case-sensitive and finds public instance
        ' properties only. "companyid" would return Nothing.
        propertyInfo.Add(thisType.GetProperty("CompanyID"))
        propertyInfo.Add(thisType.GetProperty("DivisionID"))
        propertyInfo.Add(thisType.GetProperty("DepartmentID"))
        propertyInfo.Add(thisType.GetProperty("EmployeeID"))
        propertyInfo.Add(thisType.GetProperty("PayYN"))
        propertyInfo.Add(thisType.GetProperty("PayType"))
        propertyInfo.Add(thisType.GetProperty("PayFrequency"))
        propertyInfo.Add(thisType.GetProperty("Salary"))
        propertyInfo.Add(thisType.GetProperty("HourlyRate"))
        propertyInfo.Add(thisType.GetProperty("CommissionCalc"))
        ' This must name "ComissionPerc" as declared. Corrected spelling would return Nothing
        ' here.
        propertyInfo.Add(thisType.GetProperty("ComissionPerc"))
        propertyInfo.Add(thisType.GetProperty("OvertimeRate"))
        propertyInfo.Add(thisType.GetProperty("FICAYN"))
        propertyInfo.Add(thisType.GetProperty("FITYN"))
        propertyInfo.Add(thisType.GetProperty("FICAMedYN"))
        propertyInfo.Add(thisType.GetProperty("FUTAYN"))
        propertyInfo.Add(thisType.GetProperty("SUTAYN"))
        propertyInfo.Add(thisType.GetProperty("SITYN"))
        propertyInfo.Add(thisType.GetProperty("SDIYN"))
        propertyInfo.Add(thisType.GetProperty("LocalYN"))
        propertyInfo.Add(thisType.GetProperty("LUIYN"))
        propertyInfo.Add(thisType.GetProperty("FederalAllowance"))
        propertyInfo.Add(thisType.GetProperty("StateAllowance"))
        propertyInfo.Add(thisType.GetProperty("CountyAllowance"))
        propertyInfo.Add(thisType.GetProperty("CityAllowance"))
        propertyInfo.Add(thisType.GetProperty("FederalWithholdingAmount"))
        propertyInfo.Add(thisType.GetProperty("StateWithholdingAmount"))
        ' "CountyWithhoddingAmount" and the city entry below must keep the declared spelling to
        ' find their properties.
        propertyInfo.Add(thisType.GetProperty("CountyWithhoddingAmount"))
        propertyInfo.Add(thisType.GetProperty("CityWithhoddingAmount"))
        propertyInfo.Add(thisType.GetProperty("OtherAmount"))
        propertyInfo.Add(thisType.GetProperty("FederalFilingStatus"))
        propertyInfo.Add(thisType.GetProperty("StateFilingStatus"))
        propertyInfo.Add(thisType.GetProperty("CountyFilingStatus"))
        propertyInfo.Add(thisType.GetProperty("CityFilingStatus"))
        propertyInfo.Add(thisType.GetProperty("OtherStatus"))
        propertyInfo.Add(thisType.GetProperty("Dependents"))
        propertyInfo.Add(thisType.GetProperty("MaleFemale"))
        propertyInfo.Add(thisType.GetProperty("Amount"))
        propertyInfo.Add(thisType.GetProperty("NetAmount"))
        propertyInfo.Add(thisType.GetProperty("Additions"))
        propertyInfo.Add(thisType.GetProperty("Deductions"))
        propertyInfo.Add(thisType.GetProperty("PreTaxedAmount"))
        propertyInfo.Add(thisType.GetProperty("BlankCheckHourlyRate"))
        propertyInfo.Add(thisType.GetProperty("BlankCheckOvertimeRate"))
        propertyInfo.Add(thisType.GetProperty("YearToDateGross"))
        propertyInfo.Add(thisType.GetProperty("YearToDateAGI"))
        propertyInfo.Add(thisType.GetProperty("YearToDateFICA"))
        propertyInfo.Add(thisType.GetProperty("YearToDateFIT"))
        propertyInfo.Add(thisType.GetProperty("YearToDateFICAMed"))
        propertyInfo.Add(thisType.GetProperty("YearToDateFUTA"))
        propertyInfo.Add(thisType.GetProperty("YearToDateSUTA"))
        propertyInfo.Add(thisType.GetProperty("YearToDateSIT"))
        propertyInfo.Add(thisType.GetProperty("YearToDateSDI"))
        propertyInfo.Add(thisType.GetProperty("YearToDateLocal"))
        propertyInfo.Add(thisType.GetProperty("YearToDateLUI"))
        propertyInfo.Add(thisType.GetProperty("LastGross"))
        propertyInfo.Add(thisType.GetProperty("LastAGI"))
        propertyInfo.Add(thisType.GetProperty("LastFICA"))
        propertyInfo.Add(thisType.GetProperty("LastFIT"))
        propertyInfo.Add(thisType.GetProperty("LastFICAMed"))
        propertyInfo.Add(thisType.GetProperty("LastFUTA"))
        propertyInfo.Add(thisType.GetProperty("LastSUTA"))
        propertyInfo.Add(thisType.GetProperty("LastSIT"))
        propertyInfo.Add(thisType.GetProperty("LastSDI"))
        propertyInfo.Add(thisType.GetProperty("LastLocal"))
        propertyInfo.Add(thisType.GetProperty("LastLUI"))
        propertyInfo.Add(thisType.GetProperty("LastCommissionAmount"))
        propertyInfo.Add(thisType.GetProperty("YearToDateRegularHours"))
        propertyInfo.Add(thisType.GetProperty("YearToDateOvertimeHours"))
        propertyInfo.Add(thisType.GetProperty("LastHours"))
        propertyInfo.Add(thisType.GetProperty("LastPayDate"))
        propertyInfo.Add(thisType.GetProperty("LockedBy"))
        propertyInfo.Add(thisType.GetProperty("LockTS"))
        propertyInfo.Add(thisType.GetProperty("SystemEmployeeID"))
        propertyInfo.Add(thisType.GetProperty("WorkVisaStart"))
        propertyInfo.Add(thisType.GetProperty("WorkVisaEnd"))
        propertyInfo.Add(thisType.GetProperty("ContractStart"))
        propertyInfo.Add(thisType.GetProperty("ContractEnd"))
        propertyInfo.Add(thisType.GetProperty("ContractMinHrs"))
        propertyInfo.Add(thisType.GetProperty("ContractMaxHrs"))
        propertyInfo.Add(thisType.GetProperty("HealthCertExpiry"))
        propertyInfo.Add(thisType.GetProperty("WorkPermitExpiry"))
        ' The final entry, so the collection ends with the same name as Items and the field list.
        propertyInfo.Add(thisType.GetProperty("BaseHours"))

        ' Every entry is a PropertyInfo for this class, in declaration order.
        Return propertyInfo
    End Function

    ''' <summary>
    ''' Returns exactly what PropertyInformation returns, a new collection on each call. In this
    ''' class the reader column names and the property names are the same strings.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Delegates to PropertyInformation, so it builds a fresh collection each time, with the
        ' same order and contents.
        Return PropertyInformation()
    End Function

#End Region

End Class
#End Region
