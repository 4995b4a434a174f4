' Holds one row of banking-deposit settings as an entity: two identifiers, a set of Boolean
' switches and one file-path string, each kept in a private field behind an overridable property.
' An instance is built in one of three ways: from explicit arguments, from the current row of an
' IDataReader, or from an IDictionary keyed by column name. The reader and dictionary forms hand
' every column to DataHelper together with a fallback value. Each property setter writes its field
' only when the value differs, then discards the cached Items dictionary and raises the base
' class's property-changed notification, so Items is rebuilt from the current fields on its next
' read. A shared Empty instance uses MinValue identifiers as its marker, and PropertyInformation
' returns reflection data for the same properties in the same order as Items.
Imports System.Data.SqlClient
Imports System
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Helpers
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.PropertyHelper
Imports Brinofen.Common.Attributes

''' <summary>
''' Serializable marks the instance and its field values as eligible for the runtime's serialization
''' formatters. The base EntityBase supplies OnPropertyChanged and the overridable Items that this
''' class fills. Every list here is written out by hand and nothing ties them together. A new
''' setting therefore needs a field, a property, an argument and assignment in the parameterized
''' constructor, a lookup in both source constructors, an entry in Items, a line in Empty and a line
''' in PropertyInformation.
''' </summary>
<Serializable()> _
Public Class BankingDepositSettings
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Fields "

    ''' <summary>
    ''' The DebuggerBrowsable Never attribute on each backing field hides it from debugger variable
    ''' windows, so only the matching property shows there. EntityID is Int64 and its empty marker
    ''' is Int64.MinValue, not zero.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _entityID As Int64

    ''' <summary>
    ''' Identifier of this settings row. Integer.MinValue marks a record with no identifier: Empty
    ''' sets it, and the reader and dictionary constructors use it as their fallback. A bare New()
    ''' leaves it at 0 instead.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _bankingDepositSettingsID As Integer

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showCollectionAmount As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showVariance As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showReceiptNo As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showDisclaimers As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showWitness As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _allowLostOption As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _allowSave As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showEFTPOS As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showReport As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showImport As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showAllUnconfirmed As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _authorisationCheck As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showSumRecords As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showExpectedAmt As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _syncOffline As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _autoFillChubbAmount As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _autoFillEftposAmount As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _singleAuthorisationButton As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showChequeRecon As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showPettyCashRecon As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showHeaderCheckboxes As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showAlternateBagNo As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showBagDetailButton As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showCashInvestigationForm As Boolean

    ''' <summary>
    ''' The only reference-typed setting. It can hold Nothing, which is the reader fallback and the
    ''' value after New(). It can also hold String.Empty, which is the dictionary fallback and the
    ''' value in Empty. Code testing for no path has to treat both as unset.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _printOnVarianceFilePath As String

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _showVoucherRecon As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _autoFillVoucherAmount As Boolean

    ''' <summary>
    ''' Backing store for the shared Empty instance. It is Nothing until Empty is first read, and
    ''' then keeps that same object, since nothing else assigns it.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As BankingDepositSettings

#End Region

#Region " Properties "

    ''' <summary>
    ''' Every value-typed setter below uses the same test. CObj boxes the Int64, and a boxed value
    ''' is never Nothing, so the three clauses reduce to Not _entityID.Equals(Value). For example,
    ''' holding 5 and assigning 5 does nothing, while assigning 6 stores 6, drops the cache and
    ''' raises one notification.
    ''' </summary>
    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Int64)
            ' Only update if we really changed the value
            If (CObj(Me._entityID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._entityID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._entityID) IsNot Nothing)) Then
                Me._entityID = Value
                ' Items caches a dictionary built from the fields, and clearing it here is what
                ' stops that dictionary from reporting the old value. Every setter does the same,
                ' so a new property's setter must keep this line or Items will go stale.
                Me._items = Nothing
                ' Raised after both the field and the cache are updated, so a handler that reads
                ' the property or Items during the notification sees the new value.
                Me.OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same change test as EntityID, applied to an Integer. Assigning Integer.MinValue gives the
    ''' record the same identifier as Empty.
    ''' </summary>
    Public Overridable Property BankingDepositSettingsID() As Integer
        Get
            Return _bankingDepositSettingsID
        End Get
        Set(ByVal Value As Integer)
            ' Only update if we really changed the value
            If (CObj(Me._bankingDepositSettingsID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._bankingDepositSettingsID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._bankingDepositSettingsID) IsNot Nothing)) Then
                Me._bankingDepositSettingsID = Value
                Me._items = Nothing
                Me.OnPropertyChanged("BankingDepositSettingsID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Boolean settings that follow all repeat one pattern: the getter returns the field and
    ''' the setter acts only on a real change. For example, False to True raises
    ''' ShowCollectionAmount once, and a second assignment of True raises nothing.
    ''' </summary>
    Public Overridable Property ShowCollectionAmount() As Boolean
        Get
            Return _showCollectionAmount
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showCollectionAmount) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showCollectionAmount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showCollectionAmount) IsNot Nothing)) Then
                Me._showCollectionAmount = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowCollectionAmount")
            End If
        End Set
    End Property

    Public Overridable Property ShowVariance() As Boolean
        Get
            Return _showVariance
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showVariance) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showVariance.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showVariance) IsNot Nothing)) Then
                Me._showVariance = Value
                ' Dropping the cache forces a full rebuild of every entry on the next Items read,
                ' not an update of one key. Code that flips many flags and then reads Items once
                ' therefore pays for only one rebuild.
                Me._items = Nothing
                Me.OnPropertyChanged("ShowVariance")
            End If
        End Set
    End Property

    Public Overridable Property ShowReceiptNo() As Boolean
        Get
            Return _showReceiptNo
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showReceiptNo) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showReceiptNo.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showReceiptNo) IsNot Nothing)) Then
                Me._showReceiptNo = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowReceiptNo")
            End If
        End Set
    End Property

    Public Overridable Property ShowDisclaimers() As Boolean
        Get
            Return _showDisclaimers
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showDisclaimers) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showDisclaimers.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showDisclaimers) IsNot Nothing)) Then
                Me._showDisclaimers = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowDisclaimers")
            End If
        End Set
    End Property

    Public Overridable Property ShowWitness() As Boolean
        Get
            Return _showWitness
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showWitness) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showWitness.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showWitness) IsNot Nothing)) Then
                Me._showWitness = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowWitness")
            End If
        End Set
    End Property

    Public Overridable Property AllowLostOption() As Boolean
        Get
            Return _allowLostOption
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._allowLostOption) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._allowLostOption.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._allowLostOption) IsNot Nothing)) Then
                Me._allowLostOption = Value
                Me._items = Nothing
                Me.OnPropertyChanged("AllowLostOption")
            End If
        End Set
    End Property

    Public Overridable Property AllowSave() As Boolean
        Get
            Return _allowSave
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._allowSave) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._allowSave.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._allowSave) IsNot Nothing)) Then
                Me._allowSave = Value
                Me._items = Nothing
                Me.OnPropertyChanged("AllowSave")
            End If
        End Set
    End Property

    Public Overridable Property ShowEFTPOS() As Boolean
        Get
            Return _showEFTPOS
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showEFTPOS) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showEFTPOS.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showEFTPOS) IsNot Nothing)) Then
                Me._showEFTPOS = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowEFTPOS")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Getters return the field directly with no side effects, so reading a flag never builds Items
    ''' or raises a notification.
    ''' </summary>
    Public Overridable Property ShowReport() As Boolean
        Get
            Return _showReport
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showReport) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showReport.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showReport) IsNot Nothing)) Then
                Me._showReport = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowReport")
            End If
        End Set
    End Property

    Public Overridable Property ShowImport() As Boolean
        Get
            Return _showImport
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showImport) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showImport.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showImport) IsNot Nothing)) Then
                Me._showImport = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowImport")
            End If
        End Set
    End Property

    Public Overridable Property ShowAllUnconfirmed() As Boolean
        Get
            Return _showAllUnconfirmed
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showAllUnconfirmed) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showAllUnconfirmed.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showAllUnconfirmed) IsNot Nothing)) Then
                Me._showAllUnconfirmed = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowAllUnconfirmed")
            End If
        End Set
    End Property

    Public Overridable Property AuthorisationCheck() As Boolean
        Get
            Return _authorisationCheck
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._authorisationCheck) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._authorisationCheck.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._authorisationCheck) IsNot Nothing)) Then
                Me._authorisationCheck = Value
                Me._items = Nothing
                Me.OnPropertyChanged("AuthorisationCheck")
            End If
        End Set
    End Property

    Public Overridable Property ShowSumRecords() As Boolean
        Get
            Return _showSumRecords
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showSumRecords) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showSumRecords.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showSumRecords) IsNot Nothing)) Then
                Me._showSumRecords = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowSumRecords")
            End If
        End Set
    End Property

    Public Overridable Property ShowExpectedAmt() As Boolean
        Get
            Return _showExpectedAmt
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showExpectedAmt) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showExpectedAmt.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showExpectedAmt) IsNot Nothing)) Then
                Me._showExpectedAmt = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowExpectedAmt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Whenever DataHelper hands back its fallback, this flag, like the others, reads False. That
    ''' cannot be told apart from a stored False, and it is also the value Empty and New() give it.
    ''' </summary>
    Public Overridable Property SyncOffline() As Boolean
        Get
            Return _syncOffline
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._syncOffline) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._syncOffline.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._syncOffline) IsNot Nothing)) Then
                Me._syncOffline = Value
                Me._items = Nothing
                Me.OnPropertyChanged("SyncOffline")
            End If
        End Set
    End Property

    Public Overridable Property AutoFillChubbAmount() As Boolean
        Get
            Return _autoFillChubbAmount
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._autoFillChubbAmount) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._autoFillChubbAmount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._autoFillChubbAmount) IsNot Nothing)) Then
                Me._autoFillChubbAmount = Value
                Me._items = Nothing
                Me.OnPropertyChanged("AutoFillChubbAmount")
            End If
        End Set
    End Property

    Public Overridable Property AutoFillEftposAmount() As Boolean
        Get
            Return _autoFillEftposAmount
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._autoFillEftposAmount) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._autoFillEftposAmount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._autoFillEftposAmount) IsNot Nothing)) Then
                Me._autoFillEftposAmount = Value
                Me._items = Nothing
                Me.OnPropertyChanged("AutoFillEftposAmount")
            End If
        End Set
    End Property

    Public Overridable Property SingleAuthorisationButton() As Boolean
        Get
            Return _singleAuthorisationButton
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._singleAuthorisationButton) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._singleAuthorisationButton.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._singleAuthorisationButton) IsNot Nothing)) Then
                Me._singleAuthorisationButton = Value
                Me._items = Nothing
                Me.OnPropertyChanged("SingleAuthorisationButton")
            End If
        End Set
    End Property

    Public Overridable Property ShowChequeRecon() As Boolean
        Get
            Return _showChequeRecon
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showChequeRecon) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showChequeRecon.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showChequeRecon) IsNot Nothing)) Then
                Me._showChequeRecon = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowChequeRecon")
            End If
        End Set
    End Property

    Public Overridable Property ShowPettyCashRecon() As Boolean
        Get
            Return _showPettyCashRecon
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showPettyCashRecon) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showPettyCashRecon.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showPettyCashRecon) IsNot Nothing)) Then
                Me._showPettyCashRecon = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowPettyCashRecon")
            End If
        End Set
    End Property

    ''' <summary>
    ''' OnPropertyChanged receives the literal property name. Renaming this property means changing
    ''' that string as well as the matching keys in Items, the source constructors and
    ''' PropertyInformation.
    ''' </summary>
    Public Overridable Property ShowHeaderCheckboxes() As Boolean
        Get
            Return _showHeaderCheckboxes
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showHeaderCheckboxes) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showHeaderCheckboxes.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showHeaderCheckboxes) IsNot Nothing)) Then
                Me._showHeaderCheckboxes = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowHeaderCheckboxes")
            End If
        End Set
    End Property

    Public Overridable Property ShowAlternateBagNo() As Boolean
        Get
            Return _showAlternateBagNo
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showAlternateBagNo) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showAlternateBagNo.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showAlternateBagNo) IsNot Nothing)) Then
                Me._showAlternateBagNo = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowAlternateBagNo")
            End If
        End Set
    End Property

    Public Overridable Property ShowBagDetailButton() As Boolean
        Get
            Return _showBagDetailButton
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showBagDetailButton) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showBagDetailButton.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showBagDetailButton) IsNot Nothing)) Then
                Me._showBagDetailButton = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowBagDetailButton")
            End If
        End Set
    End Property

    Public Overridable Property ShowCashInvestigationForm() As Boolean
        Get
            Return _showCashInvestigationForm
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showCashInvestigationForm) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showCashInvestigationForm.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showCashInvestigationForm) IsNot Nothing)) Then
                Me._showCashInvestigationForm = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowCashInvestigationForm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A string setter with no CObj, since the field is already a reference. Tracing its test:
    ''' Nothing to "a" is caught by the first clause before Equals is reached, so Equals is never
    ''' called on a Nothing field. "a" to "A" is a change because String.Equals is ordinal and
    ''' case-sensitive, and "a" to Nothing is caught by the last clause. Nothing to Nothing and "a"
    ''' to "a" do nothing, while Nothing to String.Empty counts as a change.
    ''' </summary>
    Public Overridable Property PrintOnVarianceFilePath() As String
        Get
            Return _printOnVarianceFilePath
        End Get
        Set(ByVal Value As String)
            ' Only update if we really changed the value
            If (Me._printOnVarianceFilePath Is Nothing AndAlso Value IsNot Nothing) OrElse ((Value IsNot Nothing AndAlso Not Me._printOnVarianceFilePath.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._printOnVarianceFilePath IsNot Nothing)) Then
                Me._printOnVarianceFilePath = Value
                Me._items = Nothing
                Me.OnPropertyChanged("PrintOnVarianceFilePath")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The two voucher settings come after the path in every list: fields, constructor arguments,
    ''' Items and PropertyInformation. Positional code such as the parameterized constructor's
    ''' callers must keep them last.
    ''' </summary>
    Public Overridable Property ShowVoucherRecon() As Boolean
        Get
            Return _showVoucherRecon
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._showVoucherRecon) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._showVoucherRecon.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._showVoucherRecon) IsNot Nothing)) Then
                Me._showVoucherRecon = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ShowVoucherRecon")
            End If
        End Set
    End Property

    Public Overridable Property AutoFillVoucherAmount() As Boolean
        Get
            Return _autoFillVoucherAmount
        End Get
        Set(ByVal Value As Boolean)
            ' Only update if we really changed the value
            If (CObj(Me._autoFillVoucherAmount) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not Me._autoFillVoucherAmount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._autoFillVoucherAmount) IsNot Nothing)) Then
                Me._autoFillVoucherAmount = Value
                Me._items = Nothing
                Me.OnPropertyChanged("AutoFillVoucherAmount")
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Leaves every field at its type default: both identifiers 0, every flag False and the path
    ''' Nothing. Empty instead has MinValue identifiers and a String.Empty path, so a fresh instance
    ''' does not match Empty by identifier.
    ''' </summary>
    Public Sub New()

    End Sub

