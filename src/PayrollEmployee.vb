Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

''' <summary>
''' Payroll employee record whose fields map one-to-one onto columns and keys of the same names.
''' Every property setter drops the cached Items dictionary, and the reader, dictionary and Empty
''' paths each fill every field with a type-specific fallback. Any field added later must be wired
''' into all five places: property, full constructor, reader constructor, dictionary constructor,
''' Items and Empty.
''' </summary>
<Serializable()> _
Public Class PayrollEmployee
	Inherits MxBusinessObject

#Region " Properties "
	''' <summary>
	''' Hidden from the debugger so each value shows once, under its property, rather than twice
	''' with the backing field.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _companyID As String
	''' <summary>
	''' The setter pattern below repeats for every property: store the value, then set _items to
	''' Nothing so the next read of Items rebuilds it. A new property that skips the reset leaves
	''' Items showing the old value.
	''' </summary>
	Public Property CompanyID() As String
        Get
            ' The getter applies no fallback of its own, so it returns whatever the last
            ' constructor or setter stored. That is Nothing on a record built with New() or read
            ' from a reader, and String.Empty on a record built from a dictionary or taken from
            ' Empty.
            Return _companyID
        End Get
        Set(ByVal value As String)
            ' The setter does no validation, trimming or null check. Nothing, String.Empty and any
            ' length of text are all stored as given, and every other String property in this
            ' class behaves the same way.
            _companyID = value
            ' Clearing is required because Items captures the field values when it is built and
            ' does not read them again. Without this line Items keeps returning the value from
            ' before the change.
            _items = Nothing
        End Set
    End Property

	''' <summary>
	''' The attribute hides only the field declared directly below it. The DivisionID property stays
	''' visible in the debugger and shows the same value.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _divisionID As String
	''' <summary>
	''' This is the second positional argument of the full constructor and is stored under the key
	''' "DivisionID" in Items. Like CompanyID, it is a free-form String that the class never checks
	''' against any other record.
	''' </summary>
	Public Property DivisionID() As String
        Get
            Return _divisionID
        End Get
        Set(ByVal value As String)
            _divisionID = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _departmentID As String
	''' <summary>
	''' This is the third positional argument. The first three arguments, CompanyID, DivisionID and
	''' DepartmentID, are all Strings and sit next to each other, so a call that swaps two of them
	''' still compiles and stores each value in its neighbour's field.
	''' </summary>
	Public Property DepartmentID() As String
        Get
            Return _departmentID
        End Get
        Set(ByVal value As String)
            _departmentID = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeID As String
	''' <summary>
	''' This is the fourth positional argument. No path in this class requires it to be non-empty,
	''' so a record can exist with EmployeeID equal to Nothing (from New() or a reader) or
	''' String.Empty (from a dictionary or Empty).
	''' </summary>
	Public Property EmployeeID() As String
        Get
            Return _employeeID
        End Get
        Set(ByVal value As String)
            _employeeID = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeTypeID As String
	''' <summary>
	''' Stored as a plain String. The class does not look the value up or restrict it to a fixed
	''' set, so any text is accepted.
	''' </summary>
	Public Property EmployeeTypeID() As String
        Get
            Return _employeeTypeID
        End Get
        Set(ByVal value As String)
            _employeeTypeID = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeUserName As String
	''' <summary>
	''' This is the sixth positional argument. Its Items key is "EmployeeUserName", and the reader
	''' and dictionary constructors use that same string.
	''' </summary>
	Public Property EmployeeUserName() As String
        Get
            Return _employeeUserName
        End Get
        Set(ByVal value As String)
            _employeeUserName = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeePassword As String
	''' <summary>
	''' Held and handed out as the plain string it was given; this class applies no transformation
	''' to it in any path, including Items.
	''' </summary>
	Public Property EmployeePassword() As String
        Get
            Return _employeePassword
        End Get
        Set(ByVal value As String)
            _employeePassword = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeePasswordOld As String
	''' <summary>
	''' This field is independent of EmployeePassword. Assigning a new EmployeePassword does not
	''' move the previous value into this field, so a caller that wants both values kept must set
	''' both properties.
	''' </summary>
	Public Property EmployeePasswordOld() As String
        Get
            Return _employeePasswordOld
        End Get
        Set(ByVal value As String)
            _employeePasswordOld = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeePasswordDate As DateTime
	''' <summary>
	''' The reader, dictionary and Empty paths set this to MxConstants.DATETIME_NULL rather than
	''' leaving it at the DateTime default. Comparisons meant to detect an unset date should test
	''' against that constant.
	''' </summary>
	Public Property EmployeePasswordDate() As DateTime
        Get
            ' A record from New() holds DateTime.MinValue here until something assigns the
            ' property, while every loading path and Empty use MxConstants.DATETIME_NULL. Code
            ' that can receive records from both sources has to recognise both values as "not
            ' set".
            Return _employeePasswordDate
        End Get
        Set(ByVal value As DateTime)
            _employeePasswordDate = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeePasswordExpires As Boolean
	''' <summary>
	''' Setting this flag does not touch EmployeePasswordExpiresDate, and setting that field does
	''' not touch this flag. The class never derives one from the other, so a record can say True
	''' here while the other field still holds Integer.MinValue.
	''' </summary>
	Public Property EmployeePasswordExpires() As Boolean
        Get
            Return _employeePasswordExpires
        End Get
        Set(ByVal value As Boolean)
            _employeePasswordExpires = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeePasswordExpiresDate As Integer
	''' <summary>
	''' Typed as Integer, not DateTime, in every path, with Integer.MinValue (-2147483648) as the
	''' fallback. Any arithmetic on it must account for that value; subtracting 1 from it overflows.
	''' </summary>
	Public Property EmployeePasswordExpiresDate() As Integer
        Get
            ' Some arithmetic on the fallback value succeeds without any error. For example,
            ' Integer.MinValue + 30 gives -2147483618, which looks like an ordinary negative
            ' number, so check for the sentinel before using the result.
            Return _employeePasswordExpiresDate
        End Get
        Set(ByVal value As Integer)
            _employeePasswordExpiresDate = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeName As String
	''' <summary>
	''' This is the twelfth positional argument and a single String. Nothing in the class builds it
	''' from, or keeps it in step with, ShortName.
	''' </summary>
	Public Property EmployeeName() As String
        Get
            Return _employeeName
        End Get
        Set(ByVal value As String)
            _employeeName = value
            _items = Nothing
        End Set
    End Property

	''' <summary>
	''' Boolean fields fall back to False in every path, so an absent value cannot be told apart
	''' from a stored False.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _activeYN As Boolean
	''' <summary>
	''' This is the thirteenth positional argument, placed between two String arguments. Passing a
	''' String such as "Y" in this position would need an implicit conversion, and whether that
	''' compiles depends on the project's Option Strict setting.
	''' </summary>
	Public Property ActiveYN() As Boolean
        Get
            Return _activeYN
        End Get
        Set(ByVal value As Boolean)
            _activeYN = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeAddress1 As String
	''' <summary>
	''' Address lines are stored exactly as given. No line is merged, shifted or trimmed when
	''' another is empty.
	''' </summary>
	Public Property EmployeeAddress1() As String
        Get
            Return _employeeAddress1
        End Get
        Set(ByVal value As String)
            _employeeAddress1 = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeAddress2 As String
	''' <summary>
	''' This is the fifteenth positional argument. The address arguments from EmployeeAddress1
	''' through EmployeeCountry, positions 14 to 19, are six consecutive Strings, so the order of a
	''' call is the only thing that decides which field each value reaches.
	''' </summary>
	Public Property EmployeeAddress2() As String
        Get
            Return _employeeAddress2
        End Get
        Set(ByVal value As String)
            _employeeAddress2 = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeCity As String
	''' <summary>
	''' The getter returns the stored field as is. In Items this value appears under "EmployeeCity".
	''' </summary>
	Public Property EmployeeCity() As String
        Get
            Return _employeeCity
        End Get
        Set(ByVal value As String)
            _employeeCity = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeState As String
	''' <summary>
	''' This is the employee's address state, kept as a String under the key "EmployeeState". It is
	''' a different field from MonthToDateState, QuarterToDateState and YearToDateState, which are
	''' Decimal amounts under their own keys.
	''' </summary>
	Public Property EmployeeState() As String
        Get
            Return _employeeState
        End Get
        Set(ByVal value As String)
            _employeeState = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeZip As String
	''' <summary>
	''' Because this is a String rather than a number, leading zeros and letters are kept. For
	''' example, "02110" stays five characters long.
	''' </summary>
	Public Property EmployeeZip() As String
        Get
            Return _employeeZip
        End Get
        Set(ByVal value As String)
            _employeeZip = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeCountry As String
	''' <summary>
	''' Free text with no code list enforced. Its Items key is "EmployeeCountry".
	''' </summary>
	Public Property EmployeeCountry() As String
        Get
            Return _employeeCountry
        End Get
        Set(ByVal value As String)
            _employeeCountry = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeePhone As String
	''' <summary>
	''' Stored as given, with no check of digits or format. EmployeeFax and NextOfKinNumber follow
	''' the same rule.
	''' </summary>
	Public Property EmployeePhone() As String
        Get
            Return _employeePhone
        End Get
        Set(ByVal value As String)
            _employeePhone = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeFax As String
	''' <summary>
	''' This is the twenty-first positional argument and is stored verbatim.
	''' </summary>
	Public Property EmployeeFax() As String
        Get
            Return _employeeFax
        End Get
        Set(ByVal value As String)
            _employeeFax = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeSSNumber As String
	''' <summary>
	''' Kept as a String, so separators and leading zeros pass through unchanged. The class neither
	''' formats nor masks the value, and Items carries it under "EmployeeSSNumber".
	''' </summary>
	Public Property EmployeeSSNumber() As String
        Get
            Return _employeeSSNumber
        End Get
        Set(ByVal value As String)
            _employeeSSNumber = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeEmailAddress As String
	''' <summary>
	''' The address is not parsed or validated. Any text, including String.Empty, is accepted.
	''' </summary>
	Public Property EmployeeEmailAddress() As String
        Get
            Return _employeeEmailAddress
        End Get
        Set(ByVal value As String)
            _employeeEmailAddress = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _pictureURL As String
	''' <summary>
	''' This is a String, not a Uri. A malformed value is stored without error, and nothing is
	''' fetched or checked.
	''' </summary>
	Public Property PictureURL() As String
        Get
            Return _pictureURL
        End Get
        Set(ByVal value As String)
            _pictureURL = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _hireDate As DateTime
	''' <summary>
	''' There is no ordering check against Birthday or any other date, so a HireDate earlier than
	''' Birthday is accepted. The fallback in the loading paths and Empty is
	''' MxConstants.DATETIME_NULL.
	''' </summary>
	Public Property HireDate() As DateTime
        Get
            Return _hireDate
        End Get
        Set(ByVal value As DateTime)
            _hireDate = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _birthday As DateTime
	''' <summary>
	''' This is the twenty-sixth positional argument, immediately after HireDate. Both are DateTime,
	''' so swapping them compiles and stores each date in the other field.
	''' </summary>
	Public Property Birthday() As DateTime
        Get
            Return _birthday
        End Get
        Set(ByVal value As DateTime)
            _birthday = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _commissionable As Boolean
	''' <summary>
	''' This flag and CommissionPerc are stored separately. Commissionable = False does not zero
	''' CommissionPerc, and a non-zero CommissionPerc does not set this flag.
	''' </summary>
	Public Property Commissionable() As Boolean
        Get
            Return _commissionable
        End Get
        Set(ByVal value As Boolean)
            _commissionable = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _commissionPerc As Double
	''' <summary>
	''' A Double, unlike the Decimal pay figures, so combining it with them needs an explicit
	''' conversion. Its fallback is Double.MinValue (about -1.797E+308), and multiplying that by any
	''' amount above 1 gives -Infinity without raising an error. For example, Double.MinValue * 1000
	''' = -Infinity.
	''' </summary>
	Public Property CommissionPerc() As Double
        Get
            ' No code here scales or limits the value. Whether a rate is held as 5 or 0.05 depends
            ' entirely on what callers store, and negative values are accepted.
            Return _commissionPerc
        End Get
        Set(ByVal value As Double)
            _commissionPerc = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _commissionCalcMethod As String
	''' <summary>
	''' A free-form String. The class never interprets it or branches on it.
	''' </summary>
	Public Property CommissionCalcMethod() As String
        Get
            Return _commissionCalcMethod
        End Get
        Set(ByVal value As String)
            _commissionCalcMethod = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeManager As String
	''' <summary>
	''' Only a String is held here. No link to another PayrollEmployee record is resolved or
	''' checked.
	''' </summary>
	Public Property EmployeeManager() As String
        Get
            Return _employeeManager
        End Get
        Set(ByVal value As String)
            _employeeManager = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeRegionID As String
	''' <summary>
	''' Like EmployeeSourceID and EmployeeIndustryID, this is a plain String identifier that the
	''' class does not look up.
	''' </summary>
	Public Property EmployeeRegionID() As String
        Get
            Return _employeeRegionID
        End Get
        Set(ByVal value As String)
            _employeeRegionID = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeSourceID As String
	Public Property EmployeeSourceID() As String
        Get
            Return _employeeSourceID
        End Get
        Set(ByVal value As String)
            _employeeSourceID = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeIndustryID As String
	Public Property EmployeeIndustryID() As String
        Get
            Return _employeeIndustryID
        End Get
        Set(ByVal value As String)
            _employeeIndustryID = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _notes As String
	''' <summary>
	''' Notes has no length limit in this class. Whatever string is assigned is returned and placed
	''' in Items unchanged.
	''' </summary>
	Public Property Notes() As String
        Get
            Return _notes
        End Get
        Set(ByVal value As String)
            _notes = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _nextOfKinName As String
	''' <summary>
	''' Stored verbatim. This is the thirty-fifth positional argument, followed by NextOfKinNumber,
	''' which is also a String.
	''' </summary>
	Public Property NextOfKinName() As String
        Get
            Return _nextOfKinName
        End Get
        Set(ByVal value As String)
            _nextOfKinName = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _nextOfKinNumber As String
	Public Property NextOfKinNumber() As String
        Get
            Return _nextOfKinNumber
        End Get
        Set(ByVal value As String)
            _nextOfKinNumber = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _monthToDateGross As Decimal
	''' <summary>
	''' All month, quarter and year-to-date figures, and Salary, fall back to Decimal.MinValue
	''' (-79228162514264337593543950335). Adding -1 to it throws OverflowException, while adding 100
	''' silently gives -79228162514264337593543950235. Totals should therefore skip the sentinel
	''' rather than sum it.
	''' </summary>
	Public Property MonthToDateGross() As Decimal
        Get
            Return _monthToDateGross
        End Get
        Set(ByVal value As Decimal)
            _monthToDateGross = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _monthToDateFICA As Decimal
	''' <summary>
	''' The month figures (Gross, FICA, Federal, State, Local, Other) are six independent Decimals.
	''' No code in the class computes one from the others or checks that they agree, so Gross = 1000
	''' with FICA = 76.50 and Federal = 120 is stored exactly as given.
	''' </summary>
	Public Property MonthToDateFICA() As Decimal
        Get
            Return _monthToDateFICA
        End Get
        Set(ByVal value As Decimal)
            _monthToDateFICA = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _monthToDateFederal As Decimal
	Public Property MonthToDateFederal() As Decimal
        Get
            Return _monthToDateFederal
        End Get
        Set(ByVal value As Decimal)
            _monthToDateFederal = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _monthToDateState As Decimal
	Public Property MonthToDateState() As Decimal
        Get
            Return _monthToDateState
        End Get
        Set(ByVal value As Decimal)
            _monthToDateState = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _monthToDateLocal As Decimal
	Public Property MonthToDateLocal() As Decimal
        Get
            Return _monthToDateLocal
        End Get
        Set(ByVal value As Decimal)
            _monthToDateLocal = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _monthToDateOther As Decimal
	Public Property MonthToDateOther() As Decimal
        Get
            Return _monthToDateOther
        End Get
        Set(ByVal value As Decimal)
            _monthToDateOther = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _quarterToDateGross As Decimal
	''' <summary>
	''' This value is not derived from the month figures. Setting MonthToDateGross leaves this field
	''' unchanged, and callers must update each period's figures themselves.
	''' </summary>
	Public Property QuarterToDateGross() As Decimal
        Get
            Return _quarterToDateGross
        End Get
        Set(ByVal value As Decimal)
            _quarterToDateGross = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _quarterToDateFICA As Decimal
	Public Property QuarterToDateFICA() As Decimal
        Get
            Return _quarterToDateFICA
        End Get
        Set(ByVal value As Decimal)
            _quarterToDateFICA = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _quarterToDateFederal As Decimal
	Public Property QuarterToDateFederal() As Decimal
        Get
            Return _quarterToDateFederal
        End Get
        Set(ByVal value As Decimal)
            _quarterToDateFederal = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _quarterToDateState As Decimal
	Public Property QuarterToDateState() As Decimal
        Get
            Return _quarterToDateState
        End Get
        Set(ByVal value As Decimal)
            _quarterToDateState = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _quarterToDateLocal As Decimal
	Public Property QuarterToDateLocal() As Decimal
        Get
            Return _quarterToDateLocal
        End Get
        Set(ByVal value As Decimal)
            _quarterToDateLocal = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _quarterToDateOther As Decimal
	Public Property QuarterToDateOther() As Decimal
        Get
            Return _quarterToDateOther
        End Get
        Set(ByVal value As Decimal)
            _quarterToDateOther = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _yearToDateGross As Decimal
	''' <summary>
	''' This value is independent of the month and quarter totals. The six year figures fill
	''' positions 49 to 54 of the full constructor.
	''' </summary>
	Public Property YearToDateGross() As Decimal
        Get
            Return _yearToDateGross
        End Get
        Set(ByVal value As Decimal)
            _yearToDateGross = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _yearToDateFICA As Decimal
	Public Property YearToDateFICA() As Decimal
        Get
            Return _yearToDateFICA
        End Get
        Set(ByVal value As Decimal)
            _yearToDateFICA = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _yearToDateFederal As Decimal
	Public Property YearToDateFederal() As Decimal
        Get
            Return _yearToDateFederal
        End Get
        Set(ByVal value As Decimal)
            _yearToDateFederal = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _yearToDateState As Decimal
	Public Property YearToDateState() As Decimal
        Get
            Return _yearToDateState
        End Get
        Set(ByVal value As Decimal)
            _yearToDateState = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _yearToDateLocal As Decimal
	Public Property YearToDateLocal() As Decimal
        Get
            Return _yearToDateLocal
        End Get
        Set(ByVal value As Decimal)
            _yearToDateLocal = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _yearToDateOther As Decimal
	Public Property YearToDateOther() As Decimal
        Get
            Return _yearToDateOther
        End Get
        Set(ByVal value As Decimal)
            _yearToDateOther = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employeeCounty As String
	''' <summary>
	''' The county is a separate String from EmployeeCity and EmployeeState. No field is filled in
	''' from another.
	''' </summary>
	Public Property EmployeeCounty() As String
        Get
            Return _employeeCounty
        End Get
        Set(ByVal value As String)
            _employeeCounty = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _approved As Boolean
	''' <summary>
	''' Setting Approved to True does not fill ApprovedBy or ApprovedDate. Those keep their previous
	''' values, for example String.Empty and MxConstants.DATETIME_NULL on a copy of Empty, until
	''' they are set separately.
	''' </summary>
	Public Property Approved() As Boolean
        Get
            Return _approved
        End Get
        Set(ByVal value As Boolean)
            _approved = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _approvedBy As String
	Public Property ApprovedBy() As String
        Get
            Return _approvedBy
        End Get
        Set(ByVal value As String)
            _approvedBy = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _approvedDate As DateTime
	''' <summary>
	''' Like the other DateTime fields, this falls back to MxConstants.DATETIME_NULL when loaded. It
	''' holds DateTime.MinValue on a record built with New().
	''' </summary>
	Public Property ApprovedDate() As DateTime
        Get
            Return _approvedDate
        End Get
        Set(ByVal value As DateTime)
            _approvedDate = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _enteredBy As String
	''' <summary>
	''' This is recorded as data only. The class does not fill it from the current user.
	''' </summary>
	Public Property EnteredBy() As String
        Get
            Return _enteredBy
        End Get
        Set(ByVal value As String)
            _enteredBy = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _lockedBy As String
	''' <summary>
	''' LockedBy and LockTS are values only. Nothing in this class checks them before a setter runs,
	''' so setting any property on a record that names a LockedBy still succeeds.
	''' </summary>
	Public Property LockedBy() As String
        Get
            Return _lockedBy
        End Get
        Set(ByVal value As String)
            _lockedBy = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _lockTS As DateTime
	''' <summary>
	''' This is the sixty-first positional argument and is never stamped automatically. It keeps
	''' whatever DateTime was passed or loaded.
	''' </summary>
	Public Property LockTS() As DateTime
        Get
            Return _lockTS
        End Get
        Set(ByVal value As DateTime)
            _lockTS = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _systemEmployeeID As Int64
	''' <summary>
	''' Falls back to Int64.MinValue in the reader, dictionary and Empty paths. Math.Abs or negation
	''' of that value throws OverflowException, so test for it before using the value as a number.
	''' </summary>
	Public Property SystemEmployeeID() As Int64
        Get
            ' The fallback is Int64.MinValue, which is -9223372036854775808. A test such as `id >
            ' 0` treats that value as "not set" in the same way as zero or any negative value.
            Return _systemEmployeeID
        End Get
        Set(ByVal value As Int64)
            _systemEmployeeID = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salary As Decimal
	''' <summary>
	''' Salary is not tied to IsSalary. A record can have IsSalary = False and still hold a Salary,
	''' and the fallback for Salary is Decimal.MinValue, not 0.
	''' </summary>
	Public Property Salary() As Decimal
        Get
            Return _salary
        End Get
        Set(ByVal value As Decimal)
            _salary = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _gender As String
	''' <summary>
	''' Any String is accepted. The class has no fixed list of allowed values.
	''' </summary>
	Public Property Gender() As String
        Get
            Return _gender
        End Get
        Set(ByVal value As String)
            _gender = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _isSalary As Boolean
	''' <summary>
	''' This is the sixty-fifth positional argument and falls back to False. A record loaded without
	''' this value is therefore indistinguishable from one whose stored value is False.
	''' </summary>
	Public Property IsSalary() As Boolean
        Get
            Return _isSalary
        End Get
        Set(ByVal value As Boolean)
            _isSalary = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _shortName As String
	''' <summary>
	''' ShortName is stored independently of EmployeeName and is never truncated or derived from it.
	''' </summary>
	Public Property ShortName() As String
        Get
            Return _shortName
        End Get
        Set(ByVal value As String)
            _shortName = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _payrollAgeGroup As String
	''' <summary>
	''' Held as a String and never calculated from Birthday. A change of Birthday leaves this value
	''' as it was.
	''' </summary>
	Public Property PayrollAgeGroup() As String
        Get
            Return _payrollAgeGroup
        End Get
        Set(ByVal value As String)
            _payrollAgeGroup = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _normalPayRate As String
	''' <summary>
	''' Kept as a String although the name suggests a number. Nothing in this class parses or
	''' validates it.
	''' </summary>
	Public Property NormalPayRate() As String
        Get
            Return _normalPayRate
        End Get
        Set(ByVal value As String)
            _normalPayRate = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _normalAllowances As String
	''' <summary>
	''' Like NormalPayRate, this is text that the class never converts to a number.
	''' </summary>
	Public Property NormalAllowances() As String
        Get
            Return _normalAllowances
        End Get
        Set(ByVal value As String)
            _normalAllowances = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _forceClockOn As String
	''' <summary>
	''' The type is String, not Boolean, so values such as "", "Y" and "True" are all stored as
	''' given. The class attaches no meaning to any of them.
	''' </summary>
	Public Property ForceClockOn() As String
        Get
            Return _forceClockOn
        End Get
        Set(ByVal value As String)
            _forceClockOn = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _bank As String
	''' <summary>
	''' The banking fields (Bank, Branch, BSB, AccountNumber, Account) are five consecutive String
	''' arguments, positions 71 to 75. Their order in a call is the only thing that decides which
	''' field receives which value.
	''' </summary>
	Public Property Bank() As String
        Get
            Return _bank
        End Get
        Set(ByVal value As String)
            _bank = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _branch As String
	Public Property Branch() As String
        Get
            Return _branch
        End Get
        Set(ByVal value As String)
            _branch = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _bSB As String
	''' <summary>
	''' The Items key and column name are the upper-case "BSB", even though the backing field is
	''' spelled _bSB.
	''' </summary>
	Public Property BSB() As String
        Get
            Return _bSB
        End Get
        Set(ByVal value As String)
            _bSB = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _accountNumber As String
	''' <summary>
	''' A String, so leading zeros in an account number are kept.
	''' </summary>
	Public Property AccountNumber() As String
        Get
            Return _accountNumber
        End Get
        Set(ByVal value As String)
            _accountNumber = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _account As String
	''' <summary>
	''' Account and AccountNumber are separate fields under separate keys. Neither is filled from
	''' the other.
	''' </summary>
	Public Property Account() As String
        Get
            Return _account
        End Get
        Set(ByVal value As String)
            _account = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _employementType As String
	''' <summary>
	''' The property name and the key "EmployementType" must stay spelled the same in the reader,
	''' dictionary and Items code. A lookup by another spelling does not find this column.
	''' </summary>
	Public Property EmployementType() As String
        Get
            Return _employementType
        End Get
        Set(ByVal value As String)
            _employementType = value
            _items = Nothing
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _schedulePayrollID As Int64
	''' <summary>
	''' Same Int64.MinValue fallback as SystemEmployeeID.
	''' </summary>
	Public Property SchedulePayrollID() As Int64
        Get
            ' The fallback is the same Int64.MinValue as SystemEmployeeID. This is the last
            ' positional argument and the last key added to Items.
            Return _schedulePayrollID
        End Get
        Set(ByVal value As Int64)
            _schedulePayrollID = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region " Construction "

    ''' <summary>
    ''' Leaves every field at its CLR default: Nothing for strings, 0 for numbers, False, and
    ''' DateTime.MinValue. These differ from the sentinels used by the other constructors and by
    ''' Empty, so a record from New() does not equal Empty field by field.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Arguments are positional and many share the String type, so swapping two of them compiles
    ''' without error and silently stores values in the wrong fields. The order here must track the
    ''' field order exactly when fields are added.
    ''' </summary>
    Public Sub New(ByVal companyID As String, ByVal divisionID As String, ByVal departmentID As String, ByVal employeeID As String, ByVal employeeTypeID As String, ByVal employeeUserName As String, ByVal employeePassword As String, ByVal employeePasswordOld As String, ByVal employeePasswordDate As DateTime, ByVal employeePasswordExpires As Boolean, ByVal employeePasswordExpiresDate As Integer, ByVal employeeName As String, ByVal activeYN As Boolean, ByVal employeeAddress1 As String, ByVal employeeAddress2 As String, ByVal employeeCity As String, ByVal employeeState As String, ByVal employeeZip As String, ByVal employeeCountry As String, ByVal employeePhone As String, ByVal employeeFax As String, ByVal employeeSSNumber As String, ByVal employeeEmailAddress As String, ByVal pictureURL As String, ByVal hireDate As DateTime, ByVal birthday As DateTime, ByVal commissionable As Boolean, ByVal commissionPerc As Double, ByVal commissionCalcMethod As String, ByVal employeeManager As String, ByVal employeeRegionID As String, ByVal employeeSourceID As String, ByVal employeeIndustryID As String, ByVal notes As String, ByVal nextOfKinName As String, ByVal nextOfKinNumber As String, ByVal monthToDateGross As Decimal, ByVal monthToDateFICA As Decimal, ByVal monthToDateFederal As Decimal, ByVal monthToDateState As Decimal, ByVal monthToDateLocal As Decimal, ByVal monthToDateOther As Decimal, ByVal quarterToDateGross As Decimal, ByVal quarterToDateFICA As Decimal, ByVal quarterToDateFederal As Decimal, ByVal quarterToDateState As Decimal, ByVal quarterToDateLocal As Decimal, ByVal quarterToDateOther As Decimal, ByVal yearToDateGross As Decimal, ByVal yearToDateFICA As Decimal, ByVal yearToDateFederal As Decimal, ByVal yearToDateState As Decimal, ByVal yearToDateLocal As Decimal, ByVal yearToDateOther As Decimal, ByVal employeeCounty As String, ByVal approved As Boolean, ByVal approvedBy As String, ByVal approvedDate As DateTime, ByVal enteredBy As String, ByVal lockedBy As String, ByVal lockTS As DateTime, ByVal systemEmployeeID As Int64, ByVal salary As Decimal, ByVal gender As String, ByVal isSalary As Boolean, ByVal shortName As String, ByVal payrollAgeGroup As String, ByVal normalPayRate As String, ByVal normalAllowances As String, ByVal forceClockOn As String, ByVal bank As String, ByVal branch As String, ByVal bSB As String, ByVal accountNumber As String, ByVal account As String, ByVal employementType As String, ByVal schedulePayrollID As Int64)

        ' Assigns the backing fields directly, bypassing the setters. This is sound only because
        ' _items is still Nothing on a new instance.
        _companyID = companyID
        ' Values are stored exactly as passed. Nothing is replaced with a sentinel, so passing
        ' Nothing for a String leaves that field Nothing even though Empty would hold
        ' String.Empty.
        _divisionID = divisionID
        _departmentID = departmentID
        _employeeID = employeeID
        _employeeTypeID = employeeTypeID
        _employeeUserName = employeeUserName
        _employeePassword = employeePassword
        _employeePasswordOld = employeePasswordOld
        ' No DATETIME_NULL substitution happens here. Passing DateTime.MinValue stores
        ' DateTime.MinValue, and code that tests only for MxConstants.DATETIME_NULL treats that as
        ' a real date.
        _employeePasswordDate = employeePasswordDate
        _employeePasswordExpires = employeePasswordExpires
        _employeePasswordExpiresDate = employeePasswordExpiresDate
        _employeeName = employeeName
        _activeYN = activeYN
        _employeeAddress1 = employeeAddress1
        _employeeAddress2 = employeeAddress2
        _employeeCity = employeeCity
        _employeeState = employeeState
        _employeeZip = employeeZip
        _employeeCountry = employeeCountry
        _employeePhone = employeePhone
        _employeeFax = employeeFax
        _employeeSSNumber = employeeSSNumber
        _employeeEmailAddress = employeeEmailAddress
        _pictureURL = pictureURL
        _hireDate = hireDate
        _birthday = birthday
        _commissionable = commissionable
        _commissionPerc = commissionPerc
        _commissionCalcMethod = commissionCalcMethod
        _employeeManager = employeeManager
        _employeeRegionID = employeeRegionID
        _employeeSourceID = employeeSourceID
        _employeeIndustryID = employeeIndustryID
        _notes = notes
        _nextOfKinName = nextOfKinName
        _nextOfKinNumber = nextOfKinNumber
        ' Passing 0 stores 0, not Decimal.MinValue. Records built with this constructor can
        ' therefore hold zeros where loaded records would hold the sentinel.
        _monthToDateGross = monthToDateGross
        _monthToDateFICA = monthToDateFICA
        _monthToDateFederal = monthToDateFederal
        _monthToDateState = monthToDateState
        _monthToDateLocal = monthToDateLocal
        _monthToDateOther = monthToDateOther
        _quarterToDateGross = quarterToDateGross
        _quarterToDateFICA = quarterToDateFICA
        _quarterToDateFederal = quarterToDateFederal
        _quarterToDateState = quarterToDateState
        _quarterToDateLocal = quarterToDateLocal
        _quarterToDateOther = quarterToDateOther
        _yearToDateGross = yearToDateGross
        _yearToDateFICA = yearToDateFICA
        _yearToDateFederal = yearToDateFederal
        _yearToDateState = yearToDateState
        _yearToDateLocal = yearToDateLocal
        _yearToDateOther = yearToDateOther
        _employeeCounty = employeeCounty
        _approved = approved
        _approvedBy = approvedBy
        _approvedDate = approvedDate
        _enteredBy = enteredBy
        _lockedBy = lockedBy
        _lockTS = lockTS
        ' Any Int64 is accepted here, including 0 and negative values. Only the loading paths and
        ' Empty supply Int64.MinValue.
        _systemEmployeeID = systemEmployeeID
        _salary = salary
        _gender = gender
        _isSalary = isSalary
        _shortName = shortName
        _payrollAgeGroup = payrollAgeGroup
        _normalPayRate = normalPayRate
        _normalAllowances = normalAllowances
        _forceClockOn = forceClockOn
        _bank = bank
        _branch = branch
        _bSB = bSB
        _accountNumber = accountNumber
        _account = account
        _employementType = employementType
        ' The constructor has 77 parameters, one for each of the 77 fields, and all 77 are
        ' assigned once in declaration order.
        _schedulePayrollID = schedulePayrollID
    End Sub


    ''' <summary>
    ''' Loads one record from the reader's current row by column name, so the reader must already be
    ''' positioned on the row to load. closeAfterRead defaults to True, which closes the reader
    ''' after this single row. Pass False when building several records from one reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        ' Strings fall back to Nothing here, whereas the dictionary constructor and Empty use
        ' String.Empty. A value the helper cannot supply therefore arrives as Nothing from a
        ' reader but as "" from a dictionary, and code that tests only one of the two misses the
        ' other.
        _companyID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CompanyID", Nothing)
        ' Each lookup is by column name, so the order of columns in the query does not matter.
        ' Only the names must match the string literals used here.
        _divisionID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DivisionID", Nothing)
        _departmentID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DepartmentID", Nothing)
        _employeeID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeID", Nothing)
        _employeeTypeID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeTypeID", Nothing)
        _employeeUserName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeUserName", Nothing)
        _employeePassword = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeePassword", Nothing)
        _employeePasswordOld = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeePasswordOld", Nothing)
        ' DateTime columns fall back to MxConstants.DATETIME_NULL here and in every other loading
        ' path. This gives one value that callers can compare against.
        _employeePasswordDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "EmployeePasswordDate", MxConstants.DATETIME_NULL)
        ' A Boolean column falls back to False, the same fallback used for all five Boolean fields
        ' in this constructor.
        _employeePasswordExpires = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "EmployeePasswordExpires", False)
        ' The only Integer field. Its fallback, Integer.MinValue, differs from the Int64.MinValue
        ' used for the two Int64 IDs, so the same missing value compares differently depending on
        ' the field.
        _employeePasswordExpiresDate = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "EmployeePasswordExpiresDate", Integer.MinValue)
        _employeeName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeName", Nothing)
        _activeYN = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "ActiveYN", False)
        _employeeAddress1 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeAddress1", Nothing)
        _employeeAddress2 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeAddress2", Nothing)
        _employeeCity = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeCity", Nothing)
        _employeeState = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeState", Nothing)
        _employeeZip = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeZip", Nothing)
        _employeeCountry = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeCountry", Nothing)
        _employeePhone = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeePhone", Nothing)
        _employeeFax = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeFax", Nothing)
        _employeeSSNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeSSNumber", Nothing)
        _employeeEmailAddress = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeEmailAddress", Nothing)
        _pictureURL = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PictureURL", Nothing)
        _hireDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "HireDate", MxConstants.DATETIME_NULL)
        _birthday = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "Birthday", MxConstants.DATETIME_NULL)
        _commissionable = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Commissionable", False)
        ' The only Double field, with Double.MinValue as its fallback. Tests for "not set" should
        ' compare with Double.MinValue itself rather than with 0.
        _commissionPerc = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "CommissionPerc", Double.MinValue)
        _commissionCalcMethod = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CommissionCalcMethod", Nothing)
        _employeeManager = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeManager", Nothing)
        _employeeRegionID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeRegionID", Nothing)
        _employeeSourceID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeSourceID", Nothing)
        _employeeIndustryID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeIndustryID", Nothing)
        _notes = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Notes", Nothing)
        _nextOfKinName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NextOfKinName", Nothing)
        _nextOfKinNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NextOfKinNumber", Nothing)
        ' Decimal columns fall back to Decimal.MinValue. See MonthToDateGross for what that value
        ' does in arithmetic.
        _monthToDateGross = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "MonthToDateGross", Decimal.MinValue)
        _monthToDateFICA = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "MonthToDateFICA", Decimal.MinValue)
        _monthToDateFederal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "MonthToDateFederal", Decimal.MinValue)
        _monthToDateState = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "MonthToDateState", Decimal.MinValue)
        _monthToDateLocal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "MonthToDateLocal", Decimal.MinValue)
        _monthToDateOther = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "MonthToDateOther", Decimal.MinValue)
        _quarterToDateGross = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "QuarterToDateGross", Decimal.MinValue)
        _quarterToDateFICA = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "QuarterToDateFICA", Decimal.MinValue)
        _quarterToDateFederal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "QuarterToDateFederal", Decimal.MinValue)
        _quarterToDateState = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "QuarterToDateState", Decimal.MinValue)
        _quarterToDateLocal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "QuarterToDateLocal", Decimal.MinValue)
        _quarterToDateOther = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "QuarterToDateOther", Decimal.MinValue)
        _yearToDateGross = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "YearToDateGross", Decimal.MinValue)
        _yearToDateFICA = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "YearToDateFICA", Decimal.MinValue)
        _yearToDateFederal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "YearToDateFederal", Decimal.MinValue)
        _yearToDateState = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "YearToDateState", Decimal.MinValue)
        _yearToDateLocal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "YearToDateLocal", Decimal.MinValue)
        _yearToDateOther = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "YearToDateOther", Decimal.MinValue)
        _employeeCounty = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeCounty", Nothing)
        _approved = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Approved", False)
        _approvedBy = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ApprovedBy", Nothing)
        _approvedDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ApprovedDate", MxConstants.DATETIME_NULL)
        _enteredBy = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EnteredBy", Nothing)
        _lockedBy = MxDataUtility.TryGetValueFromReader(Of String)(reader, "LockedBy", Nothing)
        _lockTS = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "LockTS", MxConstants.DATETIME_NULL)
        ' This is the Int64 variant of the lookup, so the requested type here must match the Int64
        ' field it fills.
        _systemEmployeeID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "SystemEmployeeID", Int64.MinValue)
        ' Salary uses the same Decimal.MinValue fallback as the eighteen to-date figures.
        _salary = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Salary", Decimal.MinValue)
        _gender = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Gender", Nothing)
        _isSalary = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IsSalary", False)
        _shortName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ShortName", Nothing)
        _payrollAgeGroup = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PayrollAgeGroup", Nothing)
        _normalPayRate = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NormalPayRate", Nothing)
        _normalAllowances = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NormalAllowances", Nothing)
        _forceClockOn = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ForceClockOn", Nothing)
        _bank = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Bank", Nothing)
        _branch = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Branch", Nothing)
        _bSB = MxDataUtility.TryGetValueFromReader(Of String)(reader, "BSB", Nothing)
        _accountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountNumber", Nothing)
        _account = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Account", Nothing)
        ' The column name must match the database spelling exactly; the reader lookup is by this
        ' string.
        _employementType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployementType", Nothing)
        _schedulePayrollID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "SchedulePayrollID", Int64.MinValue)

        ' Runs only after every column has been read; closing earlier would make the remaining
        ' reads fail. With closeAfterRead = False the caller keeps responsibility for closing the
        ' reader.
        If (closeAfterRead) Then reader.Close()

    End Sub

    ''' <summary>
    ''' Fills the record from a non-generic key/value map, using the same key names as Items. A map
    ''' taken from Items can therefore be passed back here to produce an equivalent record, except
    ''' that strings that were Nothing come back as String.Empty if the helper falls back for them.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        ' Strings fall back to String.Empty here, unlike the Nothing used by the reader
        ' constructor.
        _companyID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CompanyID", String.Empty)
        ' Because the parameter is the non-generic IDictionary, a Dictionary(Of String, Object)
        ' such as the one Items returns can be passed directly, since that type implements
        ' IDictionary.
        _divisionID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DivisionID", String.Empty)
        _departmentID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DepartmentID", String.Empty)
        _employeeID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeID", String.Empty)
        _employeeTypeID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeTypeID", String.Empty)
        _employeeUserName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeUserName", String.Empty)
        _employeePassword = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeePassword", String.Empty)
        _employeePasswordOld = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeePasswordOld", String.Empty)
        ' The dictionary path uses the same DateTime fallback as the reader path. For dates,
        ' Booleans and numbers, missing values therefore look the same whichever constructor built
        ' the record.
        _employeePasswordDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "EmployeePasswordDate", MxConstants.DATETIME_NULL)
        _employeePasswordExpires = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "EmployeePasswordExpires", False)
        _employeePasswordExpiresDate = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "EmployeePasswordExpiresDate", Integer.MinValue)
        _employeeName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeName", String.Empty)
        _activeYN = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "ActiveYN", False)
        _employeeAddress1 = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeAddress1", String.Empty)
        _employeeAddress2 = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeAddress2", String.Empty)
        _employeeCity = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeCity", String.Empty)
        _employeeState = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeState", String.Empty)
        _employeeZip = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeZip", String.Empty)
        _employeeCountry = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeCountry", String.Empty)
        _employeePhone = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeePhone", String.Empty)
        _employeeFax = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeFax", String.Empty)
        _employeeSSNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeSSNumber", String.Empty)
        _employeeEmailAddress = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeEmailAddress", String.Empty)
        _pictureURL = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PictureURL", String.Empty)
        _hireDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "HireDate", MxConstants.DATETIME_NULL)
        _birthday = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "Birthday", MxConstants.DATETIME_NULL)
        _commissionable = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Commissionable", False)
        _commissionPerc = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "CommissionPerc", Double.MinValue)
        _commissionCalcMethod = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CommissionCalcMethod", String.Empty)
        _employeeManager = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeManager", String.Empty)
        _employeeRegionID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeRegionID", String.Empty)
        _employeeSourceID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeSourceID", String.Empty)
        _employeeIndustryID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeIndustryID", String.Empty)
        _notes = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Notes", String.Empty)
        _nextOfKinName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NextOfKinName", String.Empty)
        _nextOfKinNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NextOfKinNumber", String.Empty)
        ' The fallbacks here match the reader constructor exactly. Only the String fallback
        ' differs between the two paths.
        _monthToDateGross = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "MonthToDateGross", Decimal.MinValue)
        _monthToDateFICA = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "MonthToDateFICA", Decimal.MinValue)
        _monthToDateFederal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "MonthToDateFederal", Decimal.MinValue)
        _monthToDateState = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "MonthToDateState", Decimal.MinValue)
        _monthToDateLocal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "MonthToDateLocal", Decimal.MinValue)
        _monthToDateOther = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "MonthToDateOther", Decimal.MinValue)
        _quarterToDateGross = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "QuarterToDateGross", Decimal.MinValue)
        _quarterToDateFICA = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "QuarterToDateFICA", Decimal.MinValue)
        _quarterToDateFederal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "QuarterToDateFederal", Decimal.MinValue)
        _quarterToDateState = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "QuarterToDateState", Decimal.MinValue)
        _quarterToDateLocal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "QuarterToDateLocal", Decimal.MinValue)
        _quarterToDateOther = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "QuarterToDateOther", Decimal.MinValue)
        _yearToDateGross = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "YearToDateGross", Decimal.MinValue)
        _yearToDateFICA = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "YearToDateFICA", Decimal.MinValue)
        _yearToDateFederal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "YearToDateFederal", Decimal.MinValue)
        _yearToDateState = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "YearToDateState", Decimal.MinValue)
        _yearToDateLocal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "YearToDateLocal", Decimal.MinValue)
        _yearToDateOther = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "YearToDateOther", Decimal.MinValue)
        _employeeCounty = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeCounty", String.Empty)
        _approved = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Approved", False)
        _approvedBy = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ApprovedBy", String.Empty)
        _approvedDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ApprovedDate", MxConstants.DATETIME_NULL)
        _enteredBy = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EnteredBy", String.Empty)
        _lockedBy = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "LockedBy", String.Empty)
        _lockTS = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "LockTS", MxConstants.DATETIME_NULL)
        _systemEmployeeID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "SystemEmployeeID", Int64.MinValue)
        _salary = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Salary", Decimal.MinValue)
        _gender = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Gender", String.Empty)
        _isSalary = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsSalary", False)
        _shortName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ShortName", String.Empty)
        _payrollAgeGroup = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PayrollAgeGroup", String.Empty)
        _normalPayRate = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NormalPayRate", String.Empty)
        _normalAllowances = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NormalAllowances", String.Empty)
        _forceClockOn = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ForceClockOn", String.Empty)
        _bank = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Bank", String.Empty)
        _branch = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Branch", String.Empty)
        _bSB = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "BSB", String.Empty)
        _accountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AccountNumber", String.Empty)
        _account = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Account", String.Empty)
        _employementType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EmployementType", String.Empty)
        ' This is the last of the 77 lookups. A key that is present in the map but not listed in
        ' this constructor is ignored.
        _schedulePayrollID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "SchedulePayrollID", Int64.MinValue)
    End Sub


