Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

Namespace DALSAVEX

    ''' <summary>
    ''' A single cashier audit export BusinessObject.
    ''' </summary>
    <Serializable()> Public Class CashierAuditExport
        Inherits EntityBase

#Region " Public Properties "

        ''' <summary>
        ''' Every property below follows one pattern: compare, store, drop the Items cache, then raise
        ''' OnPropertyChanged with the property name. A new property needs all four steps, plus
        ''' its entry in Items, in PropertyInformation and in the three loading constructors.
        ''' </summary>
        Private _storeNumber As String
        ''' <summary>
        ''' Each setter below repeats the guard used here in one of two forms: a reference form for
        ''' the String properties and a CObj form for the Date, Long, Decimal, Integer and Double
        ''' ones. Only the String form has Nothing as a reachable state, so only the strings can
        ''' move between Nothing and a real value.
        ''' </summary>
        Public Overridable Property StoreNumber() As String
            Get
                ' Reads the backing field directly rather than Items. It therefore shows the
                ' latest assignment even when some caller still holds an Items dictionary built
                ' before that assignment.
                Return _storeNumber
            End Get
            Set(ByVal value As String)
                ' This three-part test is a null-aware inequality. String.Equals here is ordinal
                ' and case-sensitive, so changing "ann" to "Ann" counts as a change. Going from
                ' Nothing to String.Empty counts as well, and so does going back.
                If _storeNumber Is Nothing AndAlso value IsNot Nothing OrElse ((value IsNot Nothing) AndAlso (Not _storeNumber.Equals(value))) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
                    ' Assignment happens only inside the If, so writing the value the field
                    ' already holds does nothing. With the field at "0042", setting "0042" again
                    ' leaves the field, the cache and every listener untouched, while setting "42"
                    ' replaces it and raises StoreNumber.
                    _storeNumber = value
                    ' Anything run from OnPropertyChanged that reads Items sees the new value,
                    ' because the cache is dropped before that call. The
                    ' name passed must equal the property name, which is also the key used in
                    ' Items.
                    ' Clearing the cache makes Items rebuild from the fields on its next read. A
                    ' setter that skipped this would leave Items reporting the old value.
                    _items = Nothing
                    OnPropertyChanged("StoreNumber")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Has no initializer, so a new instance holds Date.MinValue here until a loading
        ''' constructor, a setter or Empty writes something else.
        ''' </summary>
        Private _businessDate As Date
        ''' <summary>
        ''' A Date cannot be Nothing, so an unknown business date can only be shown by a sentinel
        ''' value. Code that tests for a blank date must allow for two of them: Date.MinValue from
        ''' the parameterless constructor, and MxConstants.DATETIME_NULL from the loading
        ''' constructors and Empty.
        ''' </summary>
        Public Overridable Property BusinessDate() As Date
            Get
                Return _businessDate
            End Get
            Set(ByVal value As Date)
                ' On a value type CObj always boxes to a non-null object, so the Nothing tests
                ' never hold and only the Not Equals part decides. Date.Equals compares ticks
                ' only, so a new value that differs only in its Kind raises no change and is not
                ' stored.
                If CObj(_businessDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _businessDate.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_businessDate) IsNot Nothing) Then
                    _businessDate = value
                    _items = Nothing
                    OnPropertyChanged("BusinessDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The default of zero matches the fallback both loading constructors pass for ManagerID.
        ''' </summary>
        Private _managerID As Long = 0
        ''' <summary>
        ''' ManagerID and CashierID are the only Long members. Every loading path and Empty fall
        ''' back to zero for this one, so an instance built from a source that lacks the name looks
        ''' the same as one whose ID really is zero.
        ''' </summary>
        Public Overridable Property ManagerID() As Long
            Get
                Return _managerID
            End Get
            Set(ByVal value As Long)
                ' Trace with the field at 0 and a value of 7. The boxed 0 is not Nothing, so the
                ' first pair fails. 0.Equals(7) is False, so the middle clause passes, 7 is
                ' stored, Items is cleared and ManagerID is raised. Assigning 7 again makes every
                ' clause false.
                If CObj(_managerID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _managerID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_managerID) IsNot Nothing) Then
                    _managerID = value
                    _items = Nothing
                    OnPropertyChanged("ManagerID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Starts as Nothing, since the string fields have no initializer. The reader constructor
        ''' keeps Nothing for a missing name, whereas the dictionary constructor and Empty both put
        ''' String.Empty here.
        ''' </summary>
        Private _managerFirstName As String
        Public Overridable Property ManagerFirstName() As String
            Get
                Return _managerFirstName
            End Get
            Set(ByVal value As String)
                ' VB binds AndAlso tighter than OrElse, so the unbracketed start groups as field
                ' Is Nothing AndAlso value IsNot Nothing. The middle clause calls Equals on the
                ' field only when that first pair failed and a value is present. In that case the
                ' field is present too, so Equals is never invoked on Nothing.
                If _managerFirstName Is Nothing AndAlso value IsNot Nothing OrElse ((value IsNot Nothing) AndAlso (Not _managerFirstName.Equals(value))) OrElse (value Is Nothing AndAlso _managerFirstName IsNot Nothing) Then
                    _managerFirstName = value
                    _items = Nothing
                    OnPropertyChanged("ManagerFirstName")
                End If
            End Set
        End Property

        Private _managerLastName As String
        Public Overridable Property ManagerLastName() As String
            Get
                Return _managerLastName
            End Get
            Set(ByVal value As String)
                ' Trace with the field at "abc" and a value of Nothing. The first pair fails, and
                ' the middle clause fails because the value is Nothing. The last clause passes, so
                ' the field is cleared and ManagerLastName is raised. Going back from Nothing to
                ' "abc" is caught by the first pair.
                If _managerLastName Is Nothing AndAlso value IsNot Nothing OrElse ((value IsNot Nothing) AndAlso (Not _managerLastName.Equals(value))) OrElse (value Is Nothing AndAlso _managerLastName IsNot Nothing) Then
                    _managerLastName = value
                    _items = Nothing
                    OnPropertyChanged("ManagerLastName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The default of zero matches the fallback both loading constructors pass for CashierID.
        ''' </summary>
        Private _cashierID As Long = 0
        ''' <summary>
        ''' CashierID mirrors ManagerID: the same Long type, the same zero default and the same
        ''' guard. Every monetary value in this class is Decimal and every count is Integer or
        ''' Double, so these two IDs are the only Long values a loader must supply.
        ''' </summary>
        Public Overridable Property CashierID() As Long
            Get
                Return _cashierID
            End Get
            Set(ByVal value As Long)
                If CObj(_cashierID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _cashierID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_cashierID) IsNot Nothing) Then
                    _cashierID = value
                    _items = Nothing
                    OnPropertyChanged("CashierID")
                End If
            End Set
        End Property

        Private _cashierFirstName As String
        Public Overridable Property CashierFirstName() As String
            Get
                Return _cashierFirstName
            End Get
            Set(ByVal value As String)
                ' Equals here compares characters exactly, and nothing in this class trims input.
                ' So "abc " with a trailing space counts as different from "abc" and is stored
                ' with the space.
                If _cashierFirstName Is Nothing AndAlso value IsNot Nothing OrElse ((value IsNot Nothing) AndAlso (Not _cashierFirstName.Equals(value))) OrElse (value Is Nothing AndAlso _cashierFirstName IsNot Nothing) Then
                    _cashierFirstName = value
                    _items = Nothing
                    OnPropertyChanged("CashierFirstName")
                End If
            End Set
        End Property

        Private _cashierLastName As String
        Public Overridable Property CashierLastName() As String
            Get
                Return _cashierLastName
            End Get
            Set(ByVal value As String)
                If _cashierLastName Is Nothing AndAlso value IsNot Nothing OrElse ((value IsNot Nothing) AndAlso (Not _cashierLastName.Equals(value))) OrElse (value Is Nothing AndAlso _cashierLastName IsNot Nothing) Then
                    _cashierLastName = value
                    _items = Nothing
                    OnPropertyChanged("CashierLastName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Like every Decimal property here, this starts at Decimal.Zero, the same value the
        ''' loading constructors pass as their default.
        ''' </summary>
        Private _cashCounted As Decimal = Decimal.Zero
        ''' <summary>
        ''' CashCounted is the first of the Decimal money values. Decimal holds these exactly, so a
        ''' caller adding 0.10 and 0.20 gets exactly 0.30 with no rounding error, unlike with the
        ''' Double counts further down.
        ''' </summary>
        Public Overridable Property CashCounted() As Decimal
            Get
                Return _cashCounted
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value, not scale. Replacing 12.50 with 12.5
                ' therefore raises nothing, and the stored value keeps its scale of 12.50.
                If CObj(_cashCounted) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _cashCounted.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_cashCounted) IsNot Nothing) Then
                    _cashCounted = value
                    _items = Nothing
                    OnPropertyChanged("CashCounted")
                End If
            End Set
        End Property

        Private _skims As Decimal = Decimal.Zero
        ''' <summary>
        ''' Skims, StartingCash, CreditCards, OtherTender, PaidOut, PaidIn, RegisterSales and
        ''' SalesTax are each stored on their own. Nothing in this class derives one from another or
        ''' checks that they balance, so any cash reconciliation is left to the code that reads
        ''' them.
        ''' </summary>
        Public Overridable Property Skims() As Decimal
            Get
                Return _skims
            End Get
            Set(ByVal value As Decimal)
                If CObj(_skims) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _skims.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_skims) IsNot Nothing) Then
                    _skims = value
                    _items = Nothing
                    OnPropertyChanged("Skims")
                End If
            End Set
        End Property

        Private _startingCash As Decimal = Decimal.Zero
        ''' <summary>
        ''' No setter in this class checks range or sign. A value such as -5.00 is stored and raised
        ''' like any other, so any limits must come from the caller.
        ''' </summary>
        Public Overridable Property StartingCash() As Decimal
            Get
                Return _startingCash
            End Get
            Set(ByVal value As Decimal)
                If CObj(_startingCash) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _startingCash.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_startingCash) IsNot Nothing) Then
                    _startingCash = value
                    _items = Nothing
                    OnPropertyChanged("StartingCash")
                End If
            End Set
        End Property

        Private _creditCards As Decimal = Decimal.Zero
        ''' <summary>
        ''' The class is public and has a parameterless constructor, so XmlSerializer writes this
        ''' and every other public read/write property under its own name. Items is kept out by its
        ''' XmlIgnore attribute.
        ''' </summary>
        Public Overridable Property CreditCards() As Decimal
            Get
                Return _creditCards
            End Get
            Set(ByVal value As Decimal)
                If CObj(_creditCards) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _creditCards.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_creditCards) IsNot Nothing) Then
                    _creditCards = value
                    _items = Nothing
                    OnPropertyChanged("CreditCards")
                End If
            End Set
        End Property

        Private _otherTender As Decimal = Decimal.Zero
        ''' <summary>
        ''' OtherTender is held apart from the three OtherTender breakdowns below it. The class
        ''' neither adds those three up nor requires OtherTender to equal their total, so the
        ''' figures can disagree.
        ''' </summary>
        Public Overridable Property OtherTender() As Decimal
            Get
                Return _otherTender
            End Get
            Set(ByVal value As Decimal)
                If CObj(_otherTender) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _otherTender.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_otherTender) IsNot Nothing) Then
                    _otherTender = value
                    _items = Nothing
                    OnPropertyChanged("OtherTender")
                End If
            End Set
        End Property

        Private _paidOut As Decimal = Decimal.Zero
        ''' <summary>
        ''' PaidOut and PaidIn are both plain Decimals with no sign rule. An amount paid out is not
        ''' negated anywhere in this class, and a negative value is stored as given.
        ''' </summary>
        Public Overridable Property PaidOut() As Decimal
            Get
                Return _paidOut
            End Get
            Set(ByVal value As Decimal)
                If CObj(_paidOut) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _paidOut.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_paidOut) IsNot Nothing) Then
                    _paidOut = value
                    _items = Nothing
                    OnPropertyChanged("PaidOut")
                End If
            End Set
        End Property

        Private _paidIn As Decimal = Decimal.Zero
        Public Overridable Property PaidIn() As Decimal
            Get
                Return _paidIn
            End Get
            Set(ByVal value As Decimal)
                If CObj(_paidIn) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _paidIn.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_paidIn) IsNot Nothing) Then
                    _paidIn = value
                    _items = Nothing
                    OnPropertyChanged("PaidIn")
                End If
            End Set
        End Property

        Private _registerSales As Decimal = Decimal.Zero
        ''' <summary>
        ''' RegisterSales and SalesTax are separate fields. No code in this class combines them, so
        ''' whether a sales figure includes tax is not settled here.
        ''' </summary>
        Public Overridable Property RegisterSales() As Decimal
            Get
                Return _registerSales
            End Get
            Set(ByVal value As Decimal)
                If CObj(_registerSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _registerSales.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_registerSales) IsNot Nothing) Then
                    _registerSales = value
                    _items = Nothing
                    OnPropertyChanged("RegisterSales")
                End If
            End Set
        End Property

        Private _salesTax As Decimal = Decimal.Zero
        Public Overridable Property SalesTax() As Decimal
            Get
                Return _salesTax
            End Get
            Set(ByVal value As Decimal)
                If CObj(_salesTax) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _salesTax.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesTax) IsNot Nothing) Then
                    _salesTax = value
                    _items = Nothing
                    OnPropertyChanged("SalesTax")
                End If
            End Set
        End Property

        Private _otherTenderGiftCard As Decimal = Decimal.Zero
        ''' <summary>
        ''' Its Items key, reader column, dictionary key and PropertyInformation lookup all spell
        ''' out OtherTenderGiftCard. The GiftCertificate sibling differs only in its suffix, so a
        ''' line copied from one to the other needs the whole name changed in every place.
        ''' </summary>
        Public Overridable Property OtherTenderGiftCard() As Decimal
            Get
                Return _otherTenderGiftCard
            End Get
            Set(ByVal value As Decimal)
                If CObj(_otherTenderGiftCard) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _otherTenderGiftCard.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_otherTenderGiftCard) IsNot Nothing) Then
                    _otherTenderGiftCard = value
                    _items = Nothing
                    OnPropertyChanged("OtherTenderGiftCard")
                End If
            End Set
        End Property

        Private _otherTenderGiftCertificate As Decimal = Decimal.Zero
        Public Overridable Property OtherTenderGiftCertificate() As Decimal
            Get
                Return _otherTenderGiftCertificate
            End Get
            Set(ByVal value As Decimal)
                If CObj(_otherTenderGiftCertificate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _otherTenderGiftCertificate.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_otherTenderGiftCertificate) IsNot Nothing) Then
                    _otherTenderGiftCertificate = value
                    _items = Nothing
                    OnPropertyChanged("OtherTenderGiftCertificate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The property name, its field, its Items key, its reader column and its
        ''' PropertyInformation entry must all spell OtherTenderLJSEBT identically.
        ''' </summary>
        Private _otherTenderLJSEBT As Decimal = Decimal.Zero
        Public Overridable Property OtherTenderLJSEBT() As Decimal
            Get
                Return _otherTenderLJSEBT
            End Get
            Set(ByVal value As Decimal)
                If CObj(_otherTenderLJSEBT) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _otherTenderLJSEBT.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_otherTenderLJSEBT) IsNot Nothing) Then
                    _otherTenderLJSEBT = value
                    _items = Nothing
                    OnPropertyChanged("OtherTenderLJSEBT")
                End If
            End Set
        End Property

        ''' <summary>
        ''' DriveThruCount, TakeOutCount and DineInCount are Integer, while the other counts are
        ''' Double. The generic type given to the reader and dictionary helpers must follow each
        ''' property's own type.
        ''' </summary>
        Private _driveThruCount As Integer = 0
        ''' <summary>
        ''' DriveThruCount begins the Count and Amount pairs: drive-thru, take-out and dine-in, then
        ''' cancelled, clerk voids after, clerk voids before, coupons, discounts, employee discount,
        ''' manager voids, promo and training mode. Each half of a pair has its own setter and is
        ''' never computed from the other.
        ''' </summary>
        Public Overridable Property DriveThruCount() As Integer
            Get
                Return _driveThruCount
            End Get
            Set(ByVal value As Integer)
                ' Trace with the field at 3 and a value of 3. The boxed values are never Nothing
                ' and 3.Equals(3) is True, so nothing runs. With a value of 4 the middle clause
                ' passes and DriveThruCount is raised once.
                If CObj(_driveThruCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _driveThruCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_driveThruCount) IsNot Nothing) Then
                    _driveThruCount = value
                    _items = Nothing
                    OnPropertyChanged("DriveThruCount")
                End If
            End Set
        End Property

        Private _driveThruAmount As Decimal = Decimal.Zero
        Public Overridable Property DriveThruAmount() As Decimal
            Get
                Return _driveThruAmount
            End Get
            Set(ByVal value As Decimal)
                If CObj(_driveThruAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _driveThruAmount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_driveThruAmount) IsNot Nothing) Then
                    _driveThruAmount = value
                    _items = Nothing
                    OnPropertyChanged("DriveThruAmount")
                End If
            End Set
        End Property

        Private _takeOutCount As Integer = 0
        ''' <summary>
        ''' Like DriveThruCount and DineInCount, this is Integer and cannot hold a fraction. A
        ''' similar figure in CancelledCount or CouponsCount can, because those are Double.
        ''' </summary>
        Public Overridable Property TakeOutCount() As Integer
            Get
                Return _takeOutCount
            End Get
            Set(ByVal value As Integer)
                If CObj(_takeOutCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _takeOutCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_takeOutCount) IsNot Nothing) Then
                    _takeOutCount = value
                    _items = Nothing
                    OnPropertyChanged("TakeOutCount")
                End If
            End Set
        End Property

        Private _takeOutAmount As Decimal = Decimal.Zero
        Public Overridable Property TakeOutAmount() As Decimal
            Get
                Return _takeOutAmount
            End Get
            Set(ByVal value As Decimal)
                If CObj(_takeOutAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _takeOutAmount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_takeOutAmount) IsNot Nothing) Then
                    _takeOutAmount = value
                    _items = Nothing
                    OnPropertyChanged("TakeOutAmount")
                End If
            End Set
        End Property

        Private _dineInCount As Integer = 0
        Public Overridable Property DineInCount() As Integer
            Get
                Return _dineInCount
            End Get
            Set(ByVal value As Integer)
                If CObj(_dineInCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _dineInCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_dineInCount) IsNot Nothing) Then
                    _dineInCount = value
                    _items = Nothing
                    OnPropertyChanged("DineInCount")
                End If
            End Set
        End Property

        Private _dineInAmount As Decimal = Decimal.Zero
        Public Overridable Property DineInAmount() As Decimal
            Get
                Return _dineInAmount
            End Get
            Set(ByVal value As Decimal)
                If CObj(_dineInAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _dineInAmount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_dineInAmount) IsNot Nothing) Then
                    _dineInAmount = value
                    _items = Nothing
                    OnPropertyChanged("DineInAmount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored as Double rather than Integer. A whole count such as 3 round-trips exactly, but
        ''' any arithmetic on it elsewhere follows floating-point rules.
        ''' </summary>
        Private _cancelledCount As Double = 0
        Public Overridable Property CancelledCount() As Double
            Get
                Return _cancelledCount
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Neither case
                ' triggers a notification or replaces the stored value.
                If CObj(_cancelledCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _cancelledCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_cancelledCount) IsNot Nothing) Then
                    _cancelledCount = value
                    _items = Nothing
                    OnPropertyChanged("CancelledCount")
                End If
            End Set
        End Property

        Private _cancelledAmount As Decimal = Decimal.Zero
        ''' <summary>
        ''' CancelledAmount is Decimal while its partner CancelledCount is Double. A per-item figure
        ''' such as amount divided by count mixes the two types, and in VB the result of mixing them
        ''' is a Double, so it carries Double precision.
        ''' </summary>
        Public Overridable Property CancelledAmount() As Decimal
            Get
                Return _cancelledAmount
            End Get
            Set(ByVal value As Decimal)
                If CObj(_cancelledAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _cancelledAmount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_cancelledAmount) IsNot Nothing) Then
                    _cancelledAmount = value
                    _items = Nothing
                    OnPropertyChanged("CancelledAmount")
                End If
            End Set
        End Property

        Private _clerkVoidsAfterCount As Double = 0
        ''' <summary>
        ''' ClerkVoidsAfterCount and ClerkVoidsBeforeCount, with their amounts, form two unrelated
        ''' pairs. No code here sums them or relates them to the ManagerVoids pair.
        ''' </summary>
        Public Overridable Property ClerkVoidsAfterCount() As Double
            Get
                Return _clerkVoidsAfterCount
            End Get
            Set(ByVal value As Double)
                If CObj(_clerkVoidsAfterCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _clerkVoidsAfterCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_clerkVoidsAfterCount) IsNot Nothing) Then
                    _clerkVoidsAfterCount = value
                    _items = Nothing
                    OnPropertyChanged("ClerkVoidsAfterCount")
                End If
            End Set
        End Property

        Private _clerkVoidsAfterAmount As Decimal = Decimal.Zero
        Public Overridable Property ClerkVoidsAfterAmount() As Decimal
            Get
                Return _clerkVoidsAfterAmount
            End Get
            Set(ByVal value As Decimal)
                If CObj(_clerkVoidsAfterAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _clerkVoidsAfterAmount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_clerkVoidsAfterAmount) IsNot Nothing) Then
                    _clerkVoidsAfterAmount = value
                    _items = Nothing
                    OnPropertyChanged("ClerkVoidsAfterAmount")
                End If
            End Set
        End Property

        Private _clerkVoidsBeforeCount As Double = 0
        Public Overridable Property ClerkVoidsBeforeCount() As Double
            Get
                Return _clerkVoidsBeforeCount
            End Get
            Set(ByVal value As Double)
                If CObj(_clerkVoidsBeforeCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _clerkVoidsBeforeCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_clerkVoidsBeforeCount) IsNot Nothing) Then
                    _clerkVoidsBeforeCount = value
                    _items = Nothing
                    OnPropertyChanged("ClerkVoidsBeforeCount")
                End If
            End Set
        End Property

        Private _clerkVoidsBeforeAmount As Decimal = Decimal.Zero
        Public Overridable Property ClerkVoidsBeforeAmount() As Decimal
            Get
                Return _clerkVoidsBeforeAmount
            End Get
            Set(ByVal value As Decimal)
                If CObj(_clerkVoidsBeforeAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _clerkVoidsBeforeAmount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_clerkVoidsBeforeAmount) IsNot Nothing) Then
                    _clerkVoidsBeforeAmount = value
                    _items = Nothing
                    OnPropertyChanged("ClerkVoidsBeforeAmount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Because the type is Double, a value such as 2.5 is accepted, stored and put into Items
        ''' as a boxed Double. Nothing rounds it to a whole number.
        ''' </summary>
        Private _couponsCount As Double = 0
        Public Overridable Property CouponsCount() As Double
            Get
                Return _couponsCount
            End Get
            Set(ByVal value As Double)
                If CObj(_couponsCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _couponsCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_couponsCount) IsNot Nothing) Then
                    _couponsCount = value
                    _items = Nothing
                    OnPropertyChanged("CouponsCount")
                End If
            End Set
        End Property

        Private _couponsAmount As Decimal = Decimal.Zero
        Public Overridable Property CouponsAmount() As Decimal
            Get
                Return _couponsAmount
            End Get
            Set(ByVal value As Decimal)
                If CObj(_couponsAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _couponsAmount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_couponsAmount) IsNot Nothing) Then
                    _couponsAmount = value
                    _items = Nothing
                    OnPropertyChanged("CouponsAmount")
                End If
            End Set
        End Property

        Private _discountsCount As Double = 0
        ''' <summary>
        ''' DiscountsCount and EmployeeDiscountCount, with their amounts, are stored separately.
        ''' This class does not say whether employee discounts are also counted in the general
        ''' discounts, and it never adds them together.
        ''' </summary>
        Public Overridable Property DiscountsCount() As Double
            Get
                Return _discountsCount
            End Get
            Set(ByVal value As Double)
                If CObj(_discountsCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _discountsCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_discountsCount) IsNot Nothing) Then
                    _discountsCount = value
                    _items = Nothing
                    OnPropertyChanged("DiscountsCount")
                End If
            End Set
        End Property

        Private _discountsAmount As Decimal = Decimal.Zero
        Public Overridable Property DiscountsAmount() As Decimal
            Get
                Return _discountsAmount
            End Get
            Set(ByVal value As Decimal)
                If CObj(_discountsAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _discountsAmount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_discountsAmount) IsNot Nothing) Then
                    _discountsAmount = value
                    _items = Nothing
                    OnPropertyChanged("DiscountsAmount")
                End If
            End Set
        End Property

        Private _employeeDiscountCount As Double = 0
        Public Overridable Property EmployeeDiscountCount() As Double
            Get
                Return _employeeDiscountCount
            End Get
            Set(ByVal value As Double)
                If CObj(_employeeDiscountCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _employeeDiscountCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_employeeDiscountCount) IsNot Nothing) Then
                    _employeeDiscountCount = value
                    _items = Nothing
                    OnPropertyChanged("EmployeeDiscountCount")
                End If
            End Set
        End Property

        Private _employeeDiscountAmount As Decimal = Decimal.Zero
        Public Overridable Property EmployeeDiscountAmount() As Decimal
            Get
                Return _employeeDiscountAmount
            End Get
            Set(ByVal value As Decimal)
                If CObj(_employeeDiscountAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _employeeDiscountAmount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_employeeDiscountAmount) IsNot Nothing) Then
                    _employeeDiscountAmount = value
                    _items = Nothing
                    OnPropertyChanged("EmployeeDiscountAmount")
                End If
            End Set
        End Property

        Private _managerVoidsCount As Double = 0
        Public Overridable Property ManagerVoidsCount() As Double
            Get
                Return _managerVoidsCount
            End Get
            Set(ByVal value As Double)
                If CObj(_managerVoidsCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _managerVoidsCount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_managerVoidsCount) IsNot Nothing) Then
                    _managerVoidsCount = value
                    _items = Nothing
                    OnPropertyChanged("ManagerVoidsCount")
                End If
            End Set
        End Property

        Private _managerVoidsAmount As Decimal = Decimal.Zero
        Public Overridable Property ManagerVoidsAmount() As Decimal
            Get
                Return _managerVoidsAmount
            End Get
            Set(ByVal value As Decimal)
                If CObj(_managerVoidsAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _managerVoidsAmount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_managerVoidsAmount) IsNot Nothing) Then
                    _managerVoidsAmount = value
                    _items = Nothing
                    OnPropertyChanged("ManagerVoidsAmount")
                End If
            End Set
        End Property

        Private _promoCounts As Double = 0
        ''' <summary>
        ''' The plural spelling is part of the contract. The Items key, the reader column, the
        ''' dictionary key and the PropertyInformation lookup all say PromoCounts, so a source that
        ''' names it PromoCount would match none of them.
        ''' </summary>
        Public Overridable Property PromoCounts() As Double
            Get
                Return _promoCounts
            End Get
            Set(ByVal value As Double)
                If CObj(_promoCounts) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _promoCounts.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_promoCounts) IsNot Nothing) Then
                    _promoCounts = value
                    _items = Nothing
                    OnPropertyChanged("PromoCounts")
                End If
            End Set
        End Property

        Private _promoAmounts As Decimal = Decimal.Zero
        Public Overridable Property PromoAmounts() As Decimal
            Get
                Return _promoAmounts
            End Get
            Set(ByVal value As Decimal)
                If CObj(_promoAmounts) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _promoAmounts.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_promoAmounts) IsNot Nothing) Then
                    _promoAmounts = value
                    _items = Nothing
                    OnPropertyChanged("PromoAmounts")
                End If
            End Set
        End Property

        Private _trainingModeCounts As Double = 0
        ''' <summary>
        ''' TrainingModeCounts is plural while its partner TrainingModeAmount is singular. Each
        ''' spelling must be kept as it is in every list that names them.
        ''' </summary>
        Public Overridable Property TrainingModeCounts() As Double
            Get
                Return _trainingModeCounts
            End Get
            Set(ByVal value As Double)
                If CObj(_trainingModeCounts) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _trainingModeCounts.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_trainingModeCounts) IsNot Nothing) Then
                    _trainingModeCounts = value
                    _items = Nothing
                    OnPropertyChanged("TrainingModeCounts")
                End If
            End Set
        End Property

        Private _trainingModeAmount As Decimal = Decimal.Zero
        ''' <summary>
        ''' TrainingModeAmount is the last property. A property added after it must also be appended
        ''' at the end of Items, the constructors, Empty and PropertyInformation so that the lists
        ''' stay in step.
        ''' </summary>
        Public Overridable Property TrainingModeAmount() As Decimal
            Get
                Return _trainingModeAmount
            End Get
            Set(ByVal value As Decimal)
                If CObj(_trainingModeAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _trainingModeAmount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_trainingModeAmount) IsNot Nothing) Then
                    _trainingModeAmount = value
                    _items = Nothing
                    OnPropertyChanged("TrainingModeAmount")
                End If
            End Set
        End Property