#Region " Parameterized Constructor "

    ''' <summary>
    ''' Copies each argument straight into its field, bypassing the setters. No property-changed
    ''' notification is raised, and the Items cache stays unbuilt until first read. The arguments
    ''' are positional and mostly Boolean, so swapping two flags still compiles; callers must follow
    ''' this order, which matches the field order and the order in Items.
    ''' </summary>
    Public Sub New(ByVal entityID As Int64, ByVal bankingDepositSettingsID As Integer, ByVal showCollectionAmount As Boolean, ByVal showVariance As Boolean, ByVal showReceiptNo As Boolean, ByVal showDisclaimers As Boolean, ByVal showWitness As Boolean, ByVal allowLostOption As Boolean, ByVal allowSave As Boolean, ByVal showEFTPOS As Boolean, ByVal showReport As Boolean, ByVal showImport As Boolean, ByVal showAllUnconfirmed As Boolean, ByVal authorisationCheck As Boolean, ByVal showSumRecords As Boolean, ByVal showExpectedAmt As Boolean, ByVal syncOffline As Boolean, ByVal autoFillChubbAmount As Boolean, ByVal autoFillEftposAmount As Boolean, ByVal singleAuthorisationButton As Boolean, ByVal showChequeRecon As Boolean, ByVal showPettyCashRecon As Boolean, ByVal showHeaderCheckboxes As Boolean, ByVal showAlternateBagNo As Boolean, ByVal showBagDetailButton As Boolean, ByVal showCashInvestigationForm As Boolean, ByVal printOnVarianceFilePath As String, ByVal showVoucherRecon As Boolean, ByVal autoFillVoucherAmount As Boolean)
        MyBase.New()
        _entityID = entityID
        _bankingDepositSettingsID = bankingDepositSettingsID
        _showCollectionAmount = showCollectionAmount
        _showVariance = showVariance
        _showReceiptNo = showReceiptNo
        _showDisclaimers = showDisclaimers
        _showWitness = showWitness
        _allowLostOption = allowLostOption
        _allowSave = allowSave
        _showEFTPOS = showEFTPOS
        _showReport = showReport
        _showImport = showImport
        _showAllUnconfirmed = showAllUnconfirmed
        _authorisationCheck = authorisationCheck
        _showSumRecords = showSumRecords
        _showExpectedAmt = showExpectedAmt
        _syncOffline = syncOffline
        _autoFillChubbAmount = autoFillChubbAmount
        _autoFillEftposAmount = autoFillEftposAmount
        _singleAuthorisationButton = singleAuthorisationButton
        _showChequeRecon = showChequeRecon
        _showPettyCashRecon = showPettyCashRecon
        _showHeaderCheckboxes = showHeaderCheckboxes
        _showAlternateBagNo = showAlternateBagNo
        _showBagDetailButton = showBagDetailButton
        _showCashInvestigationForm = showCashInvestigationForm
        ' Stored as passed, so Nothing stays Nothing rather than becoming String.Empty.
        _printOnVarianceFilePath = printOnVarianceFilePath
        _showVoucherRecon = showVoucherRecon
        _autoFillVoucherAmount = autoFillVoucherAmount
    End Sub

