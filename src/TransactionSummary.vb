' Holds one transaction summary record as a change-notifying entity. It can be filled from a data
' reader, a dictionary, another instance or a full argument list. Each stored value sits in a
' private field behind an Overridable property. The setter writes only on a real change, then
' drops the cached Items dictionary and raises OnPropertyChanged with the property's name. Items
' rebuilds that name-to-value dictionary from the fields on demand, so it always reflects the
' latest setter call. Empty hands out one shared instance filled with minimum or blank markers.
' PropertyInformation lists the same properties through reflection, in the order used by the
' constructors and Items.
Option Strict On
Option Explicit On
Option Infer Off

Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization

''' <summary>
''' Marked Serializable and inherits from EntityBase, which supplies OnPropertyChanged and the
''' overridable Items member. XmlSerializer relies on the public parameterless constructor and the
''' public read/write properties, and Items carries XmlIgnore so that serializer skips it. Each
''' property's name appears as a literal string in several places: its setter's notification, the
''' reader column and dictionary key, the Items key and PropertyInformation. A renamed property must
''' be changed in all of them together.
''' </summary>
<Serializable()> _
Public Class TransactionSummary
    Inherits EntityBase

    ''' <summary>
    ''' Auto-implemented and outside the pattern every other property follows. Its setter raises no
    ''' OnPropertyChanged and leaves the Items cache alone. No constructor fills it: not the reader,
    ''' dictionary, copy or full-argument ones. Empty does not set it, PropertyInformation does not
    ''' list it and Items has no key for it. A value stored here stays on this instance only and
    ''' starts as False.
    ''' </summary>
    Public Property IsVoidTransaction As Boolean
#Region "Properties"

    Private _transactionSummaryID As Long
    ''' <summary>
    ''' Each property pairs a private field with an Overridable getter and setter, so a derived
    ''' class can intercept reads and writes made through the property. The reader, dictionary and
    ''' full-argument constructors write the fields directly and bypass any such override. The copy
    ''' constructor and the Empty getter go through the properties.
    ''' </summary>
    Public Overridable Property TransactionSummaryID() As Long
        Get
            Return _transactionSummaryID
        End Get
        Set(ByVal Value As Long)
            ' CObj boxes the Long, and a boxed value type is never Nothing, so both Is Nothing
            ' branches are always False and the test comes down to Not Equals. For example, with
            ' the field at 5, assigning 5 does nothing. Assigning 6 stores it, drops the cache and
            ' raises one notification. A fresh instance starts at 0, so assigning 0 to it raises
            ' nothing.
            If CObj(_transactionSummaryID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _transactionSummaryID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_transactionSummaryID) IsNot Nothing Then
                _transactionSummaryID = Value
                ' The cache is cleared before OnPropertyChanged, not after. A handler that
                ' reads Items while being notified therefore gets the new value. Every setter
                ' in the class follows this order.
                _items = Nothing
                ' The string must match the property name exactly, because it is the same text
                ' used as this property's Items key and in PropertyInformation, so a listener can
                ' pair the notification with either.
                OnPropertyChanged("TransactionSummaryID")
            End If
        End Set
    End Property
    Private _entityID As Long
    ''' <summary>
    ''' As with every Long identifier here, the reader and dictionary constructors pass
    ''' Long.MinValue as this field's fallback, and Empty assigns Long.MinValue. In those paths that
    ''' value, not 0, is the blank marker. A parameterless instance still holds 0.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Long)
            If CObj(_entityID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _entityID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing Then
                _entityID = Value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Private _entityTypeID As Long
    Public Overridable Property EntityTypeID() As Long
        Get
            Return _entityTypeID
        End Get
        Set(ByVal Value As Long)
            If CObj(_entityTypeID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _entityTypeID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_entityTypeID) IsNot Nothing Then
                _entityTypeID = Value
                _items = Nothing
                OnPropertyChanged("EntityTypeID")
            End If
        End Set
    End Property
    Private _ownerEntityID As Long
    Public Overridable Property OwnerEntityID() As Long
        Get
            Return _ownerEntityID
        End Get
        Set(ByVal Value As Long)
            If CObj(_ownerEntityID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _ownerEntityID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_ownerEntityID) IsNot Nothing Then
                _ownerEntityID = Value
                _items = Nothing
                OnPropertyChanged("OwnerEntityID")
            End If
        End Set
    End Property
    Private _fiscalYear As String
    Public Overridable Property FiscalYear() As String
        Get
            Return _fiscalYear
        End Get
        Set(ByVal Value As String)
            ' String.Equals compares ordinally and case-sensitively, so replacing "FY1" with "fy1"
            ' counts as a change and notifies. Short-circuiting keeps the middle branch from
            ' reaching a Nothing field: it is evaluated only after the first branch has ruled out
            ' a Nothing-to-value change. Nothing and String.Empty are distinct values here.
            ' Assigning String.Empty over Nothing stores it and raises a notification.
            If _fiscalYear Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _fiscalYear.Equals(Value) OrElse _
               Value Is Nothing AndAlso _fiscalYear IsNot Nothing Then
                _fiscalYear = Value
                _items = Nothing
                OnPropertyChanged("FiscalYear")
            End If
        End Set
    End Property
    Private _startDate As Date
    Public Overridable Property StartDate() As Date
        Get
            Return _startDate
        End Get
        Set(ByVal Value As Date)
            ' Date.Equals compares only the tick count. Assigning the same instant with a
            ' different DateTimeKind is therefore no change: the field keeps its old Kind and no
            ' notification is raised.
            If CObj(_startDate) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _startDate.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_startDate) IsNot Nothing Then
                _startDate = Value
                _items = Nothing
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private _endDate As Date
    Public Overridable Property EndDate() As Date
        Get
            Return _endDate
        End Get
        Set(ByVal Value As Date)
            If CObj(_endDate) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _endDate.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_endDate) IsNot Nothing Then
                _endDate = Value
                _items = Nothing
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property
    Private _periodNo As Integer
    Public Overridable Property PeriodNo() As Integer
        Get
            Return _periodNo
        End Get
        Set(ByVal Value As Integer)
            ' Integer.MinValue is the fallback both loading constructors pass for PeriodNo and the
            ' value Empty assigns. It differs from a new instance's 0, so building Empty raises a
            ' notification for this property.
            If CObj(_periodNo) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _periodNo.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_periodNo) IsNot Nothing Then
                _periodNo = Value
                _items = Nothing
                OnPropertyChanged("PeriodNo")
            End If
        End Set
    End Property
    Private _salesItemCount As Double
    ''' <summary>
    ''' Held as a Double, so the count can carry a fraction. Double.Equals treats NaN as equal to
    ''' NaN, unlike the = operator, so storing NaN over NaN raises nothing. It also treats 0.0 and
    ''' -0.0 as equal, so the sign of a zero already stored is kept.
    ''' </summary>
    Public Overridable Property SalesItemCount() As Double
        Get
            Return _salesItemCount
        End Get
        Set(ByVal Value As Double)
            If CObj(_salesItemCount) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _salesItemCount.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_salesItemCount) IsNot Nothing Then
                _salesItemCount = Value
                _items = Nothing
                OnPropertyChanged("SalesItemCount")
            End If
        End Set
    End Property
    Private _sales_Incl_GST_INCL As Decimal
    Public Overridable Property Sales_Incl_GST_INCL() As Decimal
        Get
            Return _sales_Incl_GST_INCL
        End Get
        Set(ByVal Value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale. With 1.0 stored, assigning
            ' 1.00 is no change, so the field keeps 1.0, and ToString still shows one decimal
            ' place. The same rule applies to every Decimal amount in the class.
            If CObj(_sales_Incl_GST_INCL) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _sales_Incl_GST_INCL.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_sales_Incl_GST_INCL) IsNot Nothing Then
                _sales_Incl_GST_INCL = Value
                _items = Nothing
                OnPropertyChanged("Sales_Incl_GST_INCL")
            End If
        End Set
    End Property
    Private _sales_Excl_GST_INCL As Decimal
    Public Overridable Property Sales_Excl_GST_INCL() As Decimal
        Get
            Return _sales_Excl_GST_INCL
        End Get
        Set(ByVal Value As Decimal)
            If CObj(_sales_Excl_GST_INCL) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _sales_Excl_GST_INCL.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_sales_Excl_GST_INCL) IsNot Nothing Then
                _sales_Excl_GST_INCL = Value
                _items = Nothing
                OnPropertyChanged("Sales_Excl_GST_INCL")
            End If
        End Set
    End Property
    Private _gSTAmount As Decimal
    Public Overridable Property GSTAmount() As Decimal
        Get
            Return _gSTAmount
        End Get
        Set(ByVal Value As Decimal)
            If CObj(_gSTAmount) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _gSTAmount.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_gSTAmount) IsNot Nothing Then
                _gSTAmount = Value
                _items = Nothing
                OnPropertyChanged("GSTAmount")
            End If
        End Set
    End Property
    Private _transactionDate As Date
    Public Overridable Property TransactionDate() As Date
        Get
            Return _transactionDate
        End Get
        Set(ByVal Value As Date)
            If CObj(_transactionDate) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _transactionDate.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_transactionDate) IsNot Nothing Then
                _transactionDate = Value
                _items = Nothing
                OnPropertyChanged("TransactionDate")
            End If
        End Set
    End Property
    Private _discount As Decimal
    Public Overridable Property Discount() As Decimal
        Get
            Return _discount
        End Get
        Set(ByVal Value As Decimal)
            If CObj(_discount) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _discount.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_discount) IsNot Nothing Then
                _discount = Value
                _items = Nothing
                OnPropertyChanged("Discount")
            End If
        End Set
    End Property
    Private _compliment As Decimal
    Public Overridable Property Compliment() As Decimal
        Get
            Return _compliment
        End Get
        Set(ByVal Value As Decimal)
            If CObj(_compliment) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _compliment.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_compliment) IsNot Nothing Then
                _compliment = Value
                _items = Nothing
                OnPropertyChanged("Compliment")
            End If
        End Set
    End Property
    Private _free As Decimal
    Public Overridable Property Free() As Decimal
        Get
            Return _free
        End Get
        Set(ByVal Value As Decimal)
            If CObj(_free) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _free.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_free) IsNot Nothing Then
                _free = Value
                _items = Nothing
                OnPropertyChanged("Free")
            End If
        End Set
    End Property
    Private _waste As Decimal
    Public Overridable Property Waste() As Decimal
        Get
            Return _waste
        End Get
        Set(ByVal Value As Decimal)
            If CObj(_waste) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _waste.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_waste) IsNot Nothing Then
                _waste = Value
                _items = Nothing
                OnPropertyChanged("Waste")
            End If
        End Set
    End Property
    Private _rounding As Double
    Public Overridable Property Rounding() As Double
        Get
            Return _rounding
        End Get
        Set(ByVal Value As Double)
            ' Rounding is a Double while the amounts beside it are Decimal. Under Option Strict
            ' On, storing an expression that involves Rounding back into a Decimal field needs an
            ' explicit CDec.
            If CObj(_rounding) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _rounding.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_rounding) IsNot Nothing Then
                _rounding = Value
                _items = Nothing
                OnPropertyChanged("Rounding")
            End If
        End Set
    End Property
    Private _monthName As String
    Public Overridable Property MonthName() As String
        Get
            Return _monthName
        End Get
        Set(ByVal Value As String)
            If _monthName Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _monthName.Equals(Value) OrElse _
               Value Is Nothing AndAlso _monthName IsNot Nothing Then
                _monthName = Value
                _items = Nothing
                OnPropertyChanged("MonthName")
            End If
        End Set
    End Property
    Private _pOSTransactionID As Long
    Public Overridable Property POSTransactionID() As Long
        Get
            Return _pOSTransactionID
        End Get
        Set(ByVal Value As Long)
            If CObj(_pOSTransactionID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _pOSTransactionID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_pOSTransactionID) IsNot Nothing Then
                _pOSTransactionID = Value
                _items = Nothing
                OnPropertyChanged("POSTransactionID")
            End If
        End Set
    End Property
    Private _clerkIDName As String
    Public Overridable Property ClerkIDName() As String
        Get
            Return _clerkIDName
        End Get
        Set(ByVal Value As String)
            If _clerkIDName Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _clerkIDName.Equals(Value) OrElse _
               Value Is Nothing AndAlso _clerkIDName IsNot Nothing Then
                _clerkIDName = Value
                _items = Nothing
                OnPropertyChanged("ClerkIDName")
            End If
        End Set
    End Property
    Private _registerNumber As Integer
    Public Overridable Property RegisterNumber() As Integer
        Get
            Return _registerNumber
        End Get
        Set(ByVal Value As Integer)
            If CObj(_registerNumber) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _registerNumber.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_registerNumber) IsNot Nothing Then
                _registerNumber = Value
                _items = Nothing
                OnPropertyChanged("RegisterNumber")
            End If
        End Set
    End Property
    Private _dateAdded As Date
    Public Overridable Property DateAdded() As Date
        Get
            Return _dateAdded
        End Get
        Set(ByVal Value As Date)
            If CObj(_dateAdded) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _dateAdded.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_dateAdded) IsNot Nothing Then
                _dateAdded = Value
                _items = Nothing
                OnPropertyChanged("DateAdded")
            End If
        End Set
    End Property
    Private _pollPOSID As Long
    Public Overridable Property PollPOSID() As Long
        Get
            Return _pollPOSID
        End Get
        Set(ByVal Value As Long)
            If CObj(_pollPOSID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _pollPOSID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_pollPOSID) IsNot Nothing Then
                _pollPOSID = Value
                _items = Nothing
                OnPropertyChanged("PollPOSID")
            End If
        End Set
    End Property
    Private _customerInformationID As Long
    Public Overridable Property CustomerInformationID() As Long
        Get
            Return _customerInformationID
        End Get
        Set(ByVal Value As Long)
            If CObj(_customerInformationID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _customerInformationID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_customerInformationID) IsNot Nothing Then
                _customerInformationID = Value
                _items = Nothing
                OnPropertyChanged("CustomerInformationID")
            End If
        End Set
    End Property
    Private _rewardsSchemeID As Long
    Public Overridable Property RewardsSchemeID() As Long
        Get
            Return _rewardsSchemeID
        End Get
        Set(ByVal Value As Long)
            If CObj(_rewardsSchemeID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _rewardsSchemeID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_rewardsSchemeID) IsNot Nothing Then
                _rewardsSchemeID = Value
                _items = Nothing
                OnPropertyChanged("RewardsSchemeID")
            End If
        End Set
    End Property
    Private _processComplete As Integer
    Public Overridable Property ProcessComplete() As Integer
        Get
            Return _processComplete
        End Get
        Set(ByVal Value As Integer)
            If CObj(_processComplete) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _processComplete.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_processComplete) IsNot Nothing Then
                _processComplete = Value
                _items = Nothing
                OnPropertyChanged("ProcessComplete")
            End If
        End Set
    End Property
    Private _processCompleteDate As Nullable(Of Date)
    Public Overridable Property ProcessCompleteDate() As Nullable(Of Date)
        Get
            Return _processCompleteDate
        End Get
        Set(ByVal Value As Nullable(Of Date))
            ' Four cases, traced for nullable properties. No value to a value: the first branch
            ' holds, so the value is stored and notified. A value to a different value:
            ' Date.Equals(Object) is False, so the same result. A value to no value: the boxed
            ' argument is Nothing, Equals is False, so the field is cleared and notified. No value
            ' to no value: neither branch holds, so nothing happens.
            If Not _processCompleteDate.HasValue AndAlso Value.HasValue OrElse _
               _processCompleteDate.HasValue AndAlso Not _processCompleteDate.Value.Equals(Value) Then
                _processCompleteDate = Value
                _items = Nothing
                OnPropertyChanged("ProcessCompleteDate")
            End If
        End Set
    End Property
    Private _sales_Incl_GST_EXCL As Decimal
    Public Overridable Property Sales_Incl_GST_EXCL() As Decimal
        Get
            Return _sales_Incl_GST_EXCL
        End Get
        Set(ByVal Value As Decimal)
            If CObj(_sales_Incl_GST_EXCL) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _sales_Incl_GST_EXCL.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_sales_Incl_GST_EXCL) IsNot Nothing Then
                _sales_Incl_GST_EXCL = Value
                _items = Nothing
                OnPropertyChanged("Sales_Incl_GST_EXCL")
            End If
        End Set
    End Property
    Private _sales_Excl_GST_EXCL As Decimal
    Public Overridable Property Sales_Excl_GST_EXCL() As Decimal
        Get
            Return _sales_Excl_GST_EXCL
        End Get
        Set(ByVal Value As Decimal)
            If CObj(_sales_Excl_GST_EXCL) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _sales_Excl_GST_EXCL.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_sales_Excl_GST_EXCL) IsNot Nothing Then
                _sales_Excl_GST_EXCL = Value
                _items = Nothing
                OnPropertyChanged("Sales_Excl_GST_EXCL")
            End If
        End Set
    End Property
    Private _noOfCovers As Double
    ''' <summary>
    ''' Same Double comparison rules as SalesItemCount. The loading constructors fall back to
    ''' Double.MinValue here, not 0.
    ''' </summary>
    Public Overridable Property NoOfCovers() As Double
        Get
            Return _noOfCovers
        End Get
        Set(ByVal Value As Double)
            If CObj(_noOfCovers) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _noOfCovers.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_noOfCovers) IsNot Nothing Then
                _noOfCovers = Value
                _items = Nothing
                OnPropertyChanged("NoOfCovers")
            End If
        End Set
    End Property
    Private _processLoyalty As Integer
    Public Overridable Property ProcessLoyalty() As Integer
        Get
            Return _processLoyalty
        End Get
        Set(ByVal Value As Integer)
            If CObj(_processLoyalty) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _processLoyalty.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_processLoyalty) IsNot Nothing Then
                _processLoyalty = Value
                _items = Nothing
                OnPropertyChanged("ProcessLoyalty")
            End If
        End Set
    End Property
    Private _processLoyaltyDate As Nullable(Of Date)
    Public Overridable Property ProcessLoyaltyDate() As Nullable(Of Date)
        Get
            Return _processLoyaltyDate
        End Get
        Set(ByVal Value As Nullable(Of Date))
            If Not _processLoyaltyDate.HasValue AndAlso Value.HasValue OrElse _
               _processLoyaltyDate.HasValue AndAlso Not _processLoyaltyDate.Value.Equals(Value) Then
                _processLoyaltyDate = Value
                _items = Nothing
                OnPropertyChanged("ProcessLoyaltyDate")
            End If
        End Set
    End Property
    Private _otherInfo1 As String
    Public Overridable Property OtherInfo1() As String
        Get
            Return _otherInfo1
        End Get
        Set(ByVal Value As String)
            If _otherInfo1 Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _otherInfo1.Equals(Value) OrElse _
               Value Is Nothing AndAlso _otherInfo1 IsNot Nothing Then
                _otherInfo1 = Value
                _items = Nothing
                OnPropertyChanged("OtherInfo1")
            End If
        End Set
    End Property
    Private _currentDayNumber As Long
    Public Overridable Property CurrentDayNumber() As Long
        Get
            Return _currentDayNumber
        End Get
        Set(ByVal Value As Long)
            If CObj(_currentDayNumber) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _currentDayNumber.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_currentDayNumber) IsNot Nothing Then
                _currentDayNumber = Value
                _items = Nothing
                OnPropertyChanged("CurrentDayNumber")
            End If
        End Set
    End Property
    Private _currentShiftNumber As Long
    Public Overridable Property CurrentShiftNumber() As Long
        Get
            Return _currentShiftNumber
        End Get
        Set(ByVal Value As Long)
            If CObj(_currentShiftNumber) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _currentShiftNumber.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_currentShiftNumber) IsNot Nothing Then
                _currentShiftNumber = Value
                _items = Nothing
                OnPropertyChanged("CurrentShiftNumber")
            End If
        End Set
    End Property
    Private _otherInfo2 As String
    Public Overridable Property OtherInfo2() As String
        Get
            Return _otherInfo2
        End Get
        Set(ByVal Value As String)
            If _otherInfo2 Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _otherInfo2.Equals(Value) OrElse _
               Value Is Nothing AndAlso _otherInfo2 IsNot Nothing Then
                _otherInfo2 = Value
                _items = Nothing
                OnPropertyChanged("OtherInfo2")
            End If
        End Set
    End Property
    Private _otherInfo3 As String
    Public Overridable Property OtherInfo3() As String
        Get
            Return _otherInfo3
        End Get
        Set(ByVal Value As String)
            If _otherInfo3 Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _otherInfo3.Equals(Value) OrElse _
               Value Is Nothing AndAlso _otherInfo3 IsNot Nothing Then
                _otherInfo3 = Value
                _items = Nothing
                OnPropertyChanged("OtherInfo3")
            End If
        End Set
    End Property
    Private _inOutDel As Integer
    Public Overridable Property InOutDel() As Integer
        Get
            Return _inOutDel
        End Get
        Set(ByVal Value As Integer)
            If CObj(_inOutDel) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _inOutDel.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_inOutDel) IsNot Nothing Then
                _inOutDel = Value
                _items = Nothing
                OnPropertyChanged("InOutDel")
            End If
        End Set
    End Property
    Private _serviceTime1 As Nullable(Of Date)
    Public Overridable Property ServiceTime1() As Nullable(Of Date)
        Get
            Return _serviceTime1
        End Get
        Set(ByVal Value As Nullable(Of Date))
            If Not _serviceTime1.HasValue AndAlso Value.HasValue OrElse _
               _serviceTime1.HasValue AndAlso Not _serviceTime1.Value.Equals(Value) Then
                _serviceTime1 = Value
                _items = Nothing
                OnPropertyChanged("ServiceTime1")
            End If
        End Set
    End Property
    Private _serviceTime2 As Nullable(Of Date)
    Public Overridable Property ServiceTime2() As Nullable(Of Date)
        Get
            Return _serviceTime2
        End Get
        Set(ByVal Value As Nullable(Of Date))
            If Not _serviceTime2.HasValue AndAlso Value.HasValue OrElse _
               _serviceTime2.HasValue AndAlso Not _serviceTime2.Value.Equals(Value) Then
                _serviceTime2 = Value
                _items = Nothing
                OnPropertyChanged("ServiceTime2")
            End If
        End Set
    End Property
    Private _serviceTime3 As Nullable(Of Date)
    Public Overridable Property ServiceTime3() As Nullable(Of Date)
        Get
            Return _serviceTime3
        End Get
        Set(ByVal Value As Nullable(Of Date))
            If Not _serviceTime3.HasValue AndAlso Value.HasValue OrElse _
               _serviceTime3.HasValue AndAlso Not _serviceTime3.Value.Equals(Value) Then
                _serviceTime3 = Value
                _items = Nothing
                OnPropertyChanged("ServiceTime3")
            End If
        End Set
    End Property
    Private _countAsTransaction As Byte
    ''' <summary>
    ''' A Byte holds 0 to 255. Under Option Strict On, assigning a wider value needs CByte, which
    ''' throws OverflowException outside that range.
    ''' </summary>
    Public Overridable Property CountAsTransaction() As Byte
        Get
            Return _countAsTransaction
        End Get
        Set(ByVal Value As Byte)
            ' Byte.Equals(Byte) decides the change. Empty assigns Nothing, which converts to 0, a
            ' new instance's existing value, so Empty's CountAsTransaction is 0 and no
            ' notification fires for it.
            If CObj(_countAsTransaction) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _countAsTransaction.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_countAsTransaction) IsNot Nothing Then
                _countAsTransaction = Value
                _items = Nothing
                OnPropertyChanged("CountAsTransaction")
            End If
        End Set
    End Property
    Private _transactionCount As Short
    ''' <summary>
    ''' A Short holds -32768 to 32767. A larger Integer assigned here needs CShort, which throws
    ''' OverflowException when out of range. The loading constructors fall back to Short.MinValue.
    ''' </summary>
    Public Overridable Property TransactionCount() As Short
        Get
            Return _transactionCount
        End Get
        Set(ByVal Value As Short)
            If CObj(_transactionCount) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _transactionCount.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_transactionCount) IsNot Nothing Then
                _transactionCount = Value
                _items = Nothing
                OnPropertyChanged("TransactionCount")
            End If
        End Set
    End Property
    Private _businessDay As Nullable(Of Date)
    Public Overridable Property BusinessDay() As Nullable(Of Date)
        Get
            Return _businessDay
        End Get
        Set(ByVal Value As Nullable(Of Date))
            If Not _businessDay.HasValue AndAlso Value.HasValue OrElse _
               _businessDay.HasValue AndAlso Not _businessDay.Value.Equals(Value) Then
                _businessDay = Value
                _items = Nothing
                OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property
    Private _revenueCentreID As Nullable(Of Byte)
    Public Overridable Property RevenueCentreID() As Nullable(Of Byte)
        Get
            Return _revenueCentreID
        End Get
        Set(ByVal Value As Nullable(Of Byte))
            ' The nullable argument goes to Byte.Equals(Object). A Nullable with no value boxes to
            ' Nothing, so clearing a stored 3 makes Equals False, and the clear is applied and
            ' notified. Storing 3 over 3 boxes to a Byte 3 and is treated as unchanged.
            If Not _revenueCentreID.HasValue AndAlso Value.HasValue OrElse
               _revenueCentreID.HasValue AndAlso Not _revenueCentreID.Value.Equals(Value) Then
                _revenueCentreID = Value
                _items = Nothing
                OnPropertyChanged("RevenueCentreID")
            End If
        End Set
    End Property
    Private _nonSales As Decimal
    Public Overridable Property NonSales() As Decimal
        Get
            Return _nonSales
        End Get
        Set(ByVal Value As Decimal)
            If CObj(_nonSales) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _nonSales.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_nonSales) IsNot Nothing Then
                _nonSales = Value
                _items = Nothing
                OnPropertyChanged("NonSales")
            End If
        End Set
    End Property
    Private _taxExempt As Boolean
    Public Overridable Property TaxExempt() As Boolean
        Get
            Return _taxExempt
        End Get
        Set(ByVal Value As Boolean)
            ' Only the Equals test decides. Empty assigns Nothing, which is False in Visual Basic.
            ' Empty, a parameterless instance and a row loaded with the False fallback therefore
            ' all look alike in this field.
            If CObj(_taxExempt) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _taxExempt.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_taxExempt) IsNot Nothing Then
                _taxExempt = Value
                _items = Nothing
                OnPropertyChanged("TaxExempt")
            End If
        End Set
    End Property
    Private _clerkID As Nullable(Of Integer)
    Public Overridable Property ClerkID() As Nullable(Of Integer)
        Get
            Return _clerkID
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            If Not _clerkID.HasValue AndAlso Value.HasValue OrElse
               _clerkID.HasValue AndAlso Not _clerkID.Value.Equals(Value) Then
                _clerkID = Value
                _items = Nothing
                OnPropertyChanged("ClerkID")
            End If
        End Set
    End Property
    Private _adjustmentReasonID As Nullable(Of Integer)
    Public Overridable Property AdjustmentReasonID() As Nullable(Of Integer)
        Get
            Return _adjustmentReasonID
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            If Not _adjustmentReasonID.HasValue AndAlso Value.HasValue OrElse
               _adjustmentReasonID.HasValue AndAlso Not _adjustmentReasonID.Value.Equals(Value) Then
                _adjustmentReasonID = Value
                _items = Nothing
                OnPropertyChanged("AdjustmentReasonID")
            End If
        End Set
    End Property
    Private _transactionVersion As Nullable(Of Short)
    Public Overridable Property TransactionVersion() As Nullable(Of Short)
        Get
            Return _transactionVersion
        End Get
        Set(ByVal Value As Nullable(Of Short))
            If Not _transactionVersion.HasValue AndAlso Value.HasValue OrElse
               _transactionVersion.HasValue AndAlso Not _transactionVersion.Value.Equals(Value) Then
                _transactionVersion = Value
                _items = Nothing
                OnPropertyChanged("TransactionVersion")
            End If
        End Set
    End Property
    Private _netSales As Decimal
    Public Overridable Property NetSales() As Decimal
        Get
            Return _netSales
        End Get
        Set(ByVal Value As Decimal)
            If CObj(_netSales) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _netSales.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_netSales) IsNot Nothing Then
                _netSales = Value
                _items = Nothing
                OnPropertyChanged("NetSales")
            End If
        End Set
    End Property
    Private _tax As Decimal
    Public Overridable Property Tax() As Decimal
        Get
            Return _tax
        End Get
        Set(ByVal Value As Decimal)
            If CObj(_tax) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _tax.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_tax) IsNot Nothing Then
                _tax = Value
                _items = Nothing
                OnPropertyChanged("Tax")
            End If
        End Set
    End Property
    Private _grossSales As Decimal
    Public Overridable Property GrossSales() As Decimal
        Get
            Return _grossSales
        End Get
        Set(ByVal Value As Decimal)
            If CObj(_grossSales) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _grossSales.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_grossSales) IsNot Nothing Then
                _grossSales = Value
                _items = Nothing
                OnPropertyChanged("GrossSales")
            End If
        End Set
    End Property
    Private _transactions As Integer
    Public Overridable Property Transactions() As Integer
        Get
            Return _transactions
        End Get
        Set(ByVal Value As Integer)
            If CObj(_transactions) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _transactions.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_transactions) IsNot Nothing Then
                _transactions = Value
                _items = Nothing
                OnPropertyChanged("Transactions")
            End If
        End Set
    End Property
    Private _entity As String
    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal Value As String)
            If _entity Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _entity.Equals(Value) OrElse _
               Value Is Nothing AndAlso _entity IsNot Nothing Then
                _entity = Value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property
    Private _isRefund As Boolean
    Public Overridable Property IsRefund() As Boolean
        Get
            Return _isRefund
        End Get
        Set(ByVal Value As Boolean)
            ' The last property in declaration order. Unlike IsVoidTransaction, it takes part in
            ' every constructor, in Items and in PropertyInformation.
            If CObj(_isRefund) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                CObj(Value) IsNot Nothing AndAlso Not _isRefund.Equals(Value) OrElse _
                CObj(Value) Is Nothing AndAlso CObj(_isRefund) IsNot Nothing Then
                _isRefund = Value
                _items = Nothing
                OnPropertyChanged("IsRefund")
            End If
        End Set
    End Property
