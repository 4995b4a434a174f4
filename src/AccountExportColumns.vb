Option Strict On
Option Explicit On

Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common

''' <summary>
''' The record holds one EntityID, six e-prefixed codes and 27 pairs of general-ledger account
''' name and number, all as Strings. Adding or removing a field means changing every list in
''' this class in the same order. Those lists are the backing field, the property, the full
''' constructor's parameters and body, the reader and dictionary constructors, the copy
''' constructor, Items, Empty and PropertyInformation. A field missing from one of them is
''' silently left at its default there. Serializable lets the whole object, including the cached
''' _items dictionary, take part in binary serialization.
''' </summary>
<Serializable()> _
Public Class AccountExportColumns
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Fields "
    ''' <summary>
    ''' DebuggerBrowsable Never hides the backing fields in debugger windows, so only the
    ''' properties show there. The attribute has no effect at run time.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _entityID As Long
    ''' <summary>
    ''' The six e-prefixed codes are plain Strings with no length, format or trimming rule anywhere
    ''' in this class. Whatever a constructor or setter is given is stored as it is, and the
    ''' properties and Items report it unchanged, so "NZ" and "nz" are two different codes here.
    ''' Each code starts as Nothing on an instance from the parameterless constructor and on Empty.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _eCompanyNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _eCountryCode As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _eBrandID As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _eCostCenter As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _eStateCode As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _eClassCode As String
    ''' <summary>
    ''' The ten account-name fields from here to _glDebtorClearingAccountName form one block, and
    ''' their ten numbers follow as a second block in the same account order. The full constructor
    ''' repeats this split layout. In its parameter list glSalesDefaultAccountName is the 8th
    ''' argument and glSalesDefaultAccountNumber is the 18th, ten places later.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glSalesDefaultAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glCashClearingAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glRoundingAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glDiscountAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glCardClearingAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glSalesVoucherAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glGSTAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glSalesCateringAccountName As String
    ''' <summary>
    ''' Visual Basic identifiers ignore case, so code that refers to this field or its property
    ''' compiles whatever casing is typed. The Items keys and the GetProperty strings are compared
    ''' case-sensitively. That is why the lower-case "r" here and the upper-case "R" in the matching
    ''' number field must each be copied exactly into those literals.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glUnredeemedVoucherAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glDebtorClearingAccountName As String
    ''' <summary>
    ''' The number block starts here and keeps the name block's account order, ending with
    ''' _glDebtorClearingAccountNumber. A new account in this split section needs its name at the
    ''' end of the name block and its number at the end of this block. The full constructor's
    ''' parameter list must then follow the same split.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glSalesDefaultAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glCashClearingAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glRoundingAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glDiscountAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glCardClearingAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glSalesVoucherAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glGSTAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glSalesCateringAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glUnRedeemedVoucherAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glDebtorClearingAccountNumber As String
    ''' <summary>
    ''' From here the layout changes. Each remaining account is stored as a name field followed at
    ''' once by its number field, seventeen pairs in all, ending with the bank-clearing pair. With
    ''' the ten split pairs above, that gives 60 string fields. Together with EntityID there are 61
    ''' fields, and every list in the class repeats them in this order.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glPettyCashClearingAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glPettyCashClearingAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glPettyCashGSTAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glPettyCashGSTAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glCompanyTransferAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glCompanyTransferAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glFranchiseeTransferTaxAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glFranchiseeTransferTaxAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glFranchiseeTransferDrAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glFranchiseeTransferDrAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glFranchiseeTransferCrAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glFranchiseeTransferCrAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glRegisterErrorsAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glRegisterErrorsAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glStockMovementAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glStockMovementAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glInventoryAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glInventoryAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glSalesGSTFreeAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glSalesGSTFreeAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glBankVarianceAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glBankVarianceAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glDiscountCreditAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glDiscountCreditAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glSpecialDepositsClearingAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glSpecialDepositsClearingAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glSpecialDepositsGSTAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glSpecialDepositsGSTAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glRebankDebitAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glRebankDebitAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glRebankCreditAccountName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glRebankCreditAccountNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glBankClearingAccountName As String
    ''' <summary>
    ''' Adding a field after this one still changes the full constructor's signature, so every
    ''' existing call to it stops compiling until the new argument is supplied. The reader,
    ''' dictionary and copy constructors keep compiling whether or not they are updated. Any of them
    ''' not extended simply leaves the new field at its default.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Private _glBankClearingAccountNumber As String
    ''' <summary>
    ''' _empty is shared by all instances. It is set only once, by the first read of Empty.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> Shared _empty As AccountExportColumns
    ''' <summary>
    ''' _items caches the Items dictionary. Every property setter resets it to Nothing when a
    ''' value actually changes, and Items rebuilds it on the next read.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

#Region " Properties "

    ''' <summary>
    ''' EntityID is a Long and never Nothing. A freshly built instance or Empty reports 0.
    ''' </summary>
    Public  Overridable Property EntityID() As Long
        Get
            ' The getter returns the field directly and never touches _items, so reading EntityID
            ' neither builds nor refreshes the Items snapshot. A fresh record and Empty both give
            ' 0 here, so 0 alone does not tell a default record apart from one loaded with an
            ' EntityID of 0.
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' For EntityID the change decision comes down to Long.Equals. Assigning the value
            ' already held raises no notification and keeps the cached Items.
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                ' Worked example with _entityID at 0 and value 42. The boxed Nothing tests on both
                ' sides never pass, so the middle clause decides: 0.Equals(42) is False, Not makes
                ' it True, and 42 is stored here. Setting 42 again gives 42.Equals(42), which is
                ' True, so nothing below runs.
                _entityID = value
                ' The cache is cleared before OnPropertyChanged runs, so any handler that reads
                ' Items during the notification gets a fresh snapshot. Keep this
                ' order in mind before moving the reset, because handlers may depend on either
                ' behaviour.
                _items = Nothing
                ' The argument is a plain string that the compiler does not check against the
                ' property name. Renaming EntityID without editing this literal would keep
                ' announcing the old name. The "EntityID" key in Items, the reader and dictionary
                ' lookups and the GetProperty string would each need the same edit.
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This and the following string setters all follow the same rule as eCompanyNumber.
    ''' Nothing and "" are treated as different values, and comparison is ordinal and
    ''' case-sensitive.
    ''' </summary>
    Public  Overridable Property eCompanyNumber() As String
        Get
            ' The getter hands back the stored reference. That is Nothing on a fresh instance, on
            ' Empty and after Nothing has been set. Callers that concatenate or compare the value
            ' must handle Nothing as well as the empty string, because the setter keeps the two
            ' apart.
            Return _eCompanyNumber
        End Get
        Set(ByVal value As String)
            ' The first clause must stay first. When the field is Nothing and the value is
            ' not, OrElse stops there, so _eCompanyNumber.Equals is never called on a Nothing
            ' field. The second clause runs only when the value is not Nothing. String.Equals
            ' is ordinal and case-sensitive, so "ab" replacing "AB" counts as a change. "4100
            ' " replacing "4100" also counts, because of the trailing space. An empty string
            ' replacing Nothing counts as a change as well. Setting the same text again does
            ' nothing: no notification is raised and the cache is kept.
            If (_eCompanyNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _eCompanyNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _eCompanyNumber IsNot Nothing) Then
                ' The field is written before the cache reset and the notification. A handler that
                ' reads eCompanyNumber inside OnPropertyChanged already sees the new value. If
                ' that handler reads Items, the rebuilt dictionary includes the new value as well.
                _eCompanyNumber = value
                ' Each real change throws away the whole cached dictionary rather than updating
                ' one entry. Setting five properties and then reading Items once builds the
                ' dictionary once. Reading Items after each of the five sets builds it five times,
                ' each time with all 61 entries.
                _items = Nothing
                ' If OnPropertyChanged throws, the new value is already stored and the cache
                ' already cleared. The exception therefore reaches the caller without rolling the
                ' property back to its old value.
                OnPropertyChanged("eCompanyNumber")
            End If
        End Set
    End Property

    Public  Overridable Property eCountryCode() As String
        Get
            Return _eCountryCode
        End Get
        Set(ByVal value As String)
            ' Trace with both sides Nothing. The first clause fails because value is Nothing. The
            ' second fails at its own value IsNot Nothing test, before Equals is reached. The
            ' third fails because the field is Nothing. Setting Nothing over Nothing therefore
            ' changes nothing and raises no notification.
            If (_eCountryCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _eCountryCode.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _eCountryCode IsNot Nothing) Then
                _eCountryCode = value
                _items = Nothing
                OnPropertyChanged("eCountryCode")
            End If
        End Set
    End Property

    Public  Overridable Property eBrandID() As String
        Get
            Return _eBrandID
        End Get
        Set(ByVal value As String)
            ' Trace with _eBrandID holding "B1" and value Nothing. The first clause fails because
            ' the field is not Nothing, and the second fails at value IsNot Nothing. The third
            ' clause matches, so the field becomes Nothing, the cache is cleared and eBrandID is
            ' announced.
            If (_eBrandID Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _eBrandID.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _eBrandID IsNot Nothing) Then
                _eBrandID = value
                _items = Nothing
                OnPropertyChanged("eBrandID")
            End If
        End Set
    End Property

    Public  Overridable Property eCostCenter() As String
        Get
            Return _eCostCenter
        End Get
        Set(ByVal value As String)
            ' Trace with both sides "". The first and third clauses fail because neither side is
            ' Nothing, and "".Equals("") is True, so the middle clause fails too. Setting an empty
            ' string again is therefore a no-op. Setting Nothing over "" is a change and is
            ' announced.
            If (_eCostCenter Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _eCostCenter.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _eCostCenter IsNot Nothing) Then
                _eCostCenter = value
                _items = Nothing
                OnPropertyChanged("eCostCenter")
            End If
        End Set
    End Property

    Public  Overridable Property eStateCode() As String
        Get
            Return _eStateCode
        End Get
        Set(ByVal value As String)
            ' Taken together, the three clauses are true exactly when the stored value and the new
            ' value differ. Nothing counts as equal only to Nothing, and two strings are compared
            ' ordinally. Every string setter in the class repeats this same test, so they all
            ' decide a change the same way.
            If (_eStateCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _eStateCode.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _eStateCode IsNot Nothing) Then
                _eStateCode = value
                _items = Nothing
                OnPropertyChanged("eStateCode")
            End If
        End Set
    End Property

    Public  Overridable Property eClassCode() As String
        Get
            Return _eClassCode
        End Get
        Set(ByVal value As String)
            ' Notifications go out one property at a time. Code that changes several codes
            ' together, such as eStateCode and then eClassCode, produces one notification per
            ' property that actually changed, in call order. A handler running between them sees
            ' the record with only some of the new values stored.
            If (_eClassCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _eClassCode.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _eClassCode IsNot Nothing) Then
                _eClassCode = value
                _items = Nothing
                OnPropertyChanged("eClassCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each account name and its number are separate properties. Setting one never changes the
    ''' other, so the caller keeps a pair consistent.
    ''' </summary>
    Public  Overridable Property glSalesDefaultAccountName() As String
        Get
            Return _glSalesDefaultAccountName
        End Get
        Set(ByVal value As String)
            ' Example: a record holds "4000" as glSalesDefaultAccountNumber, and its name is set
            ' to "Sales". Only glSalesDefaultAccountName is announced. Items then shows "Sales"
            ' beside "4000" until the number setter is also called with a new value.
            If (_glSalesDefaultAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glSalesDefaultAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glSalesDefaultAccountName IsNot Nothing) Then
                _glSalesDefaultAccountName = value
                _items = Nothing
                OnPropertyChanged("glSalesDefaultAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glCashClearingAccountName() As String
        Get
            Return _glCashClearingAccountName
        End Get
        Set(ByVal value As String)
            ' A call that passes the current value, such as rebinding an input that still shows
            ' the same text, is filtered out by the change test. Listeners are therefore told only
            ' about assignments that really altered the stored string, and the cached Items
            ' survives those repeated assignments.
            If (_glCashClearingAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glCashClearingAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glCashClearingAccountName IsNot Nothing) Then
                _glCashClearingAccountName = value
                _items = Nothing
                OnPropertyChanged("glCashClearingAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glRoundingAccountName() As String
        Get
            Return _glRoundingAccountName
        End Get
        Set(ByVal value As String)
            ' String.Equals here is the instance method on the stored value, so it compares
            ' character codes without any culture rules. "Rounding" and "Rounding " with a
            ' trailing space differ. A name with an accented letter stored in a different
            ' character sequence also differs, so each counts as a change.
            If (_glRoundingAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glRoundingAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glRoundingAccountName IsNot Nothing) Then
                _glRoundingAccountName = value
                _items = Nothing
                OnPropertyChanged("glRoundingAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glDiscountAccountName() As String
        Get
            Return _glDiscountAccountName
        End Get
        Set(ByVal value As String)
            ' glDiscountAccountName and glDiscountCreditAccountName are separate properties, each
            ' with its own field, key and notification name. The similar names do not link them,
            ' and setting one leaves the other as it was.
            If (_glDiscountAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glDiscountAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glDiscountAccountName IsNot Nothing) Then
                _glDiscountAccountName = value
                _items = Nothing
                OnPropertyChanged("glDiscountAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glCardClearingAccountName() As String
        Get
            Return _glCardClearingAccountName
        End Get
        Set(ByVal value As String)
            If (_glCardClearingAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glCardClearingAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glCardClearingAccountName IsNot Nothing) Then
                _glCardClearingAccountName = value
                _items = Nothing
                OnPropertyChanged("glCardClearingAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glSalesVoucherAccountName() As String
        Get
            Return _glSalesVoucherAccountName
        End Get
        Set(ByVal value As String)
            If (_glSalesVoucherAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glSalesVoucherAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glSalesVoucherAccountName IsNot Nothing) Then
                _glSalesVoucherAccountName = value
                _items = Nothing
                OnPropertyChanged("glSalesVoucherAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glGSTAccountName() As String
        Get
            Return _glGSTAccountName
        End Get
        Set(ByVal value As String)
            If (_glGSTAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glGSTAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glGSTAccountName IsNot Nothing) Then
                _glGSTAccountName = value
                _items = Nothing
                ' A handler that sets glGSTAccountName again from inside this notification
                ' re-enters the setter. With a different value, the nested call stores it, clears
                ' the cache and announces again before the outer call returns. With the same
                ' value, the nested call does nothing.
                OnPropertyChanged("glGSTAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glSalesCateringAccountName() As String
        Get
            Return _glSalesCateringAccountName
        End Get
        Set(ByVal value As String)
            If (_glSalesCateringAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glSalesCateringAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glSalesCateringAccountName IsNot Nothing) Then
                _glSalesCateringAccountName = value
                _items = Nothing
                OnPropertyChanged("glSalesCateringAccountName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name uses "Unredeemed" while the number property below uses "UnRedeemed". Column,
    ''' key and reflection lookups use each spelling exactly as written.
    ''' </summary>
    Public  Overridable Property glUnredeemedVoucherAccountName() As String
        Get
            Return _glUnredeemedVoucherAccountName
        End Get
        Set(ByVal value As String)
            ' The notification below uses the lower-case "r" spelling of this property. The
            ' matching number setter announces "glUnRedeemedVoucherAccountNumber" instead. A
            ' handler that switches on property names needs both spellings exactly as written.
            If (_glUnredeemedVoucherAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glUnredeemedVoucherAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glUnredeemedVoucherAccountName IsNot Nothing) Then
                _glUnredeemedVoucherAccountName = value
                _items = Nothing
                OnPropertyChanged("glUnredeemedVoucherAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glDebtorClearingAccountName() As String
        Get
            Return _glDebtorClearingAccountName
        End Get
        Set(ByVal value As String)
            If (_glDebtorClearingAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glDebtorClearingAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glDebtorClearingAccountName IsNot Nothing) Then
                _glDebtorClearingAccountName = value
                _items = Nothing
                OnPropertyChanged("glDebtorClearingAccountName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Account numbers are Strings, so leading zeros and any separators are kept exactly as
    ''' loaded. "0410" and "410" are different values and compare as a change.
    ''' </summary>
    Public  Overridable Property glSalesDefaultAccountNumber() As String
        Get
            Return _glSalesDefaultAccountNumber
        End Get
        Set(ByVal value As String)
            ' No setter in this class parses or validates an account number. A non-numeric value
            ' such as "n/a" is stored, compared and exported through Items exactly like a real
            ' account number.
            If (_glSalesDefaultAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glSalesDefaultAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glSalesDefaultAccountNumber IsNot Nothing) Then
                _glSalesDefaultAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glSalesDefaultAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glCashClearingAccountNumber() As String
        Get
            Return _glCashClearingAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glCashClearingAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glCashClearingAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glCashClearingAccountNumber IsNot Nothing) Then
                _glCashClearingAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glCashClearingAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glRoundingAccountNumber() As String
        Get
            Return _glRoundingAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glRoundingAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glRoundingAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glRoundingAccountNumber IsNot Nothing) Then
                _glRoundingAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glRoundingAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glDiscountAccountNumber() As String
        Get
            Return _glDiscountAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glDiscountAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glDiscountAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glDiscountAccountNumber IsNot Nothing) Then
                _glDiscountAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glDiscountAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glCardClearingAccountNumber() As String
        Get
            Return _glCardClearingAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glCardClearingAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glCardClearingAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glCardClearingAccountNumber IsNot Nothing) Then
                _glCardClearingAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glCardClearingAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glSalesVoucherAccountNumber() As String
        Get
            Return _glSalesVoucherAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glSalesVoucherAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glSalesVoucherAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glSalesVoucherAccountNumber IsNot Nothing) Then
                _glSalesVoucherAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glSalesVoucherAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glGSTAccountNumber() As String
        Get
            Return _glGSTAccountNumber
        End Get
        Set(ByVal value As String)
            ' The number is compared only with the stored number. Nothing checks that it belongs
            ' with glGSTAccountName, so a number taken from another account is accepted and
            ' announced like any other change.
            If (_glGSTAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glGSTAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glGSTAccountNumber IsNot Nothing) Then
                _glGSTAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glGSTAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glSalesCateringAccountNumber() As String
        Get
            Return _glSalesCateringAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glSalesCateringAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glSalesCateringAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glSalesCateringAccountNumber IsNot Nothing) Then
                _glSalesCateringAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glSalesCateringAccountNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This spelling must be matched exactly by the reader column, the dictionary key, the
    ''' Items key and the PropertyInformation string. Matching it in one place and not in the
    ''' others loses the value there.
    ''' </summary>
    Public  Overridable Property glUnRedeemedVoucherAccountNumber() As String
        Get
            Return _glUnRedeemedVoucherAccountNumber
        End Get
        Set(ByVal value As String)
            ' The literal passed to OnPropertyChanged below matches this property's upper-case
            ' "R". Changing only the casing of the property declaration would still compile,
            ' because Visual Basic ignores identifier case. The setter literal, the Items key, the
            ' reader and dictionary lookups and the GetProperty string would all keep the old
            ' spelling.
            If (_glUnRedeemedVoucherAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glUnRedeemedVoucherAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glUnRedeemedVoucherAccountNumber IsNot Nothing) Then
                _glUnRedeemedVoucherAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glUnRedeemedVoucherAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glDebtorClearingAccountNumber() As String
        Get
            Return _glDebtorClearingAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glDebtorClearingAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glDebtorClearingAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glDebtorClearingAccountNumber IsNot Nothing) Then
                _glDebtorClearingAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glDebtorClearingAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glPettyCashClearingAccountName() As String
        Get
            Return _glPettyCashClearingAccountName
        End Get
        Set(ByVal value As String)
            ' From here each account's name and number setters sit side by side, but they are
            ' still two separate setters, each with its own change test and notification. Example:
            ' setting the name to "Petty Cash" and then the number to "1050" over two Nothing
            ' values raises two notifications, the name first. An Items read after both shows both
            ' values.
            If (_glPettyCashClearingAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glPettyCashClearingAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glPettyCashClearingAccountName IsNot Nothing) Then
                _glPettyCashClearingAccountName = value
                _items = Nothing
                OnPropertyChanged("glPettyCashClearingAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glPettyCashClearingAccountNumber() As String
        Get
            Return _glPettyCashClearingAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glPettyCashClearingAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glPettyCashClearingAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glPettyCashClearingAccountNumber IsNot Nothing) Then
                _glPettyCashClearingAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glPettyCashClearingAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glPettyCashGSTAccountName() As String
        Get
            Return _glPettyCashGSTAccountName
        End Get
        Set(ByVal value As String)
            If (_glPettyCashGSTAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glPettyCashGSTAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glPettyCashGSTAccountName IsNot Nothing) Then
                _glPettyCashGSTAccountName = value
                _items = Nothing
                OnPropertyChanged("glPettyCashGSTAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glPettyCashGSTAccountNumber() As String
        Get
            Return _glPettyCashGSTAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glPettyCashGSTAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glPettyCashGSTAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glPettyCashGSTAccountNumber IsNot Nothing) Then
                _glPettyCashGSTAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glPettyCashGSTAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glCompanyTransferAccountName() As String
        Get
            Return _glCompanyTransferAccountName
        End Get
        Set(ByVal value As String)
            If (_glCompanyTransferAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glCompanyTransferAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glCompanyTransferAccountName IsNot Nothing) Then
                _glCompanyTransferAccountName = value
                _items = Nothing
                OnPropertyChanged("glCompanyTransferAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glCompanyTransferAccountNumber() As String
        Get
            Return _glCompanyTransferAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glCompanyTransferAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glCompanyTransferAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glCompanyTransferAccountNumber IsNot Nothing) Then
                _glCompanyTransferAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glCompanyTransferAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glFranchiseeTransferTaxAccountName() As String
        Get
            Return _glFranchiseeTransferTaxAccountName
        End Get
        Set(ByVal value As String)
            ' The three franchisee-transfer pairs (tax, debit and credit) are stored and compared
            ' independently. No code in this class checks that the debit and credit numbers
            ' differ, or that any of them has been set.
            If (_glFranchiseeTransferTaxAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glFranchiseeTransferTaxAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glFranchiseeTransferTaxAccountName IsNot Nothing) Then
                _glFranchiseeTransferTaxAccountName = value
                _items = Nothing
                OnPropertyChanged("glFranchiseeTransferTaxAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glFranchiseeTransferTaxAccountNumber() As String
        Get
            Return _glFranchiseeTransferTaxAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glFranchiseeTransferTaxAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glFranchiseeTransferTaxAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glFranchiseeTransferTaxAccountNumber IsNot Nothing) Then
                _glFranchiseeTransferTaxAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glFranchiseeTransferTaxAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glFranchiseeTransferDrAccountName() As String
        Get
            Return _glFranchiseeTransferDrAccountName
        End Get
        Set(ByVal value As String)
            ' Like every setter here, this one looks only at its own field. Setting the debit
            ' account to the same name or number as the credit account is accepted without any
            ' cross-check.
            If (_glFranchiseeTransferDrAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glFranchiseeTransferDrAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glFranchiseeTransferDrAccountName IsNot Nothing) Then
                _glFranchiseeTransferDrAccountName = value
                _items = Nothing
                OnPropertyChanged("glFranchiseeTransferDrAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glFranchiseeTransferDrAccountNumber() As String
        Get
            Return _glFranchiseeTransferDrAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glFranchiseeTransferDrAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glFranchiseeTransferDrAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glFranchiseeTransferDrAccountNumber IsNot Nothing) Then
                _glFranchiseeTransferDrAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glFranchiseeTransferDrAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glFranchiseeTransferCrAccountName() As String
        Get
            Return _glFranchiseeTransferCrAccountName
        End Get
        Set(ByVal value As String)
            If (_glFranchiseeTransferCrAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glFranchiseeTransferCrAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glFranchiseeTransferCrAccountName IsNot Nothing) Then
                _glFranchiseeTransferCrAccountName = value
                _items = Nothing
                OnPropertyChanged("glFranchiseeTransferCrAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glFranchiseeTransferCrAccountNumber() As String
        Get
            Return _glFranchiseeTransferCrAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glFranchiseeTransferCrAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glFranchiseeTransferCrAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glFranchiseeTransferCrAccountNumber IsNot Nothing) Then
                _glFranchiseeTransferCrAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glFranchiseeTransferCrAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glRegisterErrorsAccountName() As String
        Get
            Return _glRegisterErrorsAccountName
        End Get
        Set(ByVal value As String)
            If (_glRegisterErrorsAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glRegisterErrorsAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glRegisterErrorsAccountName IsNot Nothing) Then
                _glRegisterErrorsAccountName = value
                _items = Nothing
                OnPropertyChanged("glRegisterErrorsAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glRegisterErrorsAccountNumber() As String
        Get
            Return _glRegisterErrorsAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glRegisterErrorsAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glRegisterErrorsAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glRegisterErrorsAccountNumber IsNot Nothing) Then
                _glRegisterErrorsAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glRegisterErrorsAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glStockMovementAccountName() As String
        Get
            Return _glStockMovementAccountName
        End Get
        Set(ByVal value As String)
            ' Unlike EntityID, this property can hold Nothing, and Nothing and "" are two
            ' different stored states. Code that clears the value must choose one of them
            ' consistently, because switching from one to the other raises a change.
            If (_glStockMovementAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glStockMovementAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glStockMovementAccountName IsNot Nothing) Then
                _glStockMovementAccountName = value
                _items = Nothing
                OnPropertyChanged("glStockMovementAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glStockMovementAccountNumber() As String
        Get
            Return _glStockMovementAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glStockMovementAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glStockMovementAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glStockMovementAccountNumber IsNot Nothing) Then
                _glStockMovementAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glStockMovementAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glInventoryAccountName() As String
        Get
            Return _glInventoryAccountName
        End Get
        Set(ByVal value As String)
            If (_glInventoryAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glInventoryAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glInventoryAccountName IsNot Nothing) Then
                _glInventoryAccountName = value
                _items = Nothing
                OnPropertyChanged("glInventoryAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glInventoryAccountNumber() As String
        Get
            Return _glInventoryAccountNumber
        End Get
        Set(ByVal value As String)
            ' Whitespace-only strings are ordinary values here. "   " is neither Nothing nor equal
            ' to "", so setting it over either of them raises a change and stores the spaces
            ' unchanged.
            If (_glInventoryAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glInventoryAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glInventoryAccountNumber IsNot Nothing) Then
                _glInventoryAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glInventoryAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glSalesGSTFreeAccountName() As String
        Get
            Return _glSalesGSTFreeAccountName
        End Get
        Set(ByVal value As String)
            If (_glSalesGSTFreeAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glSalesGSTFreeAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glSalesGSTFreeAccountName IsNot Nothing) Then
                _glSalesGSTFreeAccountName = value
                _items = Nothing
                OnPropertyChanged("glSalesGSTFreeAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glSalesGSTFreeAccountNumber() As String
        Get
            Return _glSalesGSTFreeAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glSalesGSTFreeAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glSalesGSTFreeAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glSalesGSTFreeAccountNumber IsNot Nothing) Then
                _glSalesGSTFreeAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glSalesGSTFreeAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glBankVarianceAccountName() As String
        Get
            Return _glBankVarianceAccountName
        End Get
        Set(ByVal value As String)
            If (_glBankVarianceAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glBankVarianceAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glBankVarianceAccountName IsNot Nothing) Then
                _glBankVarianceAccountName = value
                _items = Nothing
                OnPropertyChanged("glBankVarianceAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glBankVarianceAccountNumber() As String
        Get
            Return _glBankVarianceAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glBankVarianceAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glBankVarianceAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glBankVarianceAccountNumber IsNot Nothing) Then
                _glBankVarianceAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glBankVarianceAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glDiscountCreditAccountName() As String
        Get
            Return _glDiscountCreditAccountName
        End Get
        Set(ByVal value As String)
            If (_glDiscountCreditAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glDiscountCreditAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glDiscountCreditAccountName IsNot Nothing) Then
                _glDiscountCreditAccountName = value
                _items = Nothing
                OnPropertyChanged("glDiscountCreditAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glDiscountCreditAccountNumber() As String
        Get
            Return _glDiscountCreditAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glDiscountCreditAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glDiscountCreditAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glDiscountCreditAccountNumber IsNot Nothing) Then
                _glDiscountCreditAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glDiscountCreditAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glSpecialDepositsClearingAccountName() As String
        Get
            Return _glSpecialDepositsClearingAccountName
        End Get
        Set(ByVal value As String)
            If (_glSpecialDepositsClearingAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glSpecialDepositsClearingAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glSpecialDepositsClearingAccountName IsNot Nothing) Then
                _glSpecialDepositsClearingAccountName = value
                _items = Nothing
                OnPropertyChanged("glSpecialDepositsClearingAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glSpecialDepositsClearingAccountNumber() As String
        Get
            Return _glSpecialDepositsClearingAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glSpecialDepositsClearingAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glSpecialDepositsClearingAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glSpecialDepositsClearingAccountNumber IsNot Nothing) Then
                _glSpecialDepositsClearingAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glSpecialDepositsClearingAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glSpecialDepositsGSTAccountName() As String
        Get
            Return _glSpecialDepositsGSTAccountName
        End Get
        Set(ByVal value As String)
            If (_glSpecialDepositsGSTAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glSpecialDepositsGSTAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glSpecialDepositsGSTAccountName IsNot Nothing) Then
                _glSpecialDepositsGSTAccountName = value
                _items = Nothing
                OnPropertyChanged("glSpecialDepositsGSTAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glSpecialDepositsGSTAccountNumber() As String
        Get
            Return _glSpecialDepositsGSTAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glSpecialDepositsGSTAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glSpecialDepositsGSTAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glSpecialDepositsGSTAccountNumber IsNot Nothing) Then
                _glSpecialDepositsGSTAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glSpecialDepositsGSTAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glRebankDebitAccountName() As String
        Get
            Return _glRebankDebitAccountName
        End Get
        Set(ByVal value As String)
            ' The rebank debit and credit pairs are independent of each other. Giving the debit
            ' number the same value as the credit number is accepted, because no setter reads any
            ' field but its own.
            If (_glRebankDebitAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glRebankDebitAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glRebankDebitAccountName IsNot Nothing) Then
                _glRebankDebitAccountName = value
                _items = Nothing
                OnPropertyChanged("glRebankDebitAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glRebankDebitAccountNumber() As String
        Get
            Return _glRebankDebitAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glRebankDebitAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glRebankDebitAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glRebankDebitAccountNumber IsNot Nothing) Then
                _glRebankDebitAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glRebankDebitAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glRebankCreditAccountName() As String
        Get
            Return _glRebankCreditAccountName
        End Get
        Set(ByVal value As String)
            If (_glRebankCreditAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glRebankCreditAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glRebankCreditAccountName IsNot Nothing) Then
                _glRebankCreditAccountName = value
                _items = Nothing
                OnPropertyChanged("glRebankCreditAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glRebankCreditAccountNumber() As String
        Get
            Return _glRebankCreditAccountNumber
        End Get
        Set(ByVal value As String)
            If (_glRebankCreditAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glRebankCreditAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glRebankCreditAccountNumber IsNot Nothing) Then
                _glRebankCreditAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glRebankCreditAccountNumber")
            End If
        End Set
    End Property

    Public  Overridable Property glBankClearingAccountName() As String
        Get
            Return _glBankClearingAccountName
        End Get
        Set(ByVal value As String)
            If (_glBankClearingAccountName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glBankClearingAccountName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glBankClearingAccountName IsNot Nothing) Then
                _glBankClearingAccountName = value
                _items = Nothing
                OnPropertyChanged("glBankClearingAccountName")
            End If
        End Set
    End Property

    Public  Overridable Property glBankClearingAccountNumber() As String
        Get
            Return _glBankClearingAccountNumber
        End Get
        Set(ByVal value As String)
            ' This is the last setter. Like all the others, it does nothing when the value is
            ' unchanged. A bulk assignment that writes all 61 properties with their current values
            ' therefore leaves the cached Items and every listener untouched.
            If (_glBankClearingAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _glBankClearingAccountNumber.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _glBankClearingAccountNumber IsNot Nothing) Then
                _glBankClearingAccountNumber = value
                _items = Nothing
                OnPropertyChanged("glBankClearingAccountNumber")
            End If
        End Set
    End Property


#End Region

#Region " Constructors "


    ''' <summary>
    ''' A parameterless constructor is public by default in Visual Basic. XmlSerializer needs
    ''' one to deserialize this class. Every field starts at its default: 0 for EntityID and
    ''' Nothing for each string.
    ''' </summary>
    Sub New()
    End Sub


    ''' <summary>
    ''' All 61 parameters after entityID are positional Strings. Swapping two arguments still
    ''' compiles and silently stores a name in a number slot, or one account in another. The
    ''' order is the six codes, then ten account names, then the matching ten numbers, then the
    ''' remaining name/number pairs.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal eCompanyNumber As String, ByVal eCountryCode As String, ByVal eBrandID As String, ByVal eCostCenter As String, ByVal eStateCode As String, ByVal eClassCode As String, ByVal glSalesDefaultAccountName As String, ByVal glCashClearingAccountName As String, ByVal glRoundingAccountName As String, ByVal glDiscountAccountName As String, ByVal glCardClearingAccountName As String, ByVal glSalesVoucherAccountName As String, ByVal glGSTAccountName As String, ByVal glSalesCateringAccountName As String, ByVal glUnredeemedVoucherAccountName As String, ByVal glDebtorClearingAccountName As String, ByVal glSalesDefaultAccountNumber As String, ByVal glCashClearingAccountNumber As String, ByVal glRoundingAccountNumber As String, ByVal glDiscountAccountNumber As String, ByVal glCardClearingAccountNumber As String, ByVal glSalesVoucherAccountNumber As String, ByVal glGSTAccountNumber As String, ByVal glSalesCateringAccountNumber As String, ByVal glUnRedeemedVoucherAccountNumber As String, ByVal glDebtorClearingAccountNumber As String, ByVal glPettyCashClearingAccountName As String, ByVal glPettyCashClearingAccountNumber As String, ByVal glPettyCashGSTAccountName As String, ByVal glPettyCashGSTAccountNumber As String, ByVal glCompanyTransferAccountName As String, ByVal glCompanyTransferAccountNumber As String, ByVal glFranchiseeTransferTaxAccountName As String, ByVal glFranchiseeTransferTaxAccountNumber As String, ByVal glFranchiseeTransferDrAccountName As String, ByVal glFranchiseeTransferDrAccountNumber As String, ByVal glFranchiseeTransferCrAccountName As String, ByVal glFranchiseeTransferCrAccountNumber As String, ByVal glRegisterErrorsAccountName As String, ByVal glRegisterErrorsAccountNumber As String, ByVal glStockMovementAccountName As String, ByVal glStockMovementAccountNumber As String, ByVal glInventoryAccountName As String, ByVal glInventoryAccountNumber As String, ByVal glSalesGSTFreeAccountName As String, ByVal glSalesGSTFreeAccountNumber As String, ByVal glBankVarianceAccountName As String, ByVal glBankVarianceAccountNumber As String, ByVal glDiscountCreditAccountName As String, ByVal glDiscountCreditAccountNumber As String, ByVal glSpecialDepositsClearingAccountName As String, ByVal glSpecialDepositsClearingAccountNumber As String, ByVal glSpecialDepositsGSTAccountName As String, ByVal glSpecialDepositsGSTAccountNumber As String, ByVal glRebankDebitAccountName As String, ByVal glRebankDebitAccountNumber As String, ByVal glRebankCreditAccountName As String, ByVal glRebankCreditAccountNumber As String, ByVal glBankClearingAccountName As String, ByVal glBankClearingAccountNumber As String)
        ' Fields are assigned directly, so construction raises no change notifications. _items
        ' stays Nothing until Items is first read.
        _entityID = entityID
        ' Inside this constructor every parameter has the same name as a property, and the
        ' parameter shadows the property. An unqualified name here means the argument, which is
        ' why each assignment targets the underscore field. Writing eCompanyNumber =
        ' eCompanyNumber would only assign the parameter to itself and leave the field at Nothing.
        _eCompanyNumber = eCompanyNumber
        _eCountryCode = eCountryCode
        _eBrandID = eBrandID
        _eCostCenter = eCostCenter
        _eStateCode = eStateCode
        _eClassCode = eClassCode
        ' The ten name arguments start here, at position 8 of 61 counting entityID as 1, and run
        ' to glDebtorClearingAccountName at position 17. No argument is checked, so Nothing or ""
        ' for any of them is stored as given.
        _glSalesDefaultAccountName = glSalesDefaultAccountName
        _glCashClearingAccountName = glCashClearingAccountName
        _glRoundingAccountName = glRoundingAccountName
        _glDiscountAccountName = glDiscountAccountName
        _glCardClearingAccountName = glCardClearingAccountName
        _glSalesVoucherAccountName = glSalesVoucherAccountName
        _glGSTAccountName = glGSTAccountName
        _glSalesCateringAccountName = glSalesCateringAccountName
        _glUnredeemedVoucherAccountName = glUnredeemedVoucherAccountName
        _glDebtorClearingAccountName = glDebtorClearingAccountName
        ' The matching numbers begin at position 18, so each number sits exactly ten positions
        ' after its name. For example, glSalesDefaultAccountName is 8 and
        ' glSalesDefaultAccountNumber is 18. Likewise glDebtorClearingAccountName is 17 and
        ' glDebtorClearingAccountNumber is 27.
        _glSalesDefaultAccountNumber = glSalesDefaultAccountNumber
        _glCashClearingAccountNumber = glCashClearingAccountNumber
        _glRoundingAccountNumber = glRoundingAccountNumber
        _glDiscountAccountNumber = glDiscountAccountNumber
        _glCardClearingAccountNumber = glCardClearingAccountNumber
        _glSalesVoucherAccountNumber = glSalesVoucherAccountNumber
        _glGSTAccountNumber = glGSTAccountNumber
        _glSalesCateringAccountNumber = glSalesCateringAccountNumber
        ' The field and the parameter both use the upper-case "R" spelling. Because identifiers
        ' are case-insensitive in Visual Basic, this line would compile with any casing. Only the
        ' string literals elsewhere in the class depend on the exact spelling.
        _glUnRedeemedVoucherAccountNumber = glUnRedeemedVoucherAccountNumber
        _glDebtorClearingAccountNumber = glDebtorClearingAccountNumber
        ' Position 28 starts the interleaved section: glPettyCashClearingAccountName is 28 and its
        ' number is 29. Each later pair follows the same name-then-number order, up to
        ' glBankClearingAccountNumber at 61.
        _glPettyCashClearingAccountName = glPettyCashClearingAccountName
        _glPettyCashClearingAccountNumber = glPettyCashClearingAccountNumber
        _glPettyCashGSTAccountName = glPettyCashGSTAccountName
        _glPettyCashGSTAccountNumber = glPettyCashGSTAccountNumber
        _glCompanyTransferAccountName = glCompanyTransferAccountName
        _glCompanyTransferAccountNumber = glCompanyTransferAccountNumber
        _glFranchiseeTransferTaxAccountName = glFranchiseeTransferTaxAccountName
        _glFranchiseeTransferTaxAccountNumber = glFranchiseeTransferTaxAccountNumber
        _glFranchiseeTransferDrAccountName = glFranchiseeTransferDrAccountName
        _glFranchiseeTransferDrAccountNumber = glFranchiseeTransferDrAccountNumber
        _glFranchiseeTransferCrAccountName = glFranchiseeTransferCrAccountName
        _glFranchiseeTransferCrAccountNumber = glFranchiseeTransferCrAccountNumber
        _glRegisterErrorsAccountName = glRegisterErrorsAccountName
        _glRegisterErrorsAccountNumber = glRegisterErrorsAccountNumber
        _glStockMovementAccountName = glStockMovementAccountName
        _glStockMovementAccountNumber = glStockMovementAccountNumber
        _glInventoryAccountName = glInventoryAccountName
        _glInventoryAccountNumber = glInventoryAccountNumber
        _glSalesGSTFreeAccountName = glSalesGSTFreeAccountName
        _glSalesGSTFreeAccountNumber = glSalesGSTFreeAccountNumber
        _glBankVarianceAccountName = glBankVarianceAccountName
        _glBankVarianceAccountNumber = glBankVarianceAccountNumber
        _glDiscountCreditAccountName = glDiscountCreditAccountName
        _glDiscountCreditAccountNumber = glDiscountCreditAccountNumber
        _glSpecialDepositsClearingAccountName = glSpecialDepositsClearingAccountName
        _glSpecialDepositsClearingAccountNumber = glSpecialDepositsClearingAccountNumber
        _glSpecialDepositsGSTAccountName = glSpecialDepositsGSTAccountName
        _glSpecialDepositsGSTAccountNumber = glSpecialDepositsGSTAccountNumber
        _glRebankDebitAccountName = glRebankDebitAccountName
        _glRebankDebitAccountNumber = glRebankDebitAccountNumber
        _glRebankCreditAccountName = glRebankCreditAccountName
        _glRebankCreditAccountNumber = glRebankCreditAccountNumber
        _glBankClearingAccountName = glBankClearingAccountName
        ' Nothing after this assignment normalizes the values. Whatever mix of Nothing and empty
        ' strings the caller passed is what the setters later compare against. For example, a
        ' field built with "" reports a change when it is later set to Nothing.
        _glBankClearingAccountNumber = glBankClearingAccountNumber
    End Sub


    Public Sub New(ByVal reader As IDataReader)
       ' The single-argument form always closes the reader. Use it only when exactly one row
       ' is wanted.
       Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' The reader must already be positioned on a row, since ADO.NET allows column access only
    ''' after Read has returned True. Each field is read from the current row by its column
    ''' name. The column names match the property names exactly, including case.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' CType(0, Long) picks the Long form of the helper. The fallback value 0 is also the
        ' EntityID that Empty carries.
        _entityID = Common.Data.DataHelper.TryGetValueFromReader(reader, "EntityID", CType(0,Long))
        ' The typed default picks the String form of the helper under Option Strict.
        ' CType(Nothing, String) gives a Nothing string, not an empty string, as the fallback
        ' value passed in.
        _eCompanyNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "eCompanyNumber", CType(Nothing,String))
        ' Each call passes a column name that matches the property name and stores the result
        ' straight in the field. Loading from a reader therefore raises no change notifications.
        ' _items stays Nothing until the first Items read.
        _eCountryCode = Common.Data.DataHelper.TryGetValueFromReader(reader, "eCountryCode", CType(Nothing,String))
        _eBrandID = Common.Data.DataHelper.TryGetValueFromReader(reader, "eBrandID", CType(Nothing,String))
        _eCostCenter = Common.Data.DataHelper.TryGetValueFromReader(reader, "eCostCenter", CType(Nothing,String))
        _eStateCode = Common.Data.DataHelper.TryGetValueFromReader(reader, "eStateCode", CType(Nothing,String))
        _eClassCode = Common.Data.DataHelper.TryGetValueFromReader(reader, "eClassCode", CType(Nothing,String))
        ' This constructor never calls Read, so it takes whatever row the reader is on. When one
        ' object is built per row with closeAfterRead set to False, the caller calls Read before
        ' each construction and stops when Read returns False.
        _glSalesDefaultAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glSalesDefaultAccountName", CType(Nothing,String))
        _glCashClearingAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glCashClearingAccountName", CType(Nothing,String))
        _glRoundingAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glRoundingAccountName", CType(Nothing,String))
        _glDiscountAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glDiscountAccountName", CType(Nothing,String))
        _glCardClearingAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glCardClearingAccountName", CType(Nothing,String))
        _glSalesVoucherAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glSalesVoucherAccountName", CType(Nothing,String))
        _glGSTAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glGSTAccountName", CType(Nothing,String))
        _glSalesCateringAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glSalesCateringAccountName", CType(Nothing,String))
        ' The column name here uses the lower-case "r" of glUnredeemedVoucherAccountName. The
        ' number column, a few reads later, uses the upper-case "R". A query that aliases these
        ' columns keeps each literal's exact spelling.
        _glUnredeemedVoucherAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glUnredeemedVoucherAccountName", CType(Nothing,String))
        _glDebtorClearingAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glDebtorClearingAccountName", CType(Nothing,String))
        ' The number columns are read in the same split order as the fields: ten names, then ten
        ' numbers. The order of these calls is not tied to the order of columns in the query,
        ' because every read names its column explicitly.
        _glSalesDefaultAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glSalesDefaultAccountNumber", CType(Nothing,String))
        _glCashClearingAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glCashClearingAccountNumber", CType(Nothing,String))
        _glRoundingAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glRoundingAccountNumber", CType(Nothing,String))
        _glDiscountAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glDiscountAccountNumber", CType(Nothing,String))
        _glCardClearingAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glCardClearingAccountNumber", CType(Nothing,String))
        _glSalesVoucherAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glSalesVoucherAccountNumber", CType(Nothing,String))
        _glGSTAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glGSTAccountNumber", CType(Nothing,String))
        _glSalesCateringAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glSalesCateringAccountNumber", CType(Nothing,String))
        ' This column name keeps the upper-case "R" of the number property. It differs in one
        ' letter's case from the name column read earlier for the same account.
        _glUnRedeemedVoucherAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glUnRedeemedVoucherAccountNumber", CType(Nothing,String))
        _glDebtorClearingAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glDebtorClearingAccountNumber", CType(Nothing,String))
        ' From here the reads alternate name and number for each remaining account, mirroring the
        ' field layout. If any read throws partway through, the constructor does not complete. The
        ' caller never receives a partly filled object, only the exception.
        _glPettyCashClearingAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glPettyCashClearingAccountName", CType(Nothing,String))
        _glPettyCashClearingAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glPettyCashClearingAccountNumber", CType(Nothing,String))
        _glPettyCashGSTAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glPettyCashGSTAccountName", CType(Nothing,String))
        _glPettyCashGSTAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glPettyCashGSTAccountNumber", CType(Nothing,String))
        _glCompanyTransferAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glCompanyTransferAccountName", CType(Nothing,String))
        _glCompanyTransferAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glCompanyTransferAccountNumber", CType(Nothing,String))
        _glFranchiseeTransferTaxAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glFranchiseeTransferTaxAccountName", CType(Nothing,String))
        _glFranchiseeTransferTaxAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glFranchiseeTransferTaxAccountNumber", CType(Nothing,String))
        _glFranchiseeTransferDrAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glFranchiseeTransferDrAccountName", CType(Nothing,String))
        _glFranchiseeTransferDrAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glFranchiseeTransferDrAccountNumber", CType(Nothing,String))
        _glFranchiseeTransferCrAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glFranchiseeTransferCrAccountName", CType(Nothing,String))
        _glFranchiseeTransferCrAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glFranchiseeTransferCrAccountNumber", CType(Nothing,String))
        _glRegisterErrorsAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glRegisterErrorsAccountName", CType(Nothing,String))
        _glRegisterErrorsAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glRegisterErrorsAccountNumber", CType(Nothing,String))
        _glStockMovementAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glStockMovementAccountName", CType(Nothing,String))
        _glStockMovementAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glStockMovementAccountNumber", CType(Nothing,String))
        _glInventoryAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glInventoryAccountName", CType(Nothing,String))
        _glInventoryAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glInventoryAccountNumber", CType(Nothing,String))
        _glSalesGSTFreeAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glSalesGSTFreeAccountName", CType(Nothing,String))
        _glSalesGSTFreeAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glSalesGSTFreeAccountNumber", CType(Nothing,String))
        _glBankVarianceAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glBankVarianceAccountName", CType(Nothing,String))
        _glBankVarianceAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glBankVarianceAccountNumber", CType(Nothing,String))
        _glDiscountCreditAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glDiscountCreditAccountName", CType(Nothing,String))
        _glDiscountCreditAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glDiscountCreditAccountNumber", CType(Nothing,String))
        _glSpecialDepositsClearingAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glSpecialDepositsClearingAccountName", CType(Nothing,String))
        _glSpecialDepositsClearingAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glSpecialDepositsClearingAccountNumber", CType(Nothing,String))
        _glSpecialDepositsGSTAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glSpecialDepositsGSTAccountName", CType(Nothing,String))
        _glSpecialDepositsGSTAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glSpecialDepositsGSTAccountNumber", CType(Nothing,String))
        _glRebankDebitAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glRebankDebitAccountName", CType(Nothing,String))
        _glRebankDebitAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glRebankDebitAccountNumber", CType(Nothing,String))
        _glRebankCreditAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glRebankCreditAccountName", CType(Nothing,String))
        _glRebankCreditAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glRebankCreditAccountNumber", CType(Nothing,String))
        _glBankClearingAccountName = Common.Data.DataHelper.TryGetValueFromReader(reader, "glBankClearingAccountName", CType(Nothing,String))
        _glBankClearingAccountNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "glBankClearingAccountNumber", CType(Nothing,String))
        ' Close runs only after every field has been read. If any read throws, the reader is
        ' left open and the caller must close it. With True, the reader cannot be used for
        ' another row. Pass False when building one object per row in a loop and close the
        ' reader yourself afterwards.
        If closeAfterRead = True Then
            ' After Close, further reads from this reader fail. A reader shared across several
            ' constructions must go through the overload that passes False.
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The dictionary constructor never closes or modifies the dictionary. It only reads the 61
    ''' named keys and ignores any others.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The keys must match the property names exactly, including the differing
        ' "Unredeemed"/"UnRedeemed" casing. Values are read through the same typed defaults as
        ' the reader constructor: 0 as a Long for EntityID and Nothing for every string.
        _entityID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", CType(0,Long))
        ' The parameter is the non-generic IDictionary. A Dictionary(Of String, Object), such as
        ' the one Items returns, implements it. Its 61 keys line up one to one with the keys read
        ' here, so another record's Items can be passed in directly.
        _eCompanyNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "eCompanyNumber", CType(Nothing,String))
        _eCountryCode = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "eCountryCode", CType(Nothing,String))
        _eBrandID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "eBrandID", CType(Nothing,String))
        _eCostCenter = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "eCostCenter", CType(Nothing,String))
        _eStateCode = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "eStateCode", CType(Nothing,String))
        _eClassCode = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "eClassCode", CType(Nothing,String))
        ' As in the reader constructor, each value goes straight into its field. Building from a
        ' dictionary therefore raises no change notifications and leaves _items Nothing until the
        ' first Items read.
        _glSalesDefaultAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glSalesDefaultAccountName", CType(Nothing,String))
        _glCashClearingAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glCashClearingAccountName", CType(Nothing,String))
        _glRoundingAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glRoundingAccountName", CType(Nothing,String))
        _glDiscountAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glDiscountAccountName", CType(Nothing,String))
        _glCardClearingAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glCardClearingAccountName", CType(Nothing,String))
        _glSalesVoucherAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glSalesVoucherAccountName", CType(Nothing,String))
        _glGSTAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glGSTAccountName", CType(Nothing,String))
        _glSalesCateringAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glSalesCateringAccountName", CType(Nothing,String))
        _glUnredeemedVoucherAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glUnredeemedVoucherAccountName", CType(Nothing,String))
        _glDebtorClearingAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glDebtorClearingAccountName", CType(Nothing,String))
        _glSalesDefaultAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glSalesDefaultAccountNumber", CType(Nothing,String))
        _glCashClearingAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glCashClearingAccountNumber", CType(Nothing,String))
        _glRoundingAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glRoundingAccountNumber", CType(Nothing,String))
        _glDiscountAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glDiscountAccountNumber", CType(Nothing,String))
        _glCardClearingAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glCardClearingAccountNumber", CType(Nothing,String))
        _glSalesVoucherAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glSalesVoucherAccountNumber", CType(Nothing,String))
        _glGSTAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glGSTAccountNumber", CType(Nothing,String))
        _glSalesCateringAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glSalesCateringAccountNumber", CType(Nothing,String))
        ' Items adds this key with the same upper-case "R" spelling. A dictionary taken from
        ' another record's Items therefore offers this constructor the key it looks for.
        _glUnRedeemedVoucherAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glUnRedeemedVoucherAccountNumber", CType(Nothing,String))
        _glDebtorClearingAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glDebtorClearingAccountNumber", CType(Nothing,String))
        _glPettyCashClearingAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glPettyCashClearingAccountName", CType(Nothing,String))
        _glPettyCashClearingAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glPettyCashClearingAccountNumber", CType(Nothing,String))
        _glPettyCashGSTAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glPettyCashGSTAccountName", CType(Nothing,String))
        _glPettyCashGSTAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glPettyCashGSTAccountNumber", CType(Nothing,String))
        _glCompanyTransferAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glCompanyTransferAccountName", CType(Nothing,String))
        _glCompanyTransferAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glCompanyTransferAccountNumber", CType(Nothing,String))
        _glFranchiseeTransferTaxAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glFranchiseeTransferTaxAccountName", CType(Nothing,String))
        _glFranchiseeTransferTaxAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glFranchiseeTransferTaxAccountNumber", CType(Nothing,String))
        _glFranchiseeTransferDrAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glFranchiseeTransferDrAccountName", CType(Nothing,String))
        _glFranchiseeTransferDrAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glFranchiseeTransferDrAccountNumber", CType(Nothing,String))
        _glFranchiseeTransferCrAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glFranchiseeTransferCrAccountName", CType(Nothing,String))
        _glFranchiseeTransferCrAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glFranchiseeTransferCrAccountNumber", CType(Nothing,String))
        _glRegisterErrorsAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glRegisterErrorsAccountName", CType(Nothing,String))
        _glRegisterErrorsAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glRegisterErrorsAccountNumber", CType(Nothing,String))
        _glStockMovementAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glStockMovementAccountName", CType(Nothing,String))
        _glStockMovementAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glStockMovementAccountNumber", CType(Nothing,String))
        _glInventoryAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glInventoryAccountName", CType(Nothing,String))
        _glInventoryAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glInventoryAccountNumber", CType(Nothing,String))
        _glSalesGSTFreeAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glSalesGSTFreeAccountName", CType(Nothing,String))
        _glSalesGSTFreeAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glSalesGSTFreeAccountNumber", CType(Nothing,String))
        _glBankVarianceAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glBankVarianceAccountName", CType(Nothing,String))
        _glBankVarianceAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glBankVarianceAccountNumber", CType(Nothing,String))
        _glDiscountCreditAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glDiscountCreditAccountName", CType(Nothing,String))
        _glDiscountCreditAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glDiscountCreditAccountNumber", CType(Nothing,String))
        _glSpecialDepositsClearingAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glSpecialDepositsClearingAccountName", CType(Nothing,String))
        _glSpecialDepositsClearingAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glSpecialDepositsClearingAccountNumber", CType(Nothing,String))
        _glSpecialDepositsGSTAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glSpecialDepositsGSTAccountName", CType(Nothing,String))
        _glSpecialDepositsGSTAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glSpecialDepositsGSTAccountNumber", CType(Nothing,String))
        _glRebankDebitAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glRebankDebitAccountName", CType(Nothing,String))
        _glRebankDebitAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glRebankDebitAccountNumber", CType(Nothing,String))
        _glRebankCreditAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glRebankCreditAccountName", CType(Nothing,String))
        _glRebankCreditAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glRebankCreditAccountNumber", CType(Nothing,String))
        _glBankClearingAccountName = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glBankClearingAccountName", CType(Nothing,String))
        _glBankClearingAccountNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "glBankClearingAccountNumber", CType(Nothing,String))
    End Sub

    ''' <summary>
    ''' Use this copy constructor when the new object should report its differences through
    ''' OnPropertyChanged. The full field constructor copies without any notification.
    ''' </summary>
    Public Sub New(ByVal source As AccountExportColumns)
        ' Unlike the other constructors, this copy goes through the property setters. Every
        ' copied value that differs from the fresh default raises OnPropertyChanged on the new
        ' instance: that is any non-zero EntityID and any non-Nothing string. Values equal to
        ' the default raise nothing. A Nothing source throws a NullReferenceException here,
        ' before any field is set. Because the properties are Overridable, a derived class's
        ' overrides run during this copy, before that derived class's own constructor body.
        ' Strings are immutable, so sharing them with the source means a later set on either
        ' object does not affect the other.
        EntityID = source.EntityID
        ' Worked example: the source has EntityID 7, eCompanyNumber "100" and every other string
        ' Nothing. The copy raises exactly two notifications on the new object, EntityID first and
        ' then eCompanyNumber. The other 59 assignments find Nothing over Nothing and do nothing.
        eCompanyNumber = source.eCompanyNumber
        eCountryCode = source.eCountryCode
        eBrandID = source.eBrandID
        eCostCenter = source.eCostCenter
        eStateCode = source.eStateCode
        eClassCode = source.eClassCode
        ' A source string that is "" rather than Nothing does raise a notification here, because
        ' the setter treats "" over Nothing as a change. Copying Empty raises no notification at
        ' all, since every value it holds equals the fresh default.
        glSalesDefaultAccountName = source.glSalesDefaultAccountName
        glCashClearingAccountName = source.glCashClearingAccountName
        glRoundingAccountName = source.glRoundingAccountName
        glDiscountAccountName = source.glDiscountAccountName
        glCardClearingAccountName = source.glCardClearingAccountName
        glSalesVoucherAccountName = source.glSalesVoucherAccountName
        glGSTAccountName = source.glGSTAccountName
        glSalesCateringAccountName = source.glSalesCateringAccountName
        ' The source getter and the new object's setter use the same spelling, and the compiler
        ' resolves both whatever their case. Any notification raised here carries the lower-case
        ' "r" name passed by the setter.
        glUnredeemedVoucherAccountName = source.glUnredeemedVoucherAccountName
        glDebtorClearingAccountName = source.glDebtorClearingAccountName
        ' Notifications arrive in the order of these assignments, not grouped by account. A
        ' handler therefore sees all ten account names copied before any of their numbers.
        glSalesDefaultAccountNumber = source.glSalesDefaultAccountNumber
        glCashClearingAccountNumber = source.glCashClearingAccountNumber
        glRoundingAccountNumber = source.glRoundingAccountNumber
        glDiscountAccountNumber = source.glDiscountAccountNumber
        glCardClearingAccountNumber = source.glCardClearingAccountNumber
        glSalesVoucherAccountNumber = source.glSalesVoucherAccountNumber
        glGSTAccountNumber = source.glGSTAccountNumber
        glSalesCateringAccountNumber = source.glSalesCateringAccountNumber
        glUnRedeemedVoucherAccountNumber = source.glUnRedeemedVoucherAccountNumber
        glDebtorClearingAccountNumber = source.glDebtorClearingAccountNumber
        ' Each setter that runs also assigns Nothing to _items, which is already Nothing on a new
        ' object. The copy ends with no cached dictionary, and the first Items read builds one
        ' from the copied values.
        glPettyCashClearingAccountName = source.glPettyCashClearingAccountName
        glPettyCashClearingAccountNumber = source.glPettyCashClearingAccountNumber
        glPettyCashGSTAccountName = source.glPettyCashGSTAccountName
        glPettyCashGSTAccountNumber = source.glPettyCashGSTAccountNumber
        glCompanyTransferAccountName = source.glCompanyTransferAccountName
        glCompanyTransferAccountNumber = source.glCompanyTransferAccountNumber
        glFranchiseeTransferTaxAccountName = source.glFranchiseeTransferTaxAccountName
        glFranchiseeTransferTaxAccountNumber = source.glFranchiseeTransferTaxAccountNumber
        glFranchiseeTransferDrAccountName = source.glFranchiseeTransferDrAccountName
        glFranchiseeTransferDrAccountNumber = source.glFranchiseeTransferDrAccountNumber
        glFranchiseeTransferCrAccountName = source.glFranchiseeTransferCrAccountName
        glFranchiseeTransferCrAccountNumber = source.glFranchiseeTransferCrAccountNumber
        glRegisterErrorsAccountName = source.glRegisterErrorsAccountName
        glRegisterErrorsAccountNumber = source.glRegisterErrorsAccountNumber
        glStockMovementAccountName = source.glStockMovementAccountName
        glStockMovementAccountNumber = source.glStockMovementAccountNumber
        glInventoryAccountName = source.glInventoryAccountName
        glInventoryAccountNumber = source.glInventoryAccountNumber
        glSalesGSTFreeAccountName = source.glSalesGSTFreeAccountName
        glSalesGSTFreeAccountNumber = source.glSalesGSTFreeAccountNumber
        glBankVarianceAccountName = source.glBankVarianceAccountName
        glBankVarianceAccountNumber = source.glBankVarianceAccountNumber
        glDiscountCreditAccountName = source.glDiscountCreditAccountName
        glDiscountCreditAccountNumber = source.glDiscountCreditAccountNumber
        glSpecialDepositsClearingAccountName = source.glSpecialDepositsClearingAccountName
        glSpecialDepositsClearingAccountNumber = source.glSpecialDepositsClearingAccountNumber
        glSpecialDepositsGSTAccountName = source.glSpecialDepositsGSTAccountName
        glSpecialDepositsGSTAccountNumber = source.glSpecialDepositsGSTAccountNumber
        glRebankDebitAccountName = source.glRebankDebitAccountName
        glRebankDebitAccountNumber = source.glRebankDebitAccountNumber
        glRebankCreditAccountName = source.glRebankCreditAccountName
        glRebankCreditAccountNumber = source.glRebankCreditAccountNumber
        glBankClearingAccountName = source.glBankClearingAccountName
        ' The values are read from the source through its getters. If the source is a derived type
        ' with overridden getters, the overridden values are what this object stores through its
        ' own setters.
        glBankClearingAccountNumber = source.glBankClearingAccountNumber
    End Sub

    ''' <summary>
    ''' XmlIgnore keeps this dictionary out of XML output. XmlSerializer does not serialize
    ''' IDictionary types, so the property would otherwise interfere with XML serialization of
    ''' the whole record.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Items is built lazily and then reused until a property setter clears _items. A
            ' dictionary handed out earlier keeps the values it had when it was built. Edits a
            ' caller makes to the returned dictionary are seen by every later caller until a
            ' setter runs. The constructors assign fields directly and never touch _items, so
            ' the first read after construction always builds a new snapshot.
            If _items Is Nothing Then
                ' The dictionary uses the default comparer for String keys.
                ' Items("eCompanyNumber") finds the entry, but Items("ecompanynumber") throws
                ' KeyNotFoundException through the indexer, and TryGetValue with that key returns
                ' False.
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                ' Every key is added even when its value is Nothing, so callers can rely on
                ' all 61 keys being present. EntityID is stored boxed as a Long, and every
                ' other entry is a String or Nothing. Add throws ArgumentException on a
                ' duplicate key. A new field needs a key that no other entry uses.
                _items.Add("EntityID", _entityID)
                ' Values come from the fields, not the properties. An override of a property in a
                ' derived class therefore does not change what Items reports for that property.
                _items.Add("eCompanyNumber", _eCompanyNumber)
                _items.Add("eCountryCode", _eCountryCode)
                _items.Add("eBrandID", _eBrandID)
                _items.Add("eCostCenter", _eCostCenter)
                _items.Add("eStateCode", _eStateCode)
                _items.Add("eClassCode", _eClassCode)
                _items.Add("glSalesDefaultAccountName", _glSalesDefaultAccountName)
                _items.Add("glCashClearingAccountName", _glCashClearingAccountName)
                _items.Add("glRoundingAccountName", _glRoundingAccountName)
                _items.Add("glDiscountAccountName", _glDiscountAccountName)
                _items.Add("glCardClearingAccountName", _glCardClearingAccountName)
                _items.Add("glSalesVoucherAccountName", _glSalesVoucherAccountName)
                _items.Add("glGSTAccountName", _glGSTAccountName)
                _items.Add("glSalesCateringAccountName", _glSalesCateringAccountName)
                _items.Add("glUnredeemedVoucherAccountName", _glUnredeemedVoucherAccountName)
                _items.Add("glDebtorClearingAccountName", _glDebtorClearingAccountName)
                ' Each value is stored as Object. A caller reading
                ' Items("glSalesDefaultAccountNumber") gets an Object that must be converted back
                ' to String under Option Strict. A Nothing entry converts to a Nothing String
                ' without error.
                _items.Add("glSalesDefaultAccountNumber", _glSalesDefaultAccountNumber)
                _items.Add("glCashClearingAccountNumber", _glCashClearingAccountNumber)
                _items.Add("glRoundingAccountNumber", _glRoundingAccountNumber)
                _items.Add("glDiscountAccountNumber", _glDiscountAccountNumber)
                _items.Add("glCardClearingAccountNumber", _glCardClearingAccountNumber)
                _items.Add("glSalesVoucherAccountNumber", _glSalesVoucherAccountNumber)
                _items.Add("glGSTAccountNumber", _glGSTAccountNumber)
                _items.Add("glSalesCateringAccountNumber", _glSalesCateringAccountNumber)
                ' The key casing here ("UnRedeemed") differs from the name key
                ' "glUnredeemedVoucherAccountName". Anything that looks up Items by key must
                ' use each spelling exactly as written. Dictionary(Of String, Object) uses
                ' ordinal, case-sensitive keys by default.
                _items.Add("glUnRedeemedVoucherAccountNumber", _glUnRedeemedVoucherAccountNumber)
                _items.Add("glDebtorClearingAccountNumber", _glDebtorClearingAccountNumber)
                _items.Add("glPettyCashClearingAccountName", _glPettyCashClearingAccountName)
                _items.Add("glPettyCashClearingAccountNumber", _glPettyCashClearingAccountNumber)
                _items.Add("glPettyCashGSTAccountName", _glPettyCashGSTAccountName)
                _items.Add("glPettyCashGSTAccountNumber", _glPettyCashGSTAccountNumber)
                _items.Add("glCompanyTransferAccountName", _glCompanyTransferAccountName)
                _items.Add("glCompanyTransferAccountNumber", _glCompanyTransferAccountNumber)
                _items.Add("glFranchiseeTransferTaxAccountName", _glFranchiseeTransferTaxAccountName)
                _items.Add("glFranchiseeTransferTaxAccountNumber", _glFranchiseeTransferTaxAccountNumber)
                _items.Add("glFranchiseeTransferDrAccountName", _glFranchiseeTransferDrAccountName)
                _items.Add("glFranchiseeTransferDrAccountNumber", _glFranchiseeTransferDrAccountNumber)
                _items.Add("glFranchiseeTransferCrAccountName", _glFranchiseeTransferCrAccountName)
                _items.Add("glFranchiseeTransferCrAccountNumber", _glFranchiseeTransferCrAccountNumber)
                _items.Add("glRegisterErrorsAccountName", _glRegisterErrorsAccountName)
                _items.Add("glRegisterErrorsAccountNumber", _glRegisterErrorsAccountNumber)
                _items.Add("glStockMovementAccountName", _glStockMovementAccountName)
                _items.Add("glStockMovementAccountNumber", _glStockMovementAccountNumber)
                _items.Add("glInventoryAccountName", _glInventoryAccountName)
                _items.Add("glInventoryAccountNumber", _glInventoryAccountNumber)
                _items.Add("glSalesGSTFreeAccountName", _glSalesGSTFreeAccountName)
                _items.Add("glSalesGSTFreeAccountNumber", _glSalesGSTFreeAccountNumber)
                _items.Add("glBankVarianceAccountName", _glBankVarianceAccountName)
                _items.Add("glBankVarianceAccountNumber", _glBankVarianceAccountNumber)
                _items.Add("glDiscountCreditAccountName", _glDiscountCreditAccountName)
                _items.Add("glDiscountCreditAccountNumber", _glDiscountCreditAccountNumber)
                _items.Add("glSpecialDepositsClearingAccountName", _glSpecialDepositsClearingAccountName)
                _items.Add("glSpecialDepositsClearingAccountNumber", _glSpecialDepositsClearingAccountNumber)
                _items.Add("glSpecialDepositsGSTAccountName", _glSpecialDepositsGSTAccountName)
                _items.Add("glSpecialDepositsGSTAccountNumber", _glSpecialDepositsGSTAccountNumber)
                _items.Add("glRebankDebitAccountName", _glRebankDebitAccountName)
                _items.Add("glRebankDebitAccountNumber", _glRebankDebitAccountNumber)
                _items.Add("glRebankCreditAccountName", _glRebankCreditAccountName)
                _items.Add("glRebankCreditAccountNumber", _glRebankCreditAccountNumber)
                _items.Add("glBankClearingAccountName", _glBankClearingAccountName)
                ' This is the 61st Add. The Items keys and the strings passed to GetProperty in
                ' PropertyInformation are the same 61 strings in the same order, so the two lists
                ' can be matched entry by entry.
                _items.Add("glBankClearingAccountNumber", _glBankClearingAccountNumber)
            End If
            ' Example: a = record.Items, then record.eCountryCode = "AU", then b = record.Items.
            ' Here a and b are different objects, and only b holds "AU". Two reads of Items with
            ' no change in between return the identical object.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Empty holds an EntityID of 0 and Nothing in every string. Read it, but do not modify it,
    ''' because the instance is shared.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As AccountExportColumns
        Get
            ' Empty is created on first access and then shared. Every caller of Empty gets the
            ' same instance, so a property set on it is visible to all later users of Empty.
            If _empty Is Nothing Then
                ' The instance is filled through a local variable and stored in _empty only after
                ' the With block. _empty therefore never refers to an object whose assignments
                ' have not all run.
                Dim emptyInstance As New AccountExportColumns
                With emptyInstance
                    ' Each assignment in this block matches what New already left in the
                    ' field: 0 for EntityID and Nothing for every string. No setter passes its
                    ' change check, so no notification is raised and _items stays Nothing.
                    .EntityID = 0
                    .eCompanyNumber = Nothing
                    .eCountryCode = Nothing
                    .eBrandID = Nothing
                    .eCostCenter = Nothing
                    .eStateCode = Nothing
                    .eClassCode = Nothing
                    .glSalesDefaultAccountName = Nothing
                    .glCashClearingAccountName = Nothing
                    .glRoundingAccountName = Nothing
                    .glDiscountAccountName = Nothing
                    .glCardClearingAccountName = Nothing
                    .glSalesVoucherAccountName = Nothing
                    .glGSTAccountName = Nothing
                    .glSalesCateringAccountName = Nothing
                    .glUnredeemedVoucherAccountName = Nothing
                    .glDebtorClearingAccountName = Nothing
                    .glSalesDefaultAccountNumber = Nothing
                    .glCashClearingAccountNumber = Nothing
                    .glRoundingAccountNumber = Nothing
                    .glDiscountAccountNumber = Nothing
                    .glCardClearingAccountNumber = Nothing
                    .glSalesVoucherAccountNumber = Nothing
                    .glGSTAccountNumber = Nothing
                    .glSalesCateringAccountNumber = Nothing
                    ' Like every assignment in the block, this one meets a field that is already
                    ' Nothing. Leaving it out would give the same Empty instance.
                    .glUnRedeemedVoucherAccountNumber = Nothing
                    .glDebtorClearingAccountNumber = Nothing
                    .glPettyCashClearingAccountName = Nothing
                    .glPettyCashClearingAccountNumber = Nothing
                    .glPettyCashGSTAccountName = Nothing
                    .glPettyCashGSTAccountNumber = Nothing
                    .glCompanyTransferAccountName = Nothing
                    .glCompanyTransferAccountNumber = Nothing
                    .glFranchiseeTransferTaxAccountName = Nothing
                    .glFranchiseeTransferTaxAccountNumber = Nothing
                    .glFranchiseeTransferDrAccountName = Nothing
                    .glFranchiseeTransferDrAccountNumber = Nothing
                    .glFranchiseeTransferCrAccountName = Nothing
                    .glFranchiseeTransferCrAccountNumber = Nothing
                    .glRegisterErrorsAccountName = Nothing
                    .glRegisterErrorsAccountNumber = Nothing
                    .glStockMovementAccountName = Nothing
                    .glStockMovementAccountNumber = Nothing
                    .glInventoryAccountName = Nothing
                    .glInventoryAccountNumber = Nothing
                    .glSalesGSTFreeAccountName = Nothing
                    .glSalesGSTFreeAccountNumber = Nothing
                    .glBankVarianceAccountName = Nothing
                    .glBankVarianceAccountNumber = Nothing
                    .glDiscountCreditAccountName = Nothing
                    .glDiscountCreditAccountNumber = Nothing
                    .glSpecialDepositsClearingAccountName = Nothing
                    .glSpecialDepositsClearingAccountNumber = Nothing
                    .glSpecialDepositsGSTAccountName = Nothing
                    .glSpecialDepositsGSTAccountNumber = Nothing
                    .glRebankDebitAccountName = Nothing
                    .glRebankDebitAccountNumber = Nothing
                    .glRebankCreditAccountName = Nothing
                    .glRebankCreditAccountNumber = Nothing
                    .glBankClearingAccountName = Nothing
                    ' After the last assignment, Empty has raised no notification and has no
                    ' cached Items. Its first Items read builds a dictionary with 61 keys:
                    ' EntityID boxed as 0 and Nothing for the other 60.
                    .glBankClearingAccountNumber = Nothing
                End With
                ' From here on _empty is set, so every later read of Empty skips the construction
                ' above and returns this same object.
                _empty = emptyInstance
            End If
            ' Two reads of Empty are the same object by reference, so record Is
            ' AccountExportColumns.Empty is True only for this instance. A separately built record
            ' holding the same default values is not Empty under Is.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a new collection. Callers may change the result without affecting other
    ''' callers.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' The order of the Add calls decides the order of the returned collection. Keep it in
        ' step with the field order.
        Dim coll As New PropertyInfoCollection
        ' Reflection runs on AccountExportColumns itself. A derived type's extra properties
        ' are never included in the list.
        Dim t As Type = GetType(AccountExportColumns)

        ' Type.GetProperty matches case-sensitively and returns Nothing when no public
        ' property has the given name. A renamed property whose string here is not updated
        ' therefore passes Nothing to coll.Add. The entries follow the same order as the
        ' fields, the Items keys and the reader columns.
        coll.Add(t.GetProperty("EntityID"))
        ' GetProperty with only a name finds public instance and static properties. Items is not
        ' named in this list, so the collection describes the 61 data properties and nothing else.
        coll.Add(t.GetProperty("eCompanyNumber"))
        coll.Add(t.GetProperty("eCountryCode"))
        coll.Add(t.GetProperty("eBrandID"))
        coll.Add(t.GetProperty("eCostCenter"))
        coll.Add(t.GetProperty("eStateCode"))
        coll.Add(t.GetProperty("eClassCode"))
        ' Because these properties are Overridable, a PropertyInfo taken from AccountExportColumns
        ' still calls an override when GetValue is used on a derived instance.
        coll.Add(t.GetProperty("glSalesDefaultAccountName"))
        coll.Add(t.GetProperty("glCashClearingAccountName"))
        coll.Add(t.GetProperty("glRoundingAccountName"))
        coll.Add(t.GetProperty("glDiscountAccountName"))
        coll.Add(t.GetProperty("glCardClearingAccountName"))
        coll.Add(t.GetProperty("glSalesVoucherAccountName"))
        coll.Add(t.GetProperty("glGSTAccountName"))
        coll.Add(t.GetProperty("glSalesCateringAccountName"))
        coll.Add(t.GetProperty("glUnredeemedVoucherAccountName"))
        coll.Add(t.GetProperty("glDebtorClearingAccountName"))
        ' The numbers start here, after all ten names. The glSalesDefaultAccountName entry is
        ' therefore 8th and its number 18th, the same positions they hold in the full
        ' constructor's parameter list.
        coll.Add(t.GetProperty("glSalesDefaultAccountNumber"))
        coll.Add(t.GetProperty("glCashClearingAccountNumber"))
        coll.Add(t.GetProperty("glRoundingAccountNumber"))
        coll.Add(t.GetProperty("glDiscountAccountNumber"))
        coll.Add(t.GetProperty("glCardClearingAccountNumber"))
        coll.Add(t.GetProperty("glSalesVoucherAccountNumber"))
        coll.Add(t.GetProperty("glGSTAccountNumber"))
        coll.Add(t.GetProperty("glSalesCateringAccountNumber"))
        ' This string must keep the exact casing of the property
        ' glUnRedeemedVoucherAccountNumber. Otherwise GetProperty returns Nothing for it.
        coll.Add(t.GetProperty("glUnRedeemedVoucherAccountNumber"))
        coll.Add(t.GetProperty("glDebtorClearingAccountNumber"))
        ' From this entry on, names and numbers alternate. Entry 28 is
        ' glPettyCashClearingAccountName and entry 29 is its number, through entry 61 for
        ' glBankClearingAccountNumber.
        coll.Add(t.GetProperty("glPettyCashClearingAccountName"))
        coll.Add(t.GetProperty("glPettyCashClearingAccountNumber"))
        coll.Add(t.GetProperty("glPettyCashGSTAccountName"))
        coll.Add(t.GetProperty("glPettyCashGSTAccountNumber"))
        coll.Add(t.GetProperty("glCompanyTransferAccountName"))
        coll.Add(t.GetProperty("glCompanyTransferAccountNumber"))
        coll.Add(t.GetProperty("glFranchiseeTransferTaxAccountName"))
        coll.Add(t.GetProperty("glFranchiseeTransferTaxAccountNumber"))
        coll.Add(t.GetProperty("glFranchiseeTransferDrAccountName"))
        coll.Add(t.GetProperty("glFranchiseeTransferDrAccountNumber"))
        coll.Add(t.GetProperty("glFranchiseeTransferCrAccountName"))
        coll.Add(t.GetProperty("glFranchiseeTransferCrAccountNumber"))
        coll.Add(t.GetProperty("glRegisterErrorsAccountName"))
        coll.Add(t.GetProperty("glRegisterErrorsAccountNumber"))
        coll.Add(t.GetProperty("glStockMovementAccountName"))
        coll.Add(t.GetProperty("glStockMovementAccountNumber"))
        coll.Add(t.GetProperty("glInventoryAccountName"))
        coll.Add(t.GetProperty("glInventoryAccountNumber"))
        coll.Add(t.GetProperty("glSalesGSTFreeAccountName"))
        coll.Add(t.GetProperty("glSalesGSTFreeAccountNumber"))
        coll.Add(t.GetProperty("glBankVarianceAccountName"))
        coll.Add(t.GetProperty("glBankVarianceAccountNumber"))
        coll.Add(t.GetProperty("glDiscountCreditAccountName"))
        coll.Add(t.GetProperty("glDiscountCreditAccountNumber"))
        coll.Add(t.GetProperty("glSpecialDepositsClearingAccountName"))
        coll.Add(t.GetProperty("glSpecialDepositsClearingAccountNumber"))
        coll.Add(t.GetProperty("glSpecialDepositsGSTAccountName"))
        coll.Add(t.GetProperty("glSpecialDepositsGSTAccountNumber"))
        coll.Add(t.GetProperty("glRebankDebitAccountName"))
        coll.Add(t.GetProperty("glRebankDebitAccountNumber"))
        coll.Add(t.GetProperty("glRebankCreditAccountName"))
        coll.Add(t.GetProperty("glRebankCreditAccountNumber"))
        coll.Add(t.GetProperty("glBankClearingAccountName"))
        ' This is the 61st and last entry. Nothing in this method enumerates the type's
        ' properties, so a property declared in the class but not named here is left out of the
        ' collection entirely.
        coll.Add(t.GetProperty("glBankClearingAccountNumber"))

        ' PropertyInformation keeps no cache, so every call repeats all 61 reflection lookups. A
        ' caller that needs the list often can keep one returned collection and reuse it.
        Return coll
    End Function

    ''' <summary>
    ''' The method has its own name so callers can ask for the reader's column list separately.
    ''' It currently returns exactly the same collection as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The reader columns carry the same names as the properties, so the list used for
        ' reading is the same list PropertyInformation builds.
        Return PropertyInformation()
    End Function
#End Region

End Class