#End Region

#Region "IDictionaryObject"

    ''' <summary>
    ''' Cache of field values keyed by property name. It is Nothing until Items is first read and
    ''' reset to Nothing by every setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlSerializer cannot handle Dictionary(Of String, Object), so this attribute keeps the type
    ''' XML-serializable. The same data is already written through the individual properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built lazily and only once per change. Repeated reads of Items return the same
            ' dictionary object until a setter clears it.
            If _items Is Nothing Then
                ' A Dictionary(Of String, Object) with the default comparer compares keys by exact
                ' case, so Items("CompanyID") finds the entry while Items("companyid") throws
                ' KeyNotFoundException.
                _items = New Dictionary(Of String, Object)
                ' Dictionary.Add throws ArgumentException on a duplicate key, so every key added
                ' here must be unique. Each key must also match the name used by the reader and
                ' dictionary constructors, or a map round-trip loses that field.
                _items.Add("CompanyID", _companyID)
                ' Keys are added in field declaration order. Each value is the backing field, read
                ' directly without going through the getter.
                _items.Add("DivisionID", _divisionID)
                _items.Add("DepartmentID", _departmentID)
                _items.Add("EmployeeID", _employeeID)
                _items.Add("EmployeeTypeID", _employeeTypeID)
                _items.Add("EmployeeUserName", _employeeUserName)
                _items.Add("EmployeePassword", _employeePassword)
                _items.Add("EmployeePasswordOld", _employeePasswordOld)
                ' Value-type fields such as dates, booleans and numbers are boxed into the
                ' dictionary at build time. A caller still holding an older Items dictionary keeps
                ' seeing the old values after a setter runs, because the setter replaces the cache
                ' rather than updating it.
                _items.Add("EmployeePasswordDate", _employeePasswordDate)
                _items.Add("EmployeePasswordExpires", _employeePasswordExpires)
                _items.Add("EmployeePasswordExpiresDate", _employeePasswordExpiresDate)
                _items.Add("EmployeeName", _employeeName)
                _items.Add("ActiveYN", _activeYN)
                _items.Add("EmployeeAddress1", _employeeAddress1)
                _items.Add("EmployeeAddress2", _employeeAddress2)
                _items.Add("EmployeeCity", _employeeCity)
                _items.Add("EmployeeState", _employeeState)
                _items.Add("EmployeeZip", _employeeZip)
                _items.Add("EmployeeCountry", _employeeCountry)
                _items.Add("EmployeePhone", _employeePhone)
                _items.Add("EmployeeFax", _employeeFax)
                _items.Add("EmployeeSSNumber", _employeeSSNumber)
                _items.Add("EmployeeEmailAddress", _employeeEmailAddress)
                _items.Add("PictureURL", _pictureURL)
                _items.Add("HireDate", _hireDate)
                _items.Add("Birthday", _birthday)
                _items.Add("Commissionable", _commissionable)
                _items.Add("CommissionPerc", _commissionPerc)
                _items.Add("CommissionCalcMethod", _commissionCalcMethod)
                _items.Add("EmployeeManager", _employeeManager)
                _items.Add("EmployeeRegionID", _employeeRegionID)
                _items.Add("EmployeeSourceID", _employeeSourceID)
                _items.Add("EmployeeIndustryID", _employeeIndustryID)
                _items.Add("Notes", _notes)
                _items.Add("NextOfKinName", _nextOfKinName)
                _items.Add("NextOfKinNumber", _nextOfKinNumber)
                _items.Add("MonthToDateGross", _monthToDateGross)
                _items.Add("MonthToDateFICA", _monthToDateFICA)
                _items.Add("MonthToDateFederal", _monthToDateFederal)
                _items.Add("MonthToDateState", _monthToDateState)
                _items.Add("MonthToDateLocal", _monthToDateLocal)
                _items.Add("MonthToDateOther", _monthToDateOther)
                _items.Add("QuarterToDateGross", _quarterToDateGross)
                _items.Add("QuarterToDateFICA", _quarterToDateFICA)
                _items.Add("QuarterToDateFederal", _quarterToDateFederal)
                _items.Add("QuarterToDateState", _quarterToDateState)
                _items.Add("QuarterToDateLocal", _quarterToDateLocal)
                _items.Add("QuarterToDateOther", _quarterToDateOther)
                _items.Add("YearToDateGross", _yearToDateGross)
                _items.Add("YearToDateFICA", _yearToDateFICA)
                _items.Add("YearToDateFederal", _yearToDateFederal)
                _items.Add("YearToDateState", _yearToDateState)
                _items.Add("YearToDateLocal", _yearToDateLocal)
                _items.Add("YearToDateOther", _yearToDateOther)
                _items.Add("EmployeeCounty", _employeeCounty)
                _items.Add("Approved", _approved)
                _items.Add("ApprovedBy", _approvedBy)
                _items.Add("ApprovedDate", _approvedDate)
                _items.Add("EnteredBy", _enteredBy)
                _items.Add("LockedBy", _lockedBy)
                _items.Add("LockTS", _lockTS)
                ' The value is boxed as an Int64. Converting it with CInt fails for large values,
                ' for example CInt(Int64.MinValue) throws OverflowException, so callers should
                ' read it back as Int64.
                _items.Add("SystemEmployeeID", _systemEmployeeID)
                _items.Add("Salary", _salary)
                _items.Add("Gender", _gender)
                _items.Add("IsSalary", _isSalary)
                _items.Add("ShortName", _shortName)
                _items.Add("PayrollAgeGroup", _payrollAgeGroup)
                _items.Add("NormalPayRate", _normalPayRate)
                _items.Add("NormalAllowances", _normalAllowances)
                _items.Add("ForceClockOn", _forceClockOn)
                _items.Add("Bank", _bank)
                _items.Add("Branch", _branch)
                _items.Add("BSB", _bSB)
                _items.Add("AccountNumber", _accountNumber)
                _items.Add("Account", _account)
                _items.Add("EmployementType", _employementType)
                ' This is the seventy-seventh key. A freshly built Items therefore always holds
                ' exactly 77 entries, one for each field.
                _items.Add("SchedulePayrollID", _schedulePayrollID)
            End If
            ' Returns the live cached instance. Edits a caller makes to it are not written back to
            ' the fields. Those edits show up in later reads of Items only until the next setter
            ' call discards the dictionary.
            Return _items
        End Get
    End Property