#End Region

#Region " Source Constructor "

    ''' <summary>
    ''' Reads one record and then closes the reader, by passing True to the overload below. Use the
    ''' two-argument form with False when the same reader must go on to further rows, since a closed
    ''' reader cannot be advanced.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Chaining with Me.New keeps a single copy of the column mapping, and the language
        ' requires this call as the first statement.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Fills each field by column name through DataHelper.TryGetValueFromReader, passing a fallback
    ''' of the field's type with each call. The identifier and flag fallbacks match Empty, but the
    ''' path falls back to Nothing here rather than String.Empty as in Empty and the dictionary
    ''' constructor. Fields are assigned directly, so no notifications are raised.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Setup values
        _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", CType(Int64.MinValue, Int64))
        ' When the fallback comes back, this identifier equals Empty's, Integer.MinValue, rather
        ' than the 0 of a bare New().
        _bankingDepositSettingsID = DataHelper.TryGetValueFromReader(reader, "BankingDepositSettingsID", CType(Integer.MinValue, Integer))
        _showCollectionAmount = DataHelper.TryGetValueFromReader(reader, "ShowCollectionAmount", CType(False, Boolean))
        _showVariance = DataHelper.TryGetValueFromReader(reader, "ShowVariance", CType(False, Boolean))
        _showReceiptNo = DataHelper.TryGetValueFromReader(reader, "ShowReceiptNo", CType(False, Boolean))
        _showDisclaimers = DataHelper.TryGetValueFromReader(reader, "ShowDisclaimers", CType(False, Boolean))
        _showWitness = DataHelper.TryGetValueFromReader(reader, "ShowWitness", CType(False, Boolean))
        _allowLostOption = DataHelper.TryGetValueFromReader(reader, "AllowLostOption", CType(False, Boolean))
        _allowSave = DataHelper.TryGetValueFromReader(reader, "AllowSave", CType(False, Boolean))
        _showEFTPOS = DataHelper.TryGetValueFromReader(reader, "ShowEFTPOS", CType(False, Boolean))
        _showReport = DataHelper.TryGetValueFromReader(reader, "ShowReport", CType(False, Boolean))
        _showImport = DataHelper.TryGetValueFromReader(reader, "ShowImport", CType(False, Boolean))
        _showAllUnconfirmed = DataHelper.TryGetValueFromReader(reader, "ShowAllUnconfirmed", CType(False, Boolean))
        _authorisationCheck = DataHelper.TryGetValueFromReader(reader, "AuthorisationCheck", CType(False, Boolean))
        _showSumRecords = DataHelper.TryGetValueFromReader(reader, "ShowSumRecords", CType(False, Boolean))
        _showExpectedAmt = DataHelper.TryGetValueFromReader(reader, "ShowExpectedAmt", CType(False, Boolean))
        _syncOffline = DataHelper.TryGetValueFromReader(reader, "SyncOffline", CType(False, Boolean))
        _autoFillChubbAmount = DataHelper.TryGetValueFromReader(reader, "AutoFillChubbAmount", CType(False, Boolean))
        _autoFillEftposAmount = DataHelper.TryGetValueFromReader(reader, "AutoFillEftposAmount", CType(False, Boolean))
        _singleAuthorisationButton = DataHelper.TryGetValueFromReader(reader, "SingleAuthorisationButton", CType(False, Boolean))
        _showChequeRecon = DataHelper.TryGetValueFromReader(reader, "ShowChequeRecon", CType(False, Boolean))
        _showPettyCashRecon = DataHelper.TryGetValueFromReader(reader, "ShowPettyCashRecon", CType(False, Boolean))
        _showHeaderCheckboxes = DataHelper.TryGetValueFromReader(reader, "ShowHeaderCheckboxes", CType(False, Boolean))
        _showAlternateBagNo = DataHelper.TryGetValueFromReader(reader, "ShowAlternateBagNo", CType(False, Boolean))
        _showBagDetailButton = DataHelper.TryGetValueFromReader(reader, "ShowBagDetailButton", CType(False, Boolean))
        _showCashInvestigationForm = DataHelper.TryGetValueFromReader(reader, "ShowCashInvestigationForm", CType(False, Boolean))
        ' CType(Nothing, String) gives the fallback argument the static type String, which a bare
        ' Nothing would not carry, so the call is typed for a String field.
        _printOnVarianceFilePath = DataHelper.TryGetValueFromReader(reader, "PrintOnVarianceFilePath", CType(Nothing, String))
        _showVoucherRecon = DataHelper.TryGetValueFromReader(reader, "ShowVoucherRecon", CType(False, Boolean))
        _autoFillVoucherAmount = DataHelper.TryGetValueFromReader(reader, "AutoFillVoucherAmount", CType(False, Boolean))
        ' Closing comes only after every column has been read; moving it earlier would leave the
        ' remaining lookups working on a closed reader. When closeAfterRead is False the caller
        ' keeps ownership and must close the reader itself.
        If closeAfterRead Then reader.Close()
    End Sub

#End Region

#Region " Source Constructor - Throws dictionary "

    ''' <summary>
    ''' Same mapping as the reader constructor, but with keyed lookups through
    ''' DataHelper.TryGetValueFromDictionary, and it never closes its source. The keys it looks up
    ''' are the property names, which are also the keys Items produces. The Items dictionary of one
    ''' instance therefore supplies every key this constructor asks for.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", CType(Int64.MinValue, Int64))
        _bankingDepositSettingsID = DataHelper.TryGetValueFromDictionary(dictionary, "BankingDepositSettingsID", CType(Integer.MinValue, Integer))
        _showCollectionAmount = DataHelper.TryGetValueFromDictionary(dictionary, "ShowCollectionAmount", CType(False, Boolean))
        _showVariance = DataHelper.TryGetValueFromDictionary(dictionary, "ShowVariance", CType(False, Boolean))
        _showReceiptNo = DataHelper.TryGetValueFromDictionary(dictionary, "ShowReceiptNo", CType(False, Boolean))
        _showDisclaimers = DataHelper.TryGetValueFromDictionary(dictionary, "ShowDisclaimers", CType(False, Boolean))
        _showWitness = DataHelper.TryGetValueFromDictionary(dictionary, "ShowWitness", CType(False, Boolean))
        _allowLostOption = DataHelper.TryGetValueFromDictionary(dictionary, "AllowLostOption", CType(False, Boolean))
        _allowSave = DataHelper.TryGetValueFromDictionary(dictionary, "AllowSave", CType(False, Boolean))
        _showEFTPOS = DataHelper.TryGetValueFromDictionary(dictionary, "ShowEFTPOS", CType(False, Boolean))
        _showReport = DataHelper.TryGetValueFromDictionary(dictionary, "ShowReport", CType(False, Boolean))
        _showImport = DataHelper.TryGetValueFromDictionary(dictionary, "ShowImport", CType(False, Boolean))
        _showAllUnconfirmed = DataHelper.TryGetValueFromDictionary(dictionary, "ShowAllUnconfirmed", CType(False, Boolean))
        _authorisationCheck = DataHelper.TryGetValueFromDictionary(dictionary, "AuthorisationCheck", CType(False, Boolean))
        _showSumRecords = DataHelper.TryGetValueFromDictionary(dictionary, "ShowSumRecords", CType(False, Boolean))
        _showExpectedAmt = DataHelper.TryGetValueFromDictionary(dictionary, "ShowExpectedAmt", CType(False, Boolean))
        _syncOffline = DataHelper.TryGetValueFromDictionary(dictionary, "SyncOffline", CType(False, Boolean))
        _autoFillChubbAmount = DataHelper.TryGetValueFromDictionary(dictionary, "AutoFillChubbAmount", CType(False, Boolean))
        _autoFillEftposAmount = DataHelper.TryGetValueFromDictionary(dictionary, "AutoFillEftposAmount", CType(False, Boolean))
        _singleAuthorisationButton = DataHelper.TryGetValueFromDictionary(dictionary, "SingleAuthorisationButton", CType(False, Boolean))
        _showChequeRecon = DataHelper.TryGetValueFromDictionary(dictionary, "ShowChequeRecon", CType(False, Boolean))
        _showPettyCashRecon = DataHelper.TryGetValueFromDictionary(dictionary, "ShowPettyCashRecon", CType(False, Boolean))
        _showHeaderCheckboxes = DataHelper.TryGetValueFromDictionary(dictionary, "ShowHeaderCheckboxes", CType(False, Boolean))
        _showAlternateBagNo = DataHelper.TryGetValueFromDictionary(dictionary, "ShowAlternateBagNo", CType(False, Boolean))
        _showBagDetailButton = DataHelper.TryGetValueFromDictionary(dictionary, "ShowBagDetailButton", CType(False, Boolean))
        _showCashInvestigationForm = DataHelper.TryGetValueFromDictionary(dictionary, "ShowCashInvestigationForm", CType(False, Boolean))
        ' Whenever the helper returns its fallback, the path is String.Empty here but Nothing from
        ' the reader constructor.
        _printOnVarianceFilePath = DataHelper.TryGetValueFromDictionary(dictionary, "PrintOnVarianceFilePath", CType(String.Empty, String))
        _showVoucherRecon = DataHelper.TryGetValueFromDictionary(dictionary, "ShowVoucherRecon", CType(False, Boolean))
        _autoFillVoucherAmount = DataHelper.TryGetValueFromDictionary(dictionary, "AutoFillVoucherAmount", CType(False, Boolean))
    End Sub