#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at its CLR default: 0 for numbers, False, Date's default value, Nothing
    ''' for strings and no value for the nullables. These differ from the MinValue and DATETIME_NULL
    ''' markers used by Empty and by the loading constructors. XmlSerializer and the Empty getter
    ''' both depend on this public parameterless form.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Arguments follow the property declaration order and go straight into the fields. No setter
    ''' runs, no notification is raised, overrides are skipped, and the Items cache stays Nothing
    ''' until its first read. Many neighbouring parameters share a type, such as the run of Decimal
    ''' amounts from discount to waste, so two swapped arguments still compile. Named arguments at
    ''' the call site keep the mapping visible.
    ''' </summary>
    Public Sub New(ByVal transactionSummaryID As Long, ByVal entityID As Long, ByVal entityTypeID As Long, _
                   ByVal ownerEntityID As Long, ByVal fiscalYear As String, ByVal startDate As Date, _
                   ByVal endDate As Date, ByVal periodNo As Integer, ByVal salesItemCount As Double, _
                   ByVal sales_Incl_GST_INCL As Decimal, ByVal sales_Excl_GST_INCL As Decimal, ByVal gSTAmount As Decimal, _
                   ByVal transactionDate As Date, ByVal discount As Decimal, ByVal compliment As Decimal, _
                   ByVal free As Decimal, ByVal waste As Decimal, ByVal rounding As Double, _
                   ByVal monthName As String, ByVal pOSTransactionID As Long, ByVal clerkIDName As String, _
                   ByVal registerNumber As Integer, ByVal dateAdded As Date, ByVal pollPOSID As Long, _
                   ByVal customerInformationID As Long, ByVal rewardsSchemeID As Long, ByVal processComplete As Integer, _
                   ByVal processCompleteDate As Nullable(Of Date), ByVal sales_Incl_GST_EXCL As Decimal, ByVal sales_Excl_GST_EXCL As Decimal, _
                   ByVal noOfCovers As Double, ByVal processLoyalty As Integer, ByVal processLoyaltyDate As Nullable(Of Date), _
                   ByVal otherInfo1 As String, ByVal currentDayNumber As Long, ByVal currentShiftNumber As Long, _
                   ByVal otherInfo2 As String, ByVal otherInfo3 As String, ByVal inOutDel As Integer, _
                   ByVal serviceTime1 As Nullable(Of Date), ByVal serviceTime2 As Nullable(Of Date), ByVal serviceTime3 As Nullable(Of Date), _
                   ByVal countAsTransaction As Byte, ByVal transactionCount As Short, ByVal businessDay As Nullable(Of Date), _
                   ByVal revenueCentreID As Nullable(Of Byte), ByVal nonSales As Decimal, ByVal taxExempt As Boolean, _
                   ByVal clerkID As Nullable(Of Integer), ByVal adjustmentReasonID As Nullable(Of Integer), ByVal transactionVersion As Nullable(Of Short), _
                   ByVal netSales As Decimal, ByVal tax As Decimal, ByVal grossSales As Decimal, _
                   ByVal transactions As Integer, ByVal entity As String, ByVal isRefund As Boolean)

        ' The order of these assignments does not matter, because no field here is derived from
        ' another.
        _transactionSummaryID = transactionSummaryID
        _entityID = entityID
        _entityTypeID = entityTypeID
        _ownerEntityID = ownerEntityID
        _fiscalYear = fiscalYear
        _startDate = startDate
        _endDate = endDate
        _periodNo = periodNo
        _salesItemCount = salesItemCount
        _sales_Incl_GST_INCL = sales_Incl_GST_INCL
        _sales_Excl_GST_INCL = sales_Excl_GST_INCL
        _gSTAmount = gSTAmount
        _transactionDate = transactionDate
        _discount = discount
        _compliment = compliment
        _free = free
        _waste = waste
        _rounding = rounding
        _monthName = monthName
        _pOSTransactionID = pOSTransactionID
        _clerkIDName = clerkIDName
        _registerNumber = registerNumber
        _dateAdded = dateAdded
        _pollPOSID = pollPOSID
        _customerInformationID = customerInformationID
        _rewardsSchemeID = rewardsSchemeID
        _processComplete = processComplete
        _processCompleteDate = processCompleteDate
        _sales_Incl_GST_EXCL = sales_Incl_GST_EXCL
        _sales_Excl_GST_EXCL = sales_Excl_GST_EXCL
        _noOfCovers = noOfCovers
        _processLoyalty = processLoyalty
        _processLoyaltyDate = processLoyaltyDate
        _otherInfo1 = otherInfo1
        _currentDayNumber = currentDayNumber
        _currentShiftNumber = currentShiftNumber
        _otherInfo2 = otherInfo2
        _otherInfo3 = otherInfo3
        _inOutDel = inOutDel
        _serviceTime1 = serviceTime1
        _serviceTime2 = serviceTime2
        _serviceTime3 = serviceTime3
        _countAsTransaction = countAsTransaction
        _transactionCount = transactionCount
        _businessDay = businessDay
        _revenueCentreID = revenueCentreID
        _nonSales = nonSales
        _taxExempt = taxExempt
        _clerkID = clerkID
        _adjustmentReasonID = adjustmentReasonID
        _transactionVersion = transactionVersion
        _netSales = netSales
        _tax = tax
        _grossSales = grossSales
        _transactions = transactions
        _entity = entity
        _isRefund = isRefund
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="TransactionSummary" /> class.
    ''' </summary>
    ''' <param name="reader">A <see cref="IDataReader" /> for initializing values.</param>
    Public Sub New(ByVal reader As IDataReader)
        ' Passing True closes the reader once this row is copied, which suits a single-row result.
        ' To build one instance per row while looping over a reader, use the two-argument overload
        ' with False and close the reader afterwards.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="TransactionSummary" /> class.
    ''' </summary>
    ''' <param name="reader">A <see cref="IDataReader" /> for initializing values.</param>
    ''' <param name="closeAfterRead">Indicates whether or not <paramref name="reader" /> is closed
    ''' after properties are assigned.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each field is read by column name through DataHelper.TryGetValueFromReader, and the last
        ' argument gives the typed fallback. The fallbacks are Long.MinValue for identifiers;
        ' Integer.MinValue, Short.MinValue, Double.MinValue or Decimal.MinValue for other numbers;
        ' DATETIME_NULL for plain dates; and Nothing for strings and nullables. This constructor
        ' does not call reader.Read, so which row is loaded depends on how the caller has
        ' positioned the reader.
        _transactionSummaryID = DataHelper.TryGetValueFromReader(reader, "TransactionSummaryID", CType(Long.MinValue, Long))
        _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", CType(Long.MinValue, Long))
        _entityTypeID = DataHelper.TryGetValueFromReader(reader, "EntityTypeID", CType(Long.MinValue, Long))
        _ownerEntityID = DataHelper.TryGetValueFromReader(reader, "OwnerEntityID", CType(Long.MinValue, Long))
        ' Strings fall back to Nothing here, while the dictionary constructor and Empty use
        ' String.Empty. Code comparing a loaded text field with Empty's value has to allow for
        ' both.
        _fiscalYear = DataHelper.TryGetValueFromReader(reader, "FiscalYear", CType(Nothing, String))
        ' DATETIME_NULL is the same marker Empty and the dictionary constructor use for plain
        ' dates, so a blank date looks the same whichever path produced it.
        _startDate = DataHelper.TryGetValueFromReader(reader, "StartDate", CType(MxConstants.DATETIME_NULL, Date))
        _endDate = DataHelper.TryGetValueFromReader(reader, "EndDate", CType(MxConstants.DATETIME_NULL, Date))
        _periodNo = DataHelper.TryGetValueFromReader(reader, "PeriodNo", CType(Integer.MinValue, Integer))
        _salesItemCount = DataHelper.TryGetValueFromReader(reader, "SalesItemCount", CType(Double.MinValue, Double))
        _sales_Incl_GST_INCL = DataHelper.TryGetValueFromReader(reader, "Sales_Incl_GST_INCL", CType(Decimal.MinValue, Decimal))
        _sales_Excl_GST_INCL = DataHelper.TryGetValueFromReader(reader, "Sales_Excl_GST_INCL", CType(Decimal.MinValue, Decimal))
        _gSTAmount = DataHelper.TryGetValueFromReader(reader, "GSTAmount", CType(Decimal.MinValue, Decimal))
        _transactionDate = DataHelper.TryGetValueFromReader(reader, "TransactionDate", CType(MxConstants.DATETIME_NULL, Date))
        _discount = DataHelper.TryGetValueFromReader(reader, "Discount", CType(Decimal.MinValue, Decimal))
        _compliment = DataHelper.TryGetValueFromReader(reader, "Compliment", CType(Decimal.MinValue, Decimal))
        _free = DataHelper.TryGetValueFromReader(reader, "Free", CType(Decimal.MinValue, Decimal))
        _waste = DataHelper.TryGetValueFromReader(reader, "Waste", CType(Decimal.MinValue, Decimal))
        _rounding = DataHelper.TryGetValueFromReader(reader, "Rounding", CType(Double.MinValue, Double))
        _monthName = DataHelper.TryGetValueFromReader(reader, "MonthName", CType(Nothing, String))
        _pOSTransactionID = DataHelper.TryGetValueFromReader(reader, "POSTransactionID", CType(Long.MinValue, Long))
        _clerkIDName = DataHelper.TryGetValueFromReader(reader, "ClerkIDName", CType(Nothing, String))
        _registerNumber = DataHelper.TryGetValueFromReader(reader, "RegisterNumber", CType(Integer.MinValue, Integer))
        _dateAdded = DataHelper.TryGetValueFromReader(reader, "DateAdded", CType(MxConstants.DATETIME_NULL, Date))
        _pollPOSID = DataHelper.TryGetValueFromReader(reader, "PollPOSID", CType(Long.MinValue, Long))
        _customerInformationID = DataHelper.TryGetValueFromReader(reader, "CustomerInformationID", CType(Long.MinValue, Long))
        _rewardsSchemeID = DataHelper.TryGetValueFromReader(reader, "RewardsSchemeID", CType(Long.MinValue, Long))
        _processComplete = DataHelper.TryGetValueFromReader(reader, "ProcessComplete", CType(Integer.MinValue, Integer))
        ' Nullable fields fall back to Nothing, so a missing date leaves HasValue False rather
        ' than holding a marker date.
        _processCompleteDate = DataHelper.TryGetValueFromReader(reader, "ProcessCompleteDate", CType(Nothing, Nullable(Of Date)))
        _sales_Incl_GST_EXCL = DataHelper.TryGetValueFromReader(reader, "Sales_Incl_GST_EXCL", CType(Decimal.MinValue, Decimal))
        _sales_Excl_GST_EXCL = DataHelper.TryGetValueFromReader(reader, "Sales_Excl_GST_EXCL", CType(Decimal.MinValue, Decimal))
        _noOfCovers = DataHelper.TryGetValueFromReader(reader, "NoOfCovers", CType(Double.MinValue, Double))
        _processLoyalty = DataHelper.TryGetValueFromReader(reader, "ProcessLoyalty", CType(Integer.MinValue, Integer))
        _processLoyaltyDate = DataHelper.TryGetValueFromReader(reader, "ProcessLoyaltyDate", CType(Nothing, Nullable(Of Date)))
        _otherInfo1 = DataHelper.TryGetValueFromReader(reader, "OtherInfo1", CType(Nothing, String))
        _currentDayNumber = DataHelper.TryGetValueFromReader(reader, "CurrentDayNumber", CType(Long.MinValue, Long))
        _currentShiftNumber = DataHelper.TryGetValueFromReader(reader, "CurrentShiftNumber", CType(Long.MinValue, Long))
        _otherInfo2 = DataHelper.TryGetValueFromReader(reader, "OtherInfo2", CType(Nothing, String))
        _otherInfo3 = DataHelper.TryGetValueFromReader(reader, "OtherInfo3", CType(Nothing, String))
        _inOutDel = DataHelper.TryGetValueFromReader(reader, "InOutDel", CType(Integer.MinValue, Integer))
        _serviceTime1 = DataHelper.TryGetValueFromReader(reader, "ServiceTime1", CType(Nothing, Nullable(Of Date)))
        _serviceTime2 = DataHelper.TryGetValueFromReader(reader, "ServiceTime2", CType(Nothing, Nullable(Of Date)))
        _serviceTime3 = DataHelper.TryGetValueFromReader(reader, "ServiceTime3", CType(Nothing, Nullable(Of Date)))
        ' CType(Nothing, Byte) is 0, and CType(Nothing, Boolean) further down is False. For
        ' CountAsTransaction, TaxExempt and IsRefund the fallback therefore cannot be told apart
        ' from a stored 0 or False.
        _countAsTransaction = DataHelper.TryGetValueFromReader(reader, "CountAsTransaction", CType(Nothing, Byte))
        _transactionCount = DataHelper.TryGetValueFromReader(reader, "TransactionCount", CType(Short.MinValue, Short))
        _businessDay = DataHelper.TryGetValueFromReader(reader, "BusinessDay", CType(Nothing, Nullable(Of Date)))
        _revenueCentreID = DataHelper.TryGetValueFromReader(reader, "RevenueCentreID", CType(Nothing, Nullable(Of Byte)))
        _nonSales = DataHelper.TryGetValueFromReader(reader, "NonSales", CType(Decimal.MinValue, Decimal))
        _taxExempt = DataHelper.TryGetValueFromReader(reader, "TaxExempt", CType(Nothing, Boolean))
        _clerkID = DataHelper.TryGetValueFromReader(reader, "ClerkID", CType(Nothing, Nullable(Of Integer)))
        _adjustmentReasonID = DataHelper.TryGetValueFromReader(reader, "AdjustmentReasonID", CType(Nothing, Nullable(Of Integer)))
        _transactionVersion = DataHelper.TryGetValueFromReader(reader, "TransactionVersion", CType(Nothing, Nullable(Of Short)))
        _netSales = DataHelper.TryGetValueFromReader(reader, "NetSales", CType(Decimal.MinValue, Decimal))
        _tax = DataHelper.TryGetValueFromReader(reader, "Tax", CType(Decimal.MinValue, Decimal))
        _grossSales = DataHelper.TryGetValueFromReader(reader, "GrossSales", CType(Decimal.MinValue, Decimal))
        _transactions = DataHelper.TryGetValueFromReader(reader, "Transactions", CType(Integer.MinValue, Integer))
        _entity = DataHelper.TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
        _isRefund = DataHelper.TryGetValueFromReader(reader, "IsRefund", CType(Nothing, Boolean))

        ' Closing happens only after every field is read; placed earlier, the remaining helper
        ' calls would read from a closed reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub



    ''' <summary>
    ''' Initializes a new instance of the <see cref="TransactionSummary" /> class.
    ''' </summary>
    ''' <param name="dictionary">A <see cref="System.Collections.IDictionary" /> which 
    ''' contains objects for initializing property values.</param>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Same field list and order as the reader constructor, but values come from a non-generic
        ' IDictionary keyed by the property names. Nothing is closed or disposed. Every field is a
        ' value type or a String, so later edits to the dictionary do not reach this instance.
        _transactionSummaryID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionSummaryID", CType(Long.MinValue, Long))
        _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", CType(Long.MinValue, Long))
        _entityTypeID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityTypeID", CType(Long.MinValue, Long))
        _ownerEntityID = DataHelper.TryGetValueFromDictionary(dictionary, "OwnerEntityID", CType(Long.MinValue, Long))
        ' Text fields fall back to String.Empty in this path, matching Empty but not the reader
        ' constructor, which passes Nothing.
        _fiscalYear = DataHelper.TryGetValueFromDictionary(dictionary, "FiscalYear", CType(String.Empty, String))
        _startDate = DataHelper.TryGetValueFromDictionary(dictionary, "StartDate", CType(MxConstants.DATETIME_NULL, Date))
        _endDate = DataHelper.TryGetValueFromDictionary(dictionary, "EndDate", CType(MxConstants.DATETIME_NULL, Date))
        _periodNo = DataHelper.TryGetValueFromDictionary(dictionary, "PeriodNo", CType(Integer.MinValue, Integer))
        _salesItemCount = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemCount", CType(Double.MinValue, Double))
        _sales_Incl_GST_INCL = DataHelper.TryGetValueFromDictionary(dictionary, "Sales_Incl_GST_INCL", CType(Decimal.MinValue, Decimal))
        _sales_Excl_GST_INCL = DataHelper.TryGetValueFromDictionary(dictionary, "Sales_Excl_GST_INCL", CType(Decimal.MinValue, Decimal))
        _gSTAmount = DataHelper.TryGetValueFromDictionary(dictionary, "GSTAmount", CType(Decimal.MinValue, Decimal))
        _transactionDate = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionDate", CType(MxConstants.DATETIME_NULL, Date))
        _discount = DataHelper.TryGetValueFromDictionary(dictionary, "Discount", CType(Decimal.MinValue, Decimal))
        _compliment = DataHelper.TryGetValueFromDictionary(dictionary, "Compliment", CType(Decimal.MinValue, Decimal))
        _free = DataHelper.TryGetValueFromDictionary(dictionary, "Free", CType(Decimal.MinValue, Decimal))
        _waste = DataHelper.TryGetValueFromDictionary(dictionary, "Waste", CType(Decimal.MinValue, Decimal))
        _rounding = DataHelper.TryGetValueFromDictionary(dictionary, "Rounding", CType(Double.MinValue, Double))
        _monthName = DataHelper.TryGetValueFromDictionary(dictionary, "MonthName", CType(String.Empty, String))
        _pOSTransactionID = DataHelper.TryGetValueFromDictionary(dictionary, "POSTransactionID", CType(Long.MinValue, Long))
        _clerkIDName = DataHelper.TryGetValueFromDictionary(dictionary, "ClerkIDName", CType(String.Empty, String))
        _registerNumber = DataHelper.TryGetValueFromDictionary(dictionary, "RegisterNumber", CType(Integer.MinValue, Integer))
        _dateAdded = DataHelper.TryGetValueFromDictionary(dictionary, "DateAdded", CType(MxConstants.DATETIME_NULL, Date))
        _pollPOSID = DataHelper.TryGetValueFromDictionary(dictionary, "PollPOSID", CType(Long.MinValue, Long))
        _customerInformationID = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerInformationID", CType(Long.MinValue, Long))
        _rewardsSchemeID = DataHelper.TryGetValueFromDictionary(dictionary, "RewardsSchemeID", CType(Long.MinValue, Long))
        _processComplete = DataHelper.TryGetValueFromDictionary(dictionary, "ProcessComplete", CType(Integer.MinValue, Integer))
        ' As in the reader path, plain Date fields fall back to DATETIME_NULL and Nullable(Of
        ' Date) fields to Nothing, which leaves them without a value.
        _processCompleteDate = DataHelper.TryGetValueFromDictionary(dictionary, "ProcessCompleteDate", CType(Nothing, Nullable(Of Date)))
        _sales_Incl_GST_EXCL = DataHelper.TryGetValueFromDictionary(dictionary, "Sales_Incl_GST_EXCL", CType(Decimal.MinValue, Decimal))
        _sales_Excl_GST_EXCL = DataHelper.TryGetValueFromDictionary(dictionary, "Sales_Excl_GST_EXCL", CType(Decimal.MinValue, Decimal))
        _noOfCovers = DataHelper.TryGetValueFromDictionary(dictionary, "NoOfCovers", CType(Double.MinValue, Double))
        _processLoyalty = DataHelper.TryGetValueFromDictionary(dictionary, "ProcessLoyalty", CType(Integer.MinValue, Integer))
        _processLoyaltyDate = DataHelper.TryGetValueFromDictionary(dictionary, "ProcessLoyaltyDate", CType(Nothing, Nullable(Of Date)))
        _otherInfo1 = DataHelper.TryGetValueFromDictionary(dictionary, "OtherInfo1", CType(String.Empty, String))
        _currentDayNumber = DataHelper.TryGetValueFromDictionary(dictionary, "CurrentDayNumber", CType(Long.MinValue, Long))
        _currentShiftNumber = DataHelper.TryGetValueFromDictionary(dictionary, "CurrentShiftNumber", CType(Long.MinValue, Long))
        _otherInfo2 = DataHelper.TryGetValueFromDictionary(dictionary, "OtherInfo2", CType(String.Empty, String))
        _otherInfo3 = DataHelper.TryGetValueFromDictionary(dictionary, "OtherInfo3", CType(String.Empty, String))
        _inOutDel = DataHelper.TryGetValueFromDictionary(dictionary, "InOutDel", CType(Integer.MinValue, Integer))
        _serviceTime1 = DataHelper.TryGetValueFromDictionary(dictionary, "ServiceTime1", CType(Nothing, Nullable(Of Date)))
        _serviceTime2 = DataHelper.TryGetValueFromDictionary(dictionary, "ServiceTime2", CType(Nothing, Nullable(Of Date)))
        _serviceTime3 = DataHelper.TryGetValueFromDictionary(dictionary, "ServiceTime3", CType(Nothing, Nullable(Of Date)))
        _countAsTransaction = DataHelper.TryGetValueFromDictionary(dictionary, "CountAsTransaction", CType(Nothing, Byte))
        _transactionCount = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionCount", CType(Short.MinValue, Short))
        _businessDay = DataHelper.TryGetValueFromDictionary(dictionary, "BusinessDay", CType(Nothing, Nullable(Of Date)))
        _revenueCentreID = DataHelper.TryGetValueFromDictionary(dictionary, "RevenueCentreID", CType(Nothing, Nullable(Of Byte)))
        _nonSales = DataHelper.TryGetValueFromDictionary(dictionary, "NonSales", CType(Decimal.MinValue, Decimal))
        _taxExempt = DataHelper.TryGetValueFromDictionary(dictionary, "TaxExempt", CType(Nothing, Boolean))
        _clerkID = DataHelper.TryGetValueFromDictionary(dictionary, "ClerkID", CType(Nothing, Nullable(Of Integer)))
        _adjustmentReasonID = DataHelper.TryGetValueFromDictionary(dictionary, "AdjustmentReasonID", CType(Nothing, Nullable(Of Integer)))
        _transactionVersion = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionVersion", CType(Nothing, Nullable(Of Short)))
        _netSales = DataHelper.TryGetValueFromDictionary(dictionary, "NetSales", CType(Decimal.MinValue, Decimal))
        _tax = DataHelper.TryGetValueFromDictionary(dictionary, "Tax", CType(Decimal.MinValue, Decimal))
        _grossSales = DataHelper.TryGetValueFromDictionary(dictionary, "GrossSales", CType(Decimal.MinValue, Decimal))
        _transactions = DataHelper.TryGetValueFromDictionary(dictionary, "Transactions", CType(Integer.MinValue, Integer))
        _entity = DataHelper.TryGetValueFromDictionary(dictionary, "Entity", CType(String.Empty, String))
        _isRefund = DataHelper.TryGetValueFromDictionary(dictionary, "IsRefund", CType(Nothing, Boolean))
    End Sub

    ''' <summary>
    ''' Initializes a copy of the <see cref="TransactionSummary" /> class.
    ''' </summary>
    Public Sub New(ByVal source As TransactionSummary)
        ' Unlike the other constructors, this one assigns through the properties. Any overrides
        ' run, and OnPropertyChanged fires for each value that differs from the new instance's
        ' defaults. For example, a source PeriodNo of 7 raises a PeriodNo notification. A source
        ' PeriodNo of 0 matches the default, the setter skips, and the copy still ends at 0.
        ' source must not be Nothing, because reading its first property would throw
        ' NullReferenceException.
        TransactionSummaryID = source.TransactionSummaryID
        EntityID = source.EntityID
        EntityTypeID = source.EntityTypeID
        OwnerEntityID = source.OwnerEntityID
        ' Only the string reference is copied. Strings are immutable, so neither instance can
        ' change the other through it.
        FiscalYear = source.FiscalYear
        StartDate = source.StartDate
        EndDate = source.EndDate
        PeriodNo = source.PeriodNo
        SalesItemCount = source.SalesItemCount
        Sales_Incl_GST_INCL = source.Sales_Incl_GST_INCL
        Sales_Excl_GST_INCL = source.Sales_Excl_GST_INCL
        GSTAmount = source.GSTAmount
        TransactionDate = source.TransactionDate
        Discount = source.Discount
        Compliment = source.Compliment
        Free = source.Free
        Waste = source.Waste
        Rounding = source.Rounding
        MonthName = source.MonthName
        POSTransactionID = source.POSTransactionID
        ClerkIDName = source.ClerkIDName
        RegisterNumber = source.RegisterNumber
        DateAdded = source.DateAdded
        PollPOSID = source.PollPOSID
        CustomerInformationID = source.CustomerInformationID
        RewardsSchemeID = source.RewardsSchemeID
        ProcessComplete = source.ProcessComplete
        ' When the source has no value, the setter's test finds no value on either side. The
        ' copy's field stays without a value and nothing is raised.
        ProcessCompleteDate = source.ProcessCompleteDate
        Sales_Incl_GST_EXCL = source.Sales_Incl_GST_EXCL
        Sales_Excl_GST_EXCL = source.Sales_Excl_GST_EXCL
        NoOfCovers = source.NoOfCovers
        ProcessLoyalty = source.ProcessLoyalty
        ProcessLoyaltyDate = source.ProcessLoyaltyDate
        OtherInfo1 = source.OtherInfo1
        CurrentDayNumber = source.CurrentDayNumber
        CurrentShiftNumber = source.CurrentShiftNumber
        OtherInfo2 = source.OtherInfo2
        OtherInfo3 = source.OtherInfo3
        InOutDel = source.InOutDel
        ServiceTime1 = source.ServiceTime1
        ServiceTime2 = source.ServiceTime2
        ServiceTime3 = source.ServiceTime3
        CountAsTransaction = source.CountAsTransaction
        TransactionCount = source.TransactionCount
        BusinessDay = source.BusinessDay
        RevenueCentreID = source.RevenueCentreID
        NonSales = source.NonSales
        TaxExempt = source.TaxExempt
        ClerkID = source.ClerkID
        AdjustmentReasonID = source.AdjustmentReasonID
        TransactionVersion = source.TransactionVersion
        NetSales = source.NetSales
        Tax = source.Tax
        GrossSales = source.GrossSales
        Transactions = source.Transactions
        Entity = source.Entity
        IsRefund = source.IsRefund
    End Sub