#End Region

#Region "Empty & Defaults"
    ''' <summary>
    ''' Hidden from the debugger so the shared instance is not expanded, and thereby created, just
    ''' by inspecting the class.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As PayrollEmployee
    ''' <summary>
    ''' One shared record with every field set to its "no value" sentinel. The same object is
    ''' returned to every caller, so assigning to any of its properties changes what Empty returns
    ''' everywhere else for the life of the process.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As PayrollEmployee
        Get
            ' Created on first access only; later calls return the stored instance.
            If _empty Is Nothing Then
                ' The instance starts from New(), with its CLR defaults, and then each of the 77
                ' properties is overwritten below. No field keeps a CLR default unless its
                ' sentinel equals that default.
                Dim emptyInstance As New PayrollEmployee()
                With emptyInstance
                    ' Fields are set through the setters, so each assignment also clears _items.
                    ' Strings use String.Empty, matching the dictionary constructor rather than
                    ' the reader constructor's Nothing.
                    .CompanyID = String.Empty
                    .DivisionID = String.Empty
                    .DepartmentID = String.Empty
                    .EmployeeID = String.Empty
                    .EmployeeTypeID = String.Empty
                    .EmployeeUserName = String.Empty
                    .EmployeePassword = String.Empty
                    .EmployeePasswordOld = String.Empty
                    ' A DATETIME_NULL date here, like the Boolean False and numeric MinValue
                    ' assignments, matches the fallback used in the reader and dictionary
                    ' constructors for the same field.
                    .EmployeePasswordDate = MxConstants.DATETIME_NULL
                    .EmployeePasswordExpires = False
                    .EmployeePasswordExpiresDate = Integer.MinValue
                    .EmployeeName = String.Empty
                    .ActiveYN = False
                    .EmployeeAddress1 = String.Empty
                    .EmployeeAddress2 = String.Empty
                    .EmployeeCity = String.Empty
                    .EmployeeState = String.Empty
                    .EmployeeZip = String.Empty
                    .EmployeeCountry = String.Empty
                    .EmployeePhone = String.Empty
                    .EmployeeFax = String.Empty
                    .EmployeeSSNumber = String.Empty
                    .EmployeeEmailAddress = String.Empty
                    .PictureURL = String.Empty
                    .HireDate = MxConstants.DATETIME_NULL
                    .Birthday = MxConstants.DATETIME_NULL
                    .Commissionable = False
                    .CommissionPerc = Double.MinValue
                    .CommissionCalcMethod = String.Empty
                    .EmployeeManager = String.Empty
                    .EmployeeRegionID = String.Empty
                    .EmployeeSourceID = String.Empty
                    .EmployeeIndustryID = String.Empty
                    .Notes = String.Empty
                    .NextOfKinName = String.Empty
                    .NextOfKinNumber = String.Empty
                    .MonthToDateGross = Decimal.MinValue
                    .MonthToDateFICA = Decimal.MinValue
                    .MonthToDateFederal = Decimal.MinValue
                    .MonthToDateState = Decimal.MinValue
                    .MonthToDateLocal = Decimal.MinValue
                    .MonthToDateOther = Decimal.MinValue
                    .QuarterToDateGross = Decimal.MinValue
                    .QuarterToDateFICA = Decimal.MinValue
                    .QuarterToDateFederal = Decimal.MinValue
                    .QuarterToDateState = Decimal.MinValue
                    .QuarterToDateLocal = Decimal.MinValue
                    .QuarterToDateOther = Decimal.MinValue
                    .YearToDateGross = Decimal.MinValue
                    .YearToDateFICA = Decimal.MinValue
                    .YearToDateFederal = Decimal.MinValue
                    .YearToDateState = Decimal.MinValue
                    .YearToDateLocal = Decimal.MinValue
                    .YearToDateOther = Decimal.MinValue
                    .EmployeeCounty = String.Empty
                    .Approved = False
                    .ApprovedBy = String.Empty
                    .ApprovedDate = MxConstants.DATETIME_NULL
                    .EnteredBy = String.Empty
                    .LockedBy = String.Empty
                    .LockTS = MxConstants.DATETIME_NULL
                    ' The Int64.MinValue set here matches the fallback in both loading paths.
                    ' Comparing SystemEmployeeID with Empty.SystemEmployeeID is therefore one way
                    ' to detect a missing ID.
                    .SystemEmployeeID = Int64.MinValue
                    .Salary = Decimal.MinValue
                    .Gender = String.Empty
                    .IsSalary = False
                    .ShortName = String.Empty
                    .PayrollAgeGroup = String.Empty
                    .NormalPayRate = String.Empty
                    .NormalAllowances = String.Empty
                    .ForceClockOn = String.Empty
                    .Bank = String.Empty
                    .Branch = String.Empty
                    .BSB = String.Empty
                    .AccountNumber = String.Empty
                    .Account = String.Empty
                    .EmployementType = String.Empty
                    .SchedulePayrollID = Int64.MinValue
                End With
                ' The shared field is assigned only after all 77 properties have been set. If any
                ' setter threw partway through, _empty would stay Nothing and the next access
                ' would build the record again.
                _empty = emptyInstance
            End If
            ' Callers that need a record they can modify should construct their own rather than
            ' change this shared one.
            Return _empty
        End Get
    End Property
#End Region


End Class