#End Region

        ''' <summary>
        ''' XmlSerializer requires a public parameterless constructor. This one leaves the strings
        ''' as Nothing, the date at the default Date value and all numbers at zero, and it raises no
        ''' notifications.
        ''' </summary>
        Public Sub New()
        End Sub

#Region " Constructors "

        ''' <summary>
        ''' Assigns fields directly, so no OnPropertyChanged is raised and _items stays Nothing
        ''' until Items is first read. The parameters follow property declaration order.
        ''' Neighbouring parameters of the same type, such as the long run of Decimals, can be
        ''' swapped by a caller without any compile error.
        ''' </summary>
        Public Sub New(ByVal storeNumber As String, ByVal businessDate As Date, ByVal managerID As Long, ByVal managerFirstName As String, ByVal managerLastName As String, ByVal cashierID As Long, ByVal cashierFirstName As String, ByVal cashierLastName As String, ByVal cashCounted As Decimal, ByVal skims As Decimal, ByVal startingCash As Decimal, ByVal creditCards As Decimal, ByVal otherTender As Decimal, ByVal paidOut As Decimal, ByVal paidIn As Decimal, ByVal registerSales As Decimal, ByVal salesTax As Decimal, ByVal otherTenderGiftCard As Decimal, ByVal otherTenderGiftCertificate As Decimal, ByVal otherTenderLJSEBT As Decimal, ByVal driveThruCount As Integer, ByVal driveThruAmount As Decimal, ByVal takeOutCount As Integer, ByVal takeOutAmount As Decimal, ByVal dineInCount As Integer, ByVal dineInAmount As Decimal, ByVal cancelledCount As Double, ByVal cancelledAmount As Decimal, ByVal clerkVoidsAfterCount As Double, ByVal clerkVoidsAfterAmount As Decimal, ByVal clerkVoidsBeforeCount As Double, ByVal clerkVoidsBeforeAmount As Decimal, ByVal couponsCount As Double, ByVal couponsAmount As Decimal, ByVal discountsCount As Double, ByVal discountsAmount As Decimal, ByVal employeeDiscountCount As Double, ByVal employeeDiscountAmount As Decimal, ByVal managerVoidsCount As Double, ByVal managerVoidsAmount As Decimal, ByVal promoCounts As Double, ByVal promoAmounts As Decimal, ByVal trainingModeCounts As Double, ByVal trainingModeAmount As Decimal)
            ' No defaults are substituted on this path: each value is stored exactly as passed. A
            ' caller that passes Nothing for a name gets Nothing back from its getter, whereas the
            ' dictionary constructor would have put String.Empty for a missing name.
            _storeNumber = storeNumber
            ' The date is kept exactly as passed, Kind included. Unlike the loading constructors,
            ' this constructor never puts MxConstants.DATETIME_NULL in its place.
            _businessDate = businessDate
            _managerID = managerID
            _managerFirstName = managerFirstName
            _managerLastName = managerLastName
            _cashierID = cashierID
            _cashierFirstName = cashierFirstName
            _cashierLastName = cashierLastName
            _cashCounted = cashCounted
            _skims = skims
            _startingCash = startingCash
            _creditCards = creditCards
            _otherTender = otherTender
            _paidOut = paidOut
            _paidIn = paidIn
            _registerSales = registerSales
            _salesTax = salesTax
            _otherTenderGiftCard = otherTenderGiftCard
            _otherTenderGiftCertificate = otherTenderGiftCertificate
            _otherTenderLJSEBT = otherTenderLJSEBT
            _driveThruCount = driveThruCount
            _driveThruAmount = driveThruAmount
            _takeOutCount = takeOutCount
            _takeOutAmount = takeOutAmount
            _dineInCount = dineInCount
            _dineInAmount = dineInAmount
            _cancelledCount = cancelledCount
            _cancelledAmount = cancelledAmount
            _clerkVoidsAfterCount = clerkVoidsAfterCount
            _clerkVoidsAfterAmount = clerkVoidsAfterAmount
            _clerkVoidsBeforeCount = clerkVoidsBeforeCount
            _clerkVoidsBeforeAmount = clerkVoidsBeforeAmount
            _couponsCount = couponsCount
            _couponsAmount = couponsAmount
            _discountsCount = discountsCount
            _discountsAmount = discountsAmount
            _employeeDiscountCount = employeeDiscountCount
            _employeeDiscountAmount = employeeDiscountAmount
            _managerVoidsCount = managerVoidsCount
            _managerVoidsAmount = managerVoidsAmount
            _promoCounts = promoCounts
            _promoAmounts = promoAmounts
            _trainingModeCounts = trainingModeCounts
            ' The last assignment leaves _items at Nothing. The first read of Items after
            ' construction therefore builds the dictionary from the values just set.
            _trainingModeAmount = trainingModeAmount
        End Sub

        ''' <summary>
        ''' Closes the reader after loading one row. Use the two-argument overload to keep reading
        ''' further rows.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            ' In VB a call to Me.New must be the first statement of a constructor, which is why it
            ' stands alone here. All the loading work happens in the two-argument overload.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Loads only the row the reader is currently positioned on, so the caller must already
        ''' have called Read. Fields are assigned directly, so no notifications are raised.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' String columns pass Nothing as the default here, while the dictionary constructor
            ' passes String.Empty. The two loading paths can therefore yield different values for
            ' the same absent name.
            _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
            ' BusinessDate uses MxConstants.DATETIME_NULL as its default, the same value Empty
            ' assigns, rather than the default Date value the parameterless constructor leaves.
            _businessDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "BusinessDate", MxConstants.DATETIME_NULL)
            ' The fallback passed here is 0, the same as the field's own initializer. The ID
            ' therefore ends up as 0 both on a new instance and on one loaded through this path
            ' without a usable ManagerID.
            _managerID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ManagerID", 0)
            _managerFirstName = DataHelper.TryGetValueFromReader(Of String)(reader, "ManagerFirstName", Nothing)
            _managerLastName = DataHelper.TryGetValueFromReader(Of String)(reader, "ManagerLastName", Nothing)
            _cashierID = DataHelper.TryGetValueFromReader(Of Long)(reader, "CashierID", 0)
            _cashierFirstName = DataHelper.TryGetValueFromReader(Of String)(reader, "CashierFirstName", Nothing)
            _cashierLastName = DataHelper.TryGetValueFromReader(Of String)(reader, "CashierLastName", Nothing)
            ' Money columns are requested Of Decimal with Decimal.Zero as the fallback, and every
            ' Amount column below uses the same pair.
            _cashCounted = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CashCounted", Decimal.Zero)
            _skims = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Skims", Decimal.Zero)
            _startingCash = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "StartingCash", Decimal.Zero)
            _creditCards = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CreditCards", Decimal.Zero)
            _otherTender = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "OtherTender", Decimal.Zero)
            _paidOut = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PaidOut", Decimal.Zero)
            _paidIn = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PaidIn", Decimal.Zero)
            _registerSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "RegisterSales", Decimal.Zero)
            _salesTax = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesTax", Decimal.Zero)
            _otherTenderGiftCard = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "OtherTenderGiftCard", Decimal.Zero)
            _otherTenderGiftCertificate = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "OtherTenderGiftCertificate", Decimal.Zero)
            _otherTenderLJSEBT = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "OtherTenderLJSEBT", Decimal.Zero)
            ' The three counts backed by Integer properties are requested Of Integer, matching
            ' their fields. Requesting Of Double here would need a narrowing conversion on the
            ' assignment.
            _driveThruCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "DriveThruCount", 0)
            _driveThruAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "DriveThruAmount", Decimal.Zero)
            _takeOutCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TakeOutCount", 0)
            _takeOutAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TakeOutAmount", Decimal.Zero)
            _dineInCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "DineInCount", 0)
            _dineInAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "DineInAmount", Decimal.Zero)
            ' The Double counts are requested as Double. The value is handed to the helper as 0,
            ' an Integer literal, which widens to Double.
            _cancelledCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "CancelledCount", 0)
            _cancelledAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CancelledAmount", Decimal.Zero)
            _clerkVoidsAfterCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "ClerkVoidsAfterCount", 0)
            _clerkVoidsAfterAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ClerkVoidsAfterAmount", Decimal.Zero)
            _clerkVoidsBeforeCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "ClerkVoidsBeforeCount", 0)
            _clerkVoidsBeforeAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ClerkVoidsBeforeAmount", Decimal.Zero)
            _couponsCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "CouponsCount", 0)
            _couponsAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CouponsAmount", Decimal.Zero)
            _discountsCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "DiscountsCount", 0)
            _discountsAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "DiscountsAmount", Decimal.Zero)
            _employeeDiscountCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "EmployeeDiscountCount", 0)
            _employeeDiscountAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "EmployeeDiscountAmount", Decimal.Zero)
            _managerVoidsCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "ManagerVoidsCount", 0)
            _managerVoidsAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ManagerVoidsAmount", Decimal.Zero)
            _promoCounts = DataHelper.TryGetValueFromReader(Of Double)(reader, "PromoCounts", 0)
            _promoAmounts = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PromoAmounts", Decimal.Zero)
            _trainingModeCounts = DataHelper.TryGetValueFromReader(Of Double)(reader, "TrainingModeCounts", 0)
            _trainingModeAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TrainingModeAmount", Decimal.Zero)

            ' The reader is closed only when asked. When closeAfterRead is False, the caller keeps
            ' ownership and must close the reader itself.
            If (closeAfterRead) Then
                ' Close runs only after every column has been taken, because each read above uses
                ' the current row. Moving it earlier would leave the remaining reads working
                ' against a closed reader.
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' The keys must match exactly as written here; whether a key is matched case-insensitively
        ''' depends on the dictionary passed in.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Keys are looked up by property name, the same names Items produces. A dictionary
            ' taken from Items of another instance therefore carries every field across.
            _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
            ' BusinessDate defaults to MxConstants.DATETIME_NULL, matching the reader constructor
            ' and Empty.
            _businessDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "BusinessDate", MxConstants.DATETIME_NULL)
            ' ManagerID uses the same fallback of 0 as the reader path. Between the two loading
            ' constructors, only the string fallbacks differ.
            _managerID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ManagerID", 0)
            _managerFirstName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ManagerFirstName", String.Empty)
            _managerLastName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ManagerLastName", String.Empty)
            _cashierID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CashierID", 0)
            _cashierFirstName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CashierFirstName", String.Empty)
            _cashierLastName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CashierLastName", String.Empty)
            _cashCounted = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashCounted", Decimal.Zero)
            _skims = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Skims", Decimal.Zero)
            _startingCash = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StartingCash", Decimal.Zero)
            _creditCards = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CreditCards", Decimal.Zero)
            _otherTender = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "OtherTender", Decimal.Zero)
            _paidOut = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PaidOut", Decimal.Zero)
            _paidIn = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PaidIn", Decimal.Zero)
            _registerSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "RegisterSales", Decimal.Zero)
            _salesTax = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesTax", Decimal.Zero)
            _otherTenderGiftCard = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "OtherTenderGiftCard", Decimal.Zero)
            _otherTenderGiftCertificate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "OtherTenderGiftCertificate", Decimal.Zero)
            _otherTenderLJSEBT = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "OtherTenderLJSEBT", Decimal.Zero)
            ' A dictionary built from Items holds this count as a boxed Integer. Requesting it Of
            ' Integer matches what Items stores, so a round trip keeps the type.
            _driveThruCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DriveThruCount", 0)
            _driveThruAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DriveThruAmount", Decimal.Zero)
            _takeOutCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TakeOutCount", 0)
            _takeOutAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TakeOutAmount", Decimal.Zero)
            _dineInCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DineInCount", 0)
            _dineInAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DineInAmount", Decimal.Zero)
            ' Items stores CancelledCount as a boxed Double and it is requested here Of Double, so
            ' a round trip through Items keeps the same type.
            _cancelledCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CancelledCount", 0)
            _cancelledAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CancelledAmount", Decimal.Zero)
            _clerkVoidsAfterCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ClerkVoidsAfterCount", 0)
            _clerkVoidsAfterAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ClerkVoidsAfterAmount", Decimal.Zero)
            _clerkVoidsBeforeCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ClerkVoidsBeforeCount", 0)
            _clerkVoidsBeforeAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ClerkVoidsBeforeAmount", Decimal.Zero)
            _couponsCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CouponsCount", 0)
            _couponsAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CouponsAmount", Decimal.Zero)
            _discountsCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "DiscountsCount", 0)
            _discountsAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DiscountsAmount", Decimal.Zero)
            _employeeDiscountCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "EmployeeDiscountCount", 0)
            _employeeDiscountAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "EmployeeDiscountAmount", Decimal.Zero)
            _managerVoidsCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ManagerVoidsCount", 0)
            _managerVoidsAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ManagerVoidsAmount", Decimal.Zero)
            _promoCounts = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PromoCounts", 0)
            _promoAmounts = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PromoAmounts", Decimal.Zero)
            _trainingModeCounts = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TrainingModeCounts", 0)
            ' After this last lookup no field refers to the dictionary. Later changes to that
            ' dictionary do not reach this instance.
            _trainingModeAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TrainingModeAmount", Decimal.Zero)
        End Sub