#End Region

#Region "Methods"

    ''' <summary>
    ''' Holds the dictionary Items builds, and Nothing means it must be rebuilt. Every property
    ''' setter except IsVoidTransaction's resets it. The constructors that write fields directly
    ''' leave it Nothing, so a built cache never outlives a change made through those setters.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlSerializer cannot handle Dictionary types, so without this attribute, serializing the
    ''' class to XML would fail on this property.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction, or after any setter has cleared it. For
            ' example: read Items, set Discount from 2 to 3, then read Items again. The second
            ' read finds _items Nothing, builds a new dictionary and returns Discount as 3. The
            ' first dictionary, if a caller kept it, still shows 2.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Values are boxed copies taken at build time, not live links to the fields. Each
                ' key is added once, since Dictionary.Add throws ArgumentException on a repeated
                ' key.
                _items.Add("TransactionSummaryID", _transactionSummaryID)
                _items.Add("EntityID", _entityID)
                _items.Add("EntityTypeID", _entityTypeID)
                _items.Add("OwnerEntityID", _ownerEntityID)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("PeriodNo", _periodNo)
                _items.Add("SalesItemCount", _salesItemCount)
                _items.Add("Sales_Incl_GST_INCL", _sales_Incl_GST_INCL)
                _items.Add("Sales_Excl_GST_INCL", _sales_Excl_GST_INCL)
                _items.Add("GSTAmount", _gSTAmount)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("Discount", _discount)
                _items.Add("Compliment", _compliment)
                _items.Add("Free", _free)
                _items.Add("Waste", _waste)
                _items.Add("Rounding", _rounding)
                _items.Add("MonthName", _monthName)
                _items.Add("POSTransactionID", _pOSTransactionID)
                _items.Add("ClerkIDName", _clerkIDName)
                _items.Add("RegisterNumber", _registerNumber)
                _items.Add("DateAdded", _dateAdded)
                _items.Add("PollPOSID", _pollPOSID)
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("RewardsSchemeID", _rewardsSchemeID)
                _items.Add("ProcessComplete", _processComplete)
                ' A Nullable without a value boxes to Nothing, so an absent date or ID appears as
                ' a Nothing entry. One with a value appears as a plain boxed Date, Byte, Integer
                ' or Short.
                _items.Add("ProcessCompleteDate", _processCompleteDate)
                _items.Add("Sales_Incl_GST_EXCL", _sales_Incl_GST_EXCL)
                _items.Add("Sales_Excl_GST_EXCL", _sales_Excl_GST_EXCL)
                _items.Add("NoOfCovers", _noOfCovers)
                _items.Add("ProcessLoyalty", _processLoyalty)
                _items.Add("ProcessLoyaltyDate", _processLoyaltyDate)
                _items.Add("OtherInfo1", _otherInfo1)
                _items.Add("CurrentDayNumber", _currentDayNumber)
                _items.Add("CurrentShiftNumber", _currentShiftNumber)
                _items.Add("OtherInfo2", _otherInfo2)
                _items.Add("OtherInfo3", _otherInfo3)
                _items.Add("InOutDel", _inOutDel)
                _items.Add("ServiceTime1", _serviceTime1)
                _items.Add("ServiceTime2", _serviceTime2)
                _items.Add("ServiceTime3", _serviceTime3)
                _items.Add("CountAsTransaction", _countAsTransaction)
                _items.Add("TransactionCount", _transactionCount)
                _items.Add("BusinessDay", _businessDay)
                _items.Add("RevenueCentreID", _revenueCentreID)
                _items.Add("NonSales", _nonSales)
                _items.Add("TaxExempt", _taxExempt)
                _items.Add("ClerkID", _clerkID)
                _items.Add("AdjustmentReasonID", _adjustmentReasonID)
                _items.Add("TransactionVersion", _transactionVersion)
                _items.Add("NetSales", _netSales)
                _items.Add("Tax", _tax)
                _items.Add("GrossSales", _grossSales)
                _items.Add("Transactions", _transactions)
                _items.Add("Entity", _entity)
                _items.Add("IsRefund", _isRefund)
            End If

            ' The cached dictionary itself is returned. An entry a caller adds, removes or edits
            ' stays visible to later Items reads until the next setter clears the cache, and it
            ' never flows back into the fields.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shared by all instances, and built once, on first access to Empty.
    ''' </summary>
    Private Shared _empty As TransactionSummary
    ''' <summary>
    ''' Gets an 'empty' instance of the <see cref="TransactionSummary" /> object. 
    ''' All properties are set to their minimum, empty or null equivalent values.
    ''' </summary>
    ''' <value>An 'empty' instance of the <see cref="TransactionSummary" /> object.</value>
    Public Shared ReadOnly Property Empty() As TransactionSummary
        Get
            If _empty Is Nothing Then
                ' Starts from the parameterless constructor and fills the instance through the
                ' setters, so OnPropertyChanged fires on it for each marker that differs from the
                ' CLR default.
                Dim emptyInstance As New TransactionSummary()
                With emptyInstance
                    ' The markers are the MinValue of each numeric type, String.Empty for text and
                    ' DATETIME_NULL for plain dates. Field for field, they match the dictionary
                    ' constructor's fallbacks.
                    .TransactionSummaryID = Long.MinValue
                    .EntityID = Long.MinValue
                    .EntityTypeID = Long.MinValue
                    .OwnerEntityID = Long.MinValue
                    .FiscalYear = String.Empty
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .PeriodNo = Integer.MinValue
                    .SalesItemCount = Double.MinValue
                    .Sales_Incl_GST_INCL = Decimal.MinValue
                    .Sales_Excl_GST_INCL = Decimal.MinValue
                    .GSTAmount = Decimal.MinValue
                    .TransactionDate = MxConstants.DATETIME_NULL
                    .Discount = Decimal.MinValue
                    .Compliment = Decimal.MinValue
                    .Free = Decimal.MinValue
                    .Waste = Decimal.MinValue
                    .Rounding = Double.MinValue
                    .MonthName = String.Empty
                    .POSTransactionID = Long.MinValue
                    .ClerkIDName = String.Empty
                    .RegisterNumber = Integer.MinValue
                    .DateAdded = MxConstants.DATETIME_NULL
                    .PollPOSID = Long.MinValue
                    .CustomerInformationID = Long.MinValue
                    .RewardsSchemeID = Long.MinValue
                    .ProcessComplete = Integer.MinValue
                    ' Assigning Nothing to a Nullable that already lacks a value meets neither
                    ' branch of the setter's test. This line changes nothing and raises nothing,
                    ' and the same holds for every nullable below.
                    .ProcessCompleteDate = Nothing
                    .Sales_Incl_GST_EXCL = Decimal.MinValue
                    .Sales_Excl_GST_EXCL = Decimal.MinValue
                    .NoOfCovers = Double.MinValue
                    .ProcessLoyalty = Integer.MinValue
                    .ProcessLoyaltyDate = Nothing
                    .OtherInfo1 = String.Empty
                    .CurrentDayNumber = Long.MinValue
                    .CurrentShiftNumber = Long.MinValue
                    .OtherInfo2 = String.Empty
                    .OtherInfo3 = String.Empty
                    .InOutDel = Integer.MinValue
                    .ServiceTime1 = Nothing
                    .ServiceTime2 = Nothing
                    .ServiceTime3 = Nothing
                    ' Nothing converts to 0 for this Byte, and to False for TaxExempt and IsRefund
                    ' below. Both equal a new instance's defaults, so those fields carry no
                    ' distinct empty marker.
                    .CountAsTransaction = Nothing
                    .TransactionCount = Short.MinValue
                    .BusinessDay = Nothing
                    .RevenueCentreID = Nothing
                    .NonSales = Decimal.MinValue
                    .TaxExempt = Nothing
                    .ClerkID = Nothing
                    .AdjustmentReasonID = Nothing
                    .TransactionVersion = Nothing
                    .NetSales = Decimal.MinValue
                    .Tax = Decimal.MinValue
                    .GrossSales = Decimal.MinValue
                    .Transactions = Integer.MinValue
                    .Entity = String.Empty
                    .IsRefund = Nothing
                End With
                ' _empty is set only after the With block finishes. If a setter threw partway,
                ' _empty would stay Nothing and the next access would start again from a fresh
                ' instance.
                _empty = emptyInstance
            End If

            ' Every call returns the same object. Its properties have public setters, so a change
            ' made through one caller's reference is seen by all later callers. New(Empty) gives
            ' an independent copy.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Gets the available properties for the <see cref="TransactionSummary" /> object.
    ''' </summary>
    ''' <returns>A <see cref="PropertyInfoCollection" /> of available properties.</returns>
    Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
        ' Builds a new collection on each call. The properties are listed by name through
        ' reflection, in the same order as the constructors, Items and Empty.
        Dim pInfo As New PropertyInfoCollection()
        Dim classType As Type = GetType(TransactionSummary)
        ' Type.GetProperty returns Nothing when no public property has the given name, so each
        ' string here must track the property it names.
        pInfo.Add(classType.GetProperty("TransactionSummaryID"))
        pInfo.Add(classType.GetProperty("EntityID"))
        pInfo.Add(classType.GetProperty("EntityTypeID"))
        pInfo.Add(classType.GetProperty("OwnerEntityID"))
        pInfo.Add(classType.GetProperty("FiscalYear"))
        pInfo.Add(classType.GetProperty("StartDate"))
        pInfo.Add(classType.GetProperty("EndDate"))
        pInfo.Add(classType.GetProperty("PeriodNo"))
        pInfo.Add(classType.GetProperty("SalesItemCount"))
        pInfo.Add(classType.GetProperty("Sales_Incl_GST_INCL"))
        pInfo.Add(classType.GetProperty("Sales_Excl_GST_INCL"))
        pInfo.Add(classType.GetProperty("GSTAmount"))
        pInfo.Add(classType.GetProperty("TransactionDate"))
        pInfo.Add(classType.GetProperty("Discount"))
        pInfo.Add(classType.GetProperty("Compliment"))
        pInfo.Add(classType.GetProperty("Free"))
        pInfo.Add(classType.GetProperty("Waste"))
        pInfo.Add(classType.GetProperty("Rounding"))
        pInfo.Add(classType.GetProperty("MonthName"))
        pInfo.Add(classType.GetProperty("POSTransactionID"))
        pInfo.Add(classType.GetProperty("ClerkIDName"))
        pInfo.Add(classType.GetProperty("RegisterNumber"))
        pInfo.Add(classType.GetProperty("DateAdded"))
        pInfo.Add(classType.GetProperty("PollPOSID"))
        pInfo.Add(classType.GetProperty("CustomerInformationID"))
        pInfo.Add(classType.GetProperty("RewardsSchemeID"))
        pInfo.Add(classType.GetProperty("ProcessComplete"))
        pInfo.Add(classType.GetProperty("ProcessCompleteDate"))
        pInfo.Add(classType.GetProperty("Sales_Incl_GST_EXCL"))
        pInfo.Add(classType.GetProperty("Sales_Excl_GST_EXCL"))
        pInfo.Add(classType.GetProperty("NoOfCovers"))
        pInfo.Add(classType.GetProperty("ProcessLoyalty"))
        pInfo.Add(classType.GetProperty("ProcessLoyaltyDate"))
        pInfo.Add(classType.GetProperty("OtherInfo1"))
        pInfo.Add(classType.GetProperty("CurrentDayNumber"))
        pInfo.Add(classType.GetProperty("CurrentShiftNumber"))
        pInfo.Add(classType.GetProperty("OtherInfo2"))
        pInfo.Add(classType.GetProperty("OtherInfo3"))
        pInfo.Add(classType.GetProperty("InOutDel"))
        pInfo.Add(classType.GetProperty("ServiceTime1"))
        pInfo.Add(classType.GetProperty("ServiceTime2"))
        pInfo.Add(classType.GetProperty("ServiceTime3"))
        pInfo.Add(classType.GetProperty("CountAsTransaction"))
        pInfo.Add(classType.GetProperty("TransactionCount"))
        pInfo.Add(classType.GetProperty("BusinessDay"))
        pInfo.Add(classType.GetProperty("RevenueCentreID"))
        pInfo.Add(classType.GetProperty("NonSales"))
        pInfo.Add(classType.GetProperty("TaxExempt"))
        pInfo.Add(classType.GetProperty("ClerkID"))
        pInfo.Add(classType.GetProperty("AdjustmentReasonID"))
        pInfo.Add(classType.GetProperty("TransactionVersion"))
        pInfo.Add(classType.GetProperty("NetSales"))
        pInfo.Add(classType.GetProperty("Tax"))
        pInfo.Add(classType.GetProperty("GrossSales"))
        pInfo.Add(classType.GetProperty("Transactions"))
        pInfo.Add(classType.GetProperty("Entity"))
        ' IsVoidTransaction is not listed, so anything working from this collection will not see
        ' it.
        pInfo.Add(classType.GetProperty("IsRefund"))
        Return pInfo
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, as a new collection on each call. The reader
    ''' constructor reads columns named exactly like these properties.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