#End Region

#Region "Utility Methods & Properties"

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from writing this dictionary. It overrides the base class's
    ''' Items with a lazily built snapshot of all fields, keyed by property name.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built only when absent. The setters are the only code that resets it to Nothing, and
            ' the constructors never build it. The first read after construction, or after any
            ' real change, pays the cost of filling every entry.
            If _items Is Nothing Then
                ' Add throws on a duplicate key, so each key below must stay unique. The key
                ' strings match the property names, and their order matches the field
                ' declarations.
                _items = New Dictionary(Of String, Object)
                ' Value-typed fields are boxed into the dictionary, so the entries are copies.
                ' Changing a field later does not change an entry already stored, which is why the
                ' setters discard the whole dictionary.
                _items.Add("EntityID", Me._entityID)
                _items.Add("BankingDepositSettingsID", Me._bankingDepositSettingsID)
                _items.Add("ShowCollectionAmount", Me._showCollectionAmount)
                _items.Add("ShowVariance", Me._showVariance)
                _items.Add("ShowReceiptNo", Me._showReceiptNo)
                _items.Add("ShowDisclaimers", Me._showDisclaimers)
                _items.Add("ShowWitness", Me._showWitness)
                _items.Add("AllowLostOption", Me._allowLostOption)
                _items.Add("AllowSave", Me._allowSave)
                _items.Add("ShowEFTPOS", Me._showEFTPOS)
                _items.Add("ShowReport", Me._showReport)
                _items.Add("ShowImport", Me._showImport)
                _items.Add("ShowAllUnconfirmed", Me._showAllUnconfirmed)
                _items.Add("AuthorisationCheck", Me._authorisationCheck)
                _items.Add("ShowSumRecords", Me._showSumRecords)
                _items.Add("ShowExpectedAmt", Me._showExpectedAmt)
                _items.Add("SyncOffline", Me._syncOffline)
                _items.Add("AutoFillChubbAmount", Me._autoFillChubbAmount)
                _items.Add("AutoFillEftposAmount", Me._autoFillEftposAmount)
                _items.Add("SingleAuthorisationButton", Me._singleAuthorisationButton)
                _items.Add("ShowChequeRecon", Me._showChequeRecon)
                _items.Add("ShowPettyCashRecon", Me._showPettyCashRecon)
                _items.Add("ShowHeaderCheckboxes", Me._showHeaderCheckboxes)
                _items.Add("ShowAlternateBagNo", Me._showAlternateBagNo)
                _items.Add("ShowBagDetailButton", Me._showBagDetailButton)
                _items.Add("ShowCashInvestigationForm", Me._showCashInvestigationForm)
                ' The path goes in as it is, so this entry can be Nothing for an instance made by
                ' New() or by the reader constructor.
                _items.Add("PrintOnVarianceFilePath", Me._printOnVarianceFilePath)
                _items.Add("ShowVoucherRecon", Me._showVoucherRecon)
                _items.Add("AutoFillVoucherAmount", Me._autoFillVoucherAmount)
            End If
            ' The same dictionary object is returned on every read until a setter clears it. A
            ' caller that edits it changes what later callers see without touching the fields.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Cache for Items; Nothing means it has not been built or a setter has invalidated it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Lazily creates one shared instance used as the empty marker and returns that same object on
    ''' every later call. Because all callers share one mutable object, setting a property on it
    ''' changes what Empty returns everywhere.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As BankingDepositSettings
        Get
            If BankingDepositSettings._empty Is Nothing Then
                BankingDepositSettings._empty = New BankingDepositSettings
                With BankingDepositSettings._empty
                    ' Values are set through the properties, not the fields, so only real changes
                    ' fire. On a new instance EntityID goes from 0 to Int64.MinValue and
                    ' BankingDepositSettingsID from 0 to Integer.MinValue, each raising a
                    ' notification. Every flag is already False and raises none.
                    .EntityID = Int64.MinValue
                    .BankingDepositSettingsID = Integer.MinValue
                    .ShowCollectionAmount = False
                    .ShowVariance = False
                    .ShowReceiptNo = False
                    .ShowDisclaimers = False
                    .ShowWitness = False
                    .AllowLostOption = False
                    .AllowSave = False
                    .ShowEFTPOS = False
                    .ShowReport = False
                    .ShowImport = False
                    .ShowAllUnconfirmed = False
                    .AuthorisationCheck = False
                    .ShowSumRecords = False
                    .ShowExpectedAmt = False
                    .SyncOffline = False
                    .AutoFillChubbAmount = False
                    .AutoFillEftposAmount = False
                    .SingleAuthorisationButton = False
                    .ShowChequeRecon = False
                    .ShowPettyCashRecon = False
                    .ShowHeaderCheckboxes = False
                    .ShowAlternateBagNo = False
                    .ShowBagDetailButton = False
                    .ShowCashInvestigationForm = False
                    ' Nothing to String.Empty counts as a change under the string setter's test.
                    ' This line therefore stores the empty string and raises one notification, and
                    ' Empty starts with String.Empty rather than Nothing.
                    .PrintOnVarianceFilePath = String.Empty
                    .ShowVoucherRecon = False
                    .AutoFillVoucherAmount = False
                End With
            End If
            Return BankingDepositSettings._empty
        End Get
    End Property

#End Region

#Region "Shared Property Information Methods"

    ''' <summary>
    ''' Builds a new collection on every call by looking each property up by name through
    ''' reflection, in the same order as Items. Type.GetProperty returns Nothing for a name that
    ''' does not exist. A misspelt or renamed property would therefore hand Nothing to Add rather
    ''' than fail at the lookup.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim propertyInfo As New RENVATEC.Utilities.PropertyInfoCollection
        ' The type is fixed to this class, so the list is the same whichever instance or subclass
        ' later uses it.
        With GetType(BankingDepositSettings)
            propertyInfo.Add(.GetProperty("EntityID"))
            propertyInfo.Add(.GetProperty("BankingDepositSettingsID"))
            propertyInfo.Add(.GetProperty("ShowCollectionAmount"))
            propertyInfo.Add(.GetProperty("ShowVariance"))
            propertyInfo.Add(.GetProperty("ShowReceiptNo"))
            propertyInfo.Add(.GetProperty("ShowDisclaimers"))
            propertyInfo.Add(.GetProperty("ShowWitness"))
            propertyInfo.Add(.GetProperty("AllowLostOption"))
            propertyInfo.Add(.GetProperty("AllowSave"))
            propertyInfo.Add(.GetProperty("ShowEFTPOS"))
            propertyInfo.Add(.GetProperty("ShowReport"))
            propertyInfo.Add(.GetProperty("ShowImport"))
            propertyInfo.Add(.GetProperty("ShowAllUnconfirmed"))
            propertyInfo.Add(.GetProperty("AuthorisationCheck"))
            propertyInfo.Add(.GetProperty("ShowSumRecords"))
            propertyInfo.Add(.GetProperty("ShowExpectedAmt"))
            propertyInfo.Add(.GetProperty("SyncOffline"))
            propertyInfo.Add(.GetProperty("AutoFillChubbAmount"))
            propertyInfo.Add(.GetProperty("AutoFillEftposAmount"))
            propertyInfo.Add(.GetProperty("SingleAuthorisationButton"))
            propertyInfo.Add(.GetProperty("ShowChequeRecon"))
            propertyInfo.Add(.GetProperty("ShowPettyCashRecon"))
            propertyInfo.Add(.GetProperty("ShowHeaderCheckboxes"))
            propertyInfo.Add(.GetProperty("ShowAlternateBagNo"))
            propertyInfo.Add(.GetProperty("ShowBagDetailButton"))
            propertyInfo.Add(.GetProperty("ShowCashInvestigationForm"))
            propertyInfo.Add(.GetProperty("PrintOnVarianceFilePath"))
            propertyInfo.Add(.GetProperty("ShowVoucherRecon"))
            propertyInfo.Add(.GetProperty("AutoFillVoucherAmount"))
        End With
        ' A fresh collection is returned per call, so the caller can change it without affecting
        ' other callers.
        Return propertyInfo
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so both return equal lists built fresh on each call, and
    ''' any property added there appears here too.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