#End Region

#Region " Implementation of Items from IMxContract "

        ''' <summary>
        ''' Cached name-to-value view of the fields. It stays Nothing until first read and is reset
        ''' by every setter that changes a value.
        ''' </summary>
        Private _items As Generic.Dictionary(Of String, Object)
        ''' <summary>
        ''' Excluded from XML serialization, since it only mirrors the serialized properties and is
        ''' rebuilt on demand.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built lazily. The keys equal the property names, in declaration order.
                ' Dictionary.Add throws ArgumentException on a duplicate key, so each name may
                ' appear only once.
                If _items Is Nothing Then
                    ' Uses the default capacity and the default case-sensitive string comparer. A
                    ' lookup such as Items("storenumber") therefore fails where
                    ' Items("StoreNumber") succeeds.
                    _items = New Generic.Dictionary(Of String, Object)
                    ' Values are taken from the fields at build time, and value types are boxed as
                    ' copies. Editing this dictionary never writes back to the fields.
                    _items.Add("StoreNumber", _storeNumber)
                    ' The Date is boxed at this moment. A later change to BusinessDate does not
                    ' alter this entry; it clears the whole cache instead.
                    _items.Add("BusinessDate", _businessDate)
                    _items.Add("ManagerID", _managerID)
                    _items.Add("ManagerFirstName", _managerFirstName)
                    _items.Add("ManagerLastName", _managerLastName)
                    _items.Add("CashierID", _cashierID)
                    _items.Add("CashierFirstName", _cashierFirstName)
                    _items.Add("CashierLastName", _cashierLastName)
                    _items.Add("CashCounted", _cashCounted)
                    _items.Add("Skims", _skims)
                    _items.Add("StartingCash", _startingCash)
                    _items.Add("CreditCards", _creditCards)
                    _items.Add("OtherTender", _otherTender)
                    _items.Add("PaidOut", _paidOut)
                    _items.Add("PaidIn", _paidIn)
                    _items.Add("RegisterSales", _registerSales)
                    _items.Add("SalesTax", _salesTax)
                    _items.Add("OtherTenderGiftCard", _otherTenderGiftCard)
                    _items.Add("OtherTenderGiftCertificate", _otherTenderGiftCertificate)
                    _items.Add("OtherTenderLJSEBT", _otherTenderLJSEBT)
                    _items.Add("DriveThruCount", _driveThruCount)
                    _items.Add("DriveThruAmount", _driveThruAmount)
                    _items.Add("TakeOutCount", _takeOutCount)
                    _items.Add("TakeOutAmount", _takeOutAmount)
                    _items.Add("DineInCount", _dineInCount)
                    _items.Add("DineInAmount", _dineInAmount)
                    _items.Add("CancelledCount", _cancelledCount)
                    _items.Add("CancelledAmount", _cancelledAmount)
                    _items.Add("ClerkVoidsAfterCount", _clerkVoidsAfterCount)
                    _items.Add("ClerkVoidsAfterAmount", _clerkVoidsAfterAmount)
                    _items.Add("ClerkVoidsBeforeCount", _clerkVoidsBeforeCount)
                    _items.Add("ClerkVoidsBeforeAmount", _clerkVoidsBeforeAmount)
                    _items.Add("CouponsCount", _couponsCount)
                    _items.Add("CouponsAmount", _couponsAmount)
                    _items.Add("DiscountsCount", _discountsCount)
                    _items.Add("DiscountsAmount", _discountsAmount)
                    _items.Add("EmployeeDiscountCount", _employeeDiscountCount)
                    _items.Add("EmployeeDiscountAmount", _employeeDiscountAmount)
                    _items.Add("ManagerVoidsCount", _managerVoidsCount)
                    _items.Add("ManagerVoidsAmount", _managerVoidsAmount)
                    _items.Add("PromoCounts", _promoCounts)
                    _items.Add("PromoAmounts", _promoAmounts)
                    _items.Add("TrainingModeCounts", _trainingModeCounts)
                    ' After this line the dictionary holds 44 entries, one per property. That
                    ' matches the 44 assignments of the field-setting constructor and the 44
                    ' lookups in PropertyInformation, and a property added to one list but not the
                    ' others breaks the match.
                    _items.Add("TrainingModeAmount", _trainingModeAmount)
                End If

                ' Returns the same dictionary instance until a setter clears the cache. A caller
                ' holding an earlier reference keeps seeing the values from when it was built.
                Return _items
            End Get
        End Property

#End Region

#Region " Instance Properties "

        ''' <summary>
        ''' A single instance shared by every caller of Empty.
        ''' </summary>
        Private Shared _empty As CashierAuditExport
        ''' <summary>
        ''' Shared, so XmlSerializer does not write it and no instance carries a copy. Each call
        ''' returns the one cached instance rather than a fresh blank.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As CashierAuditExport
            Get
                ' Created on first read and reused afterwards. Because the instance is shared, a
                ' property changed through one reference is seen by every other holder of Empty.
                If _empty Is Nothing Then
                    ' Built through the parameterless constructor, so each string starts as
                    ' Nothing and each number at zero before the With block below overwrites them.
                    Dim emptyInstance As New CashierAuditExport()

                    ' These assignments go through the setters, so notifications fire only for
                    ' values that differ from the defaults. The strings go from Nothing to
                    ' String.Empty, and BusinessDate is notified whenever DATETIME_NULL differs
                    ' from the default Date. Assigning zero to a numeric property that is already
                    ' zero raises nothing.
                    With emptyInstance
                        ' Unlike the parameterless constructor, the strings of Empty are
                        ' String.Empty rather than Nothing.
                        .StoreNumber = String.Empty
                        .BusinessDate = MxConstants.DATETIME_NULL
                        ' The numeric assignments state Empty's values in one place. If a field
                        ' initializer were ever given a non-zero value, these lines would still
                        ' bring Empty back to zero through the setters.
                        .ManagerID = 0
                        .ManagerFirstName = String.Empty
                        .ManagerLastName = String.Empty
                        .CashierID = 0
                        .CashierFirstName = String.Empty
                        .CashierLastName = String.Empty
                        .CashCounted = Decimal.Zero
                        .Skims = Decimal.Zero
                        .StartingCash = Decimal.Zero
                        .CreditCards = Decimal.Zero
                        .OtherTender = Decimal.Zero
                        .PaidOut = Decimal.Zero
                        .PaidIn = Decimal.Zero
                        .RegisterSales = Decimal.Zero
                        .SalesTax = Decimal.Zero
                        .OtherTenderGiftCard = Decimal.Zero
                        .OtherTenderGiftCertificate = Decimal.Zero
                        .OtherTenderLJSEBT = Decimal.Zero
                        .DriveThruCount = 0
                        .DriveThruAmount = Decimal.Zero
                        .TakeOutCount = 0
                        .TakeOutAmount = Decimal.Zero
                        .DineInCount = 0
                        .DineInAmount = Decimal.Zero
                        .CancelledCount = 0
                        .CancelledAmount = Decimal.Zero
                        .ClerkVoidsAfterCount = 0
                        .ClerkVoidsAfterAmount = Decimal.Zero
                        .ClerkVoidsBeforeCount = 0
                        .ClerkVoidsBeforeAmount = Decimal.Zero
                        .CouponsCount = 0
                        .CouponsAmount = Decimal.Zero
                        .DiscountsCount = 0
                        .DiscountsAmount = Decimal.Zero
                        .EmployeeDiscountCount = 0
                        .EmployeeDiscountAmount = Decimal.Zero
                        .ManagerVoidsCount = 0
                        .ManagerVoidsAmount = Decimal.Zero
                        .PromoCounts = 0
                        .PromoAmounts = Decimal.Zero
                        .TrainingModeCounts = 0
                        .TrainingModeAmount = Decimal.Zero
                    End With
                    ' The shared field is set only after the With block finishes. A later read on
                    ' the same thread therefore never sees an instance with only some values
                    ' filled in.
                    _empty = emptyInstance
                End If

                ' Returns the shared object itself, not a copy. A caller that needs a blank
                ' instance it can edit should construct its own.
                Return _empty
            End Get
        End Property

#End Region

#Region " Property Information "

        ''' <summary>
        ''' Builds a new collection on each call, listing the properties in the same order as Items.
        ''' Type.GetProperty returns Nothing for a name it cannot find, so renaming a property
        ''' without renaming its string here adds Nothing to the collection.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' A new collection is created on each call, so a caller may add or remove entries
            ' without affecting any other caller.
            Dim propinfo As PropertyInfoCollection = New PropertyInfoCollection()
            ' The lookup is by public property name on this exact type. Properties added only in a
            ' derived class are not listed.
            Dim clasType As Type = GetType(CashierAuditExport)
            ' Entries follow the order of the Add calls in Items and the parameters of the
            ' field-setting constructor. Position n here therefore names the same property as the
            ' nth of those.
            propinfo.Add(clasType.GetProperty("StoreNumber"))
            propinfo.Add(clasType.GetProperty("BusinessDate"))
            propinfo.Add(clasType.GetProperty("ManagerID"))
            propinfo.Add(clasType.GetProperty("ManagerFirstName"))
            propinfo.Add(clasType.GetProperty("ManagerLastName"))
            propinfo.Add(clasType.GetProperty("CashierID"))
            propinfo.Add(clasType.GetProperty("CashierFirstName"))
            propinfo.Add(clasType.GetProperty("CashierLastName"))
            propinfo.Add(clasType.GetProperty("CashCounted"))
            propinfo.Add(clasType.GetProperty("Skims"))
            propinfo.Add(clasType.GetProperty("StartingCash"))
            propinfo.Add(clasType.GetProperty("CreditCards"))
            propinfo.Add(clasType.GetProperty("OtherTender"))
            propinfo.Add(clasType.GetProperty("PaidOut"))
            propinfo.Add(clasType.GetProperty("PaidIn"))
            propinfo.Add(clasType.GetProperty("RegisterSales"))
            propinfo.Add(clasType.GetProperty("SalesTax"))
            propinfo.Add(clasType.GetProperty("OtherTenderGiftCard"))
            propinfo.Add(clasType.GetProperty("OtherTenderGiftCertificate"))
            propinfo.Add(clasType.GetProperty("OtherTenderLJSEBT"))
            propinfo.Add(clasType.GetProperty("DriveThruCount"))
            propinfo.Add(clasType.GetProperty("DriveThruAmount"))
            propinfo.Add(clasType.GetProperty("TakeOutCount"))
            propinfo.Add(clasType.GetProperty("TakeOutAmount"))
            propinfo.Add(clasType.GetProperty("DineInCount"))
            propinfo.Add(clasType.GetProperty("DineInAmount"))
            propinfo.Add(clasType.GetProperty("CancelledCount"))
            propinfo.Add(clasType.GetProperty("CancelledAmount"))
            propinfo.Add(clasType.GetProperty("ClerkVoidsAfterCount"))
            propinfo.Add(clasType.GetProperty("ClerkVoidsAfterAmount"))
            propinfo.Add(clasType.GetProperty("ClerkVoidsBeforeCount"))
            propinfo.Add(clasType.GetProperty("ClerkVoidsBeforeAmount"))
            propinfo.Add(clasType.GetProperty("CouponsCount"))
            propinfo.Add(clasType.GetProperty("CouponsAmount"))
            propinfo.Add(clasType.GetProperty("DiscountsCount"))
            propinfo.Add(clasType.GetProperty("DiscountsAmount"))
            propinfo.Add(clasType.GetProperty("EmployeeDiscountCount"))
            propinfo.Add(clasType.GetProperty("EmployeeDiscountAmount"))
            propinfo.Add(clasType.GetProperty("ManagerVoidsCount"))
            propinfo.Add(clasType.GetProperty("ManagerVoidsAmount"))
            propinfo.Add(clasType.GetProperty("PromoCounts"))
            propinfo.Add(clasType.GetProperty("PromoAmounts"))
            propinfo.Add(clasType.GetProperty("TrainingModeCounts"))
            propinfo.Add(clasType.GetProperty("TrainingModeAmount"))
            ' The collection always holds 44 entries, because a name the type lacks still adds an
            ' entry. Counting the entries therefore cannot reveal a misspelt name.
            Return propinfo
        End Function

        ''' <summary>
        ''' The reader path uses the very same list, so reader column names are expected to equal
        ''' the property names used here and in the reader constructor.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Delegates, so it also builds a fresh collection on every call. Any change to
            ' PropertyInformation changes both lists together.
            Return PropertyInformation()
        End Function

#End Region

    End Class

End Namespace
