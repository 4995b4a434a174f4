' Holds one row of a forecast-adjustment data import, either a promotion or a percentage
' adjustment. It keeps both the raw text columns and the resolved values: zone and item IDs, base
' entity ID, dates and a decimal percentage. This class never parses anything itself; the resolved
' values come in through the constructors or the setters. Reading IsValid runs validation once.
' The checks look at the resolved values, while the error messages quote the raw text the user
' supplied. Every data setter clears the cached Items dictionary, and PropertyInformation lists
' the same 24 data properties in the same order that Items uses.
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports System.ComponentModel.DataAnnotations
Imports Brinofen.Extensions
Imports System.Xml.Serialization

Namespace Projections

    ''' <summary>
    ''' Marked serializable and partly XML-serialized. Translations and Items carry XmlIgnore, so
    ''' only the plain data properties and the IImportable bookkeeping properties take part in XML
    ''' output.
    ''' </summary>
    <Serializable()> _
    Public Class ForecastAdjustmentImport
        Inherits MxBusinessObject
        Implements IImportable

        ''' <summary>
        ''' These two codes are matched as exact text against AdjustmentType in Validate. A value
        ''' such as "01" or " 1" matches neither code and is reported as an invalid type.
        ''' </summary>
        Public Const PromotionAdjustment As String = "1"
        Public Const PercentageAdjustment As String = "2"

#Region " Business Methods "

#Region " Validation "

        ''' <summary>
        ''' Holds the result of the last Validate run. It means nothing until IsValid has been read
        ''' once, because nothing else calls Validate.
        ''' </summary>
        Private _isValid As Boolean
        ''' <summary>
        ''' Validation messages are added here and never cleared. This works because Validate runs
        ''' at most once per instance under the _hasBeenValidated guard, so each failed check
        ''' appears exactly once.
        ''' </summary>
        Private _validationErrors As New MxEventList
        ''' <summary>
        ''' This optional extra check is consulted only after every built-in check has passed. Its
        ''' Boolean result replaces _isValid outright.
        ''' </summary>
        Private _validator As IValidator
        ''' <summary>
        ''' Once this flag is set, later changes to data properties do not trigger validation again.
        ''' The property setters clear _items but leave this flag alone.
        ''' </summary>
        Private _hasBeenValidated As Boolean = False

        ''' <summary>
        ''' Position of the row in the import, used as the "#{0}" in every validation message.
        ''' </summary>
        Private _recordNumber As Integer
        Property RecordNumber() As Integer Implements IImportable.RecordNumber
            Get
                Return _recordNumber
            End Get
            Set(ByVal value As Integer)
                _recordNumber = value
            End Set
        End Property

        ' True if the record was imported, False if the record was rejected.
        Private _recordImported As Boolean = False
        ''' <summary>
        ''' Starts False and is never set inside this class. The import process is expected to set
        ''' it after the row has been processed.
        ''' </summary>
        Public Property RecordImported() As Boolean Implements IImportable.RecordImported
            Get
                Return _recordImported
            End Get
            Set(ByVal value As Boolean)
                _recordImported = value
            End Set
        End Property

        ' Translations between column index and column name.
        ' Used for providing specific error messages in validation errors.
        <XmlIgnore()>
        Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
            Get
                ' Each read returns a new, empty dictionary and the setter discards its value. As
                ' a result, no column-name translations are held here, and entries added to the
                ' returned dictionary are lost.
                Return New Dictionary(Of String, String)()
            End Get
            Set(ByVal value As Dictionary(Of String, String))
                ' fake setter.
            End Set
        End Property


        ' An identifier for the current record. This should preferably be meaningful for the
        ' user, e.g. MemberTypeCode, MemberNumber.
        Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
            Get
                ' Validation requires AdjustmentName only for promotion rows, so a percentage row
                ' can have an empty identifier.
                Return Me.AdjustmentName
            End Get
        End Property

        ''' <summary>
        ''' Defaults to True. The importer can set it to False when a row's column count does not
        ''' match; no check in this class reads it.
        ''' </summary>
        Private _fieldCountCorrect As Boolean = True
        Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
            Get
                Return _fieldCountCorrect
            End Get
            Set(value As Boolean)
                _fieldCountCorrect = value
            End Set
        End Property

        ''' <summary>
        ''' Always reports no entity ID for this import type.
        ''' </summary>
        Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
            Return Nothing
        End Function

        ''' <summary>
        ''' Plain pass-through to _validator. Assign it before the first read of IsValid, or it will
        ''' not take part in the one validation run.
        ''' </summary>
        Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
            Get
                Return _validator
            End Get
            Set(ByVal value As IValidator)
                _validator = value
            End Set
        End Property

        ''' <summary>
        ''' Validation is lazy. The first read runs Validate and caches the outcome, and every later
        ''' read returns that cached result even if properties have changed since.
        ''' </summary>
        Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
            Get
                ' The flag is set only after Validate returns. If Validate throws, the next read
                ' will try again and may add duplicate messages for the checks that had already
                ' run.
                If Not Me._hasBeenValidated Then
                    Validate()
                    Me._hasBeenValidated = True
                End If

                Return Me._isValid
            End Get
        End Property

        ''' <summary>
        ''' Returns the live list, so reading this before IsValid gives an empty list rather than
        ''' triggering validation.
        ''' </summary>
        Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
            Get
                Return Me._validationErrors
            End Get
        End Property

        ''' <summary>
        ''' Runs every check without stopping at the first failure, so one row can collect several
        ''' messages. For example, a missing zone ID and a blank base store number give two errors
        ''' and _isValid = False.
        ''' </summary>
        Private Sub Validate()
            ' Starts optimistic. Each failed check then turns it False and appends a message, and
            ' nothing turns it back True except the external validator.
            Me._isValid = True

            ' Only the resolved ZoneID is tested. The raw Zone text is used just in the message,
            ' so a non-empty Zone that was not resolved to an ID is still rejected.
            If Me.ZoneID Is Nothing Then
                Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Zone '{1}' is not a valid Data Import zone", Me.RecordNumber, Me.Zone)))
                Me._isValid = False
            End If

            ' A null resolved date means the raw date text could not be turned into a date. The
            ' raw text is echoed back so the user sees what was typed.
            If Me.ActualAdjustmentStartDate Is Nothing Then
                Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Adjustment Start Date '{1}' is invalid", Me.RecordNumber, Me.AdjustmentStartDate)))
                Me._isValid = False
            End If

            If Me.ActualAdjustmentEndDate Is Nothing Then
                Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Adjustment End Date '{1}' is invalid", Me.RecordNumber, Me.AdjustmentEndDate)))
                Me._isValid = False
            End If

            ' The ordering check runs only when both dates resolved, which avoids a second,
            ' misleading error for a date that is already missing. A start on the 10th with an end
            ' on the 1st of the same month fails; equal start and end dates pass.
            If Me.ActualAdjustmentEndDate IsNot Nothing AndAlso Me.ActualAdjustmentStartDate IsNot Nothing Then
                If Me.ActualAdjustmentStartDate > Me.ActualAdjustmentEndDate Then
                    Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Adjustment Start Date '{1}' is after the Adjustment End Date '{2}' ", Me.RecordNumber, Me.AdjustmentStartDate, Me.AdjustmentEndDate)))
                    Me._isValid = False
                End If
            End If

            ' The percentage is required for both adjustment types, because this check comes
            ' before the type-specific branch.
            If Me.ActualAdjustmentPercentage Is Nothing Then
                Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Adjustment Percentage '{1}' is invalid", Me.RecordNumber, Me.AdjustmentPercentage)))
                Me._isValid = False
            End If

            ' The checks are chained with ElseIf, so a blank store number produces a single
            ' "blank" error and the ID is not checked. Otherwise a null ID, or an ID of 0 or
            ' below, is rejected; an ID of 5 passes and an ID of 0 fails.
            If String.IsNullOrEmpty(Me.BaseStoreNumber) Then
                Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Base Store Number is blank", Me.RecordNumber)))
                Me._isValid = False
            ElseIf Me.BaseEntityID Is Nothing OrElse Me.BaseEntityID <= 0 Then
                Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Base Store Number '{1}' is invalid", Me.RecordNumber, Me.BaseStoreNumber)))
                Me._isValid = False
            End If

            ' The type-specific helpers add their own errors and clear _isValid directly. An
            ' unrecognized type, including Nothing (which VB compares as an empty string here),
            ' runs neither helper.
            Select Case Me.AdjustmentType
                ' Percentage rows need only a reason beyond the common checks. The promotion item
                ' and mirror fields are not looked at for them.
                Case PercentageAdjustment
                    ValidatePercentageFields()
                Case PromotionAdjustment
                    ValidatePromotionFields()
                Case Else
                    Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid Adjustment Type '{1}', must be '{2}' or '{3}'", Me.RecordNumber, Me.AdjustmentType, PromotionAdjustment, PercentageAdjustment)))
                    Me._isValid = False
            End Select

            ' The external validator runs last and only on a row that is valid so far. Its result
            ' overwrites _isValid, so it can reject a row but never rescue one that already
            ' failed.
            If Me._isValid AndAlso Me._validator IsNot Nothing Then
                Me._isValid = Me._validator.Validate(Me)
            End If
        End Sub


        ''' <summary>
        ''' Shares _isValid and the error list with Validate. It only ever lowers _isValid, never
        ''' raises it.
        ''' </summary>
        Private Sub ValidatePercentageFields()
            If String.IsNullOrEmpty(AdjustmentReason) Then
                Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Percentage Adjustment must include a reason", Me.RecordNumber)))
                Me._isValid = False
            End If
        End Sub

        ''' <summary>
        ''' The sales item is always required. The mirror item is optional, but once it is given,
        ''' its ID and both mirror dates become required and must be in order.
        ''' </summary>
        Private Sub ValidatePromotionFields()
            If String.IsNullOrEmpty(Me.AdjustmentName) Then
                Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Promotion Adjustment Name is blank", Me.RecordNumber)))
                Me._isValid = False
            End If

            ' As with the zone, only the resolved ID is checked, and the raw PromotionSalesItem
            ' text is echoed in the message.
            If Me.PromotionSalesItemID Is Nothing Then
                Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Promotion Sales Item '{1}' is invalid", Me.RecordNumber, Me.PromotionSalesItem)))
                Me._isValid = False
            End If

            ' VB string comparison treats Nothing as equal to String.Empty, so a null or empty
            ' mirror item skips every mirror check in this block.
            If Me.PromotionMirrorItem <> String.Empty Then
                If Me.PromotionMirrorItemID Is Nothing Then
                    Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Promotion Mirror Item '{1}' is invalid", Me.RecordNumber, Me.PromotionMirrorItem)))
                    Me._isValid = False
                End If

                ' Mirror dates are checked only inside the mirror-item branch, so dates supplied
                ' without a mirror item are ignored by validation.
                If Me.ActualMirrorStartDate Is Nothing Then
                    Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Mirror Start Date '{1}' is invalid", Me.RecordNumber, Me.MirrorStartDate)))
                    Me._isValid = False
                End If

                If Me.ActualMirrorEndDate Is Nothing Then
                    Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Mirror End Date '{1}' is invalid", Me.RecordNumber, Me.MirrorEndDate)))
                    Me._isValid = False
                End If

                ' Same rule as the adjustment dates. Both must resolve before their order is
                ' compared, and equal dates are accepted.
                If Me.ActualMirrorEndDate IsNot Nothing AndAlso Me.ActualMirrorStartDate IsNot Nothing Then
                    If Me.ActualMirrorStartDate > Me.ActualMirrorEndDate Then
                        Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Mirror Start Date '{1}' is after the Mirror End Date '{2}' ", Me.RecordNumber, Me.MirrorStartDate, Me.MirrorEndDate)))
                        Me._isValid = False
                    End If
                End If
            End If

            ' This check depends only on the two resolved IDs, so it also runs when a mirror ID is
            ' set but the mirror text is empty. If the sales item and mirror item resolve to the
            ' same ID (for example both 42), the row is rejected.
            If Me.PromotionSalesItemID IsNot Nothing AndAlso Me.PromotionMirrorItemID IsNot Nothing Then
                If Me.PromotionSalesItemID = Me.PromotionMirrorItemID Then
                    Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Promotion Sales Item '{1}' is the same as the Promotion Mirror Item ", Me.RecordNumber, Me.PromotionSalesItem)))
                    Me._isValid = False
                End If
            End If
        End Sub

#End Region

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _adjustmentName As String
        ''' <summary>
        ''' Like every data property below, the setter clears _items so that the next read of Items
        ''' rebuilds the dictionary from current field values. None of these setters resets
        ''' validation state.
        ''' </summary>
        Public Overridable Property AdjustmentName() As String
            Get
                Return _adjustmentName
            End Get
            Set(ByVal value As String)
                _adjustmentName = value
                ' Clearing the cache here is what keeps Items consistent. A new setter that skips
                ' this line would leave Items returning a stale value for that field.
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _adjustmentType As String
        Public Overridable Property AdjustmentType() As String
            Get
                Return _adjustmentType
            End Get
            Set(ByVal value As String)
                _adjustmentType = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _zone As String
        Public Overridable Property Zone() As String
            Get
                Return _zone
            End Get
            Set(ByVal value As String)
                _zone = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _adjustmentStartDate As String
        Public Overridable Property AdjustmentStartDate() As String
            Get
                Return _adjustmentStartDate
            End Get
            Set(ByVal value As String)
                _adjustmentStartDate = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _adjustmentEndDate As String
        Public Overridable Property AdjustmentEndDate() As String
            Get
                Return _adjustmentEndDate
            End Get
            Set(ByVal value As String)
                _adjustmentEndDate = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _adjustmentPercentage As String
        Public Overridable Property AdjustmentPercentage() As String
            Get
                Return _adjustmentPercentage
            End Get
            Set(ByVal value As String)
                _adjustmentPercentage = value
                _items = Nothing
            End Set
        End Property


        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _adjustmentReason As String
        Public Overridable Property AdjustmentReason() As String
            Get
                Return _adjustmentReason
            End Get
            Set(ByVal value As String)
                _adjustmentReason = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _promotionSalesItem As String
        Public Overridable Property PromotionSalesItem() As String
            Get
                Return _promotionSalesItem
            End Get
            Set(ByVal value As String)
                _promotionSalesItem = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _promotionMirrorItem As String
        Public Overridable Property PromotionMirrorItem() As String
            Get
                Return _promotionMirrorItem
            End Get
            Set(ByVal value As String)
                _promotionMirrorItem = value
                _items = Nothing
            End Set
        End Property


        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _mirrorStartDate As String
        Public Overridable Property MirrorStartDate() As String
            Get
                Return _mirrorStartDate
            End Get
            Set(ByVal value As String)
                _mirrorStartDate = value
                _items = Nothing
            End Set
        End Property


        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _mirrorEndDate As String
        Public Overridable Property MirrorEndDate() As String
            Get
                Return _mirrorEndDate
            End Get
            Set(ByVal value As String)
                _mirrorEndDate = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _reverseOut As Boolean
        Public Overridable Property ReverseOut() As Boolean
            Get
                Return _reverseOut
            End Get
            Set(ByVal value As Boolean)
                _reverseOut = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _limitedTimeOffer As Boolean
        Public Overridable Property LimitedTimeOffer() As Boolean
            Get
                Return _limitedTimeOffer
            End Get
            Set(ByVal value As Boolean)
                _limitedTimeOffer = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _baseStoreNumber As String
        Public Overridable Property BaseStoreNumber() As String
            Get
                Return _baseStoreNumber
            End Get
            Set(ByVal value As String)
                _baseStoreNumber = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _aboveStore As Boolean
        Public Overridable Property AboveStore() As Boolean
            Get
                Return _aboveStore
            End Get
            Set(ByVal value As Boolean)
                _aboveStore = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _zoneID As Integer?
        ''' <summary>
        ''' Null means the zone text did not resolve, and Validate reports that as an invalid Data
        ''' Import zone.
        ''' </summary>
        Public Overridable Property ZoneID() As Integer?
            Get
                Return _zoneID
            End Get
            Set(ByVal value As Integer?)
                _zoneID = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _baseEntityID As Long?
        ''' <summary>
        ''' Validate accepts only positive values, so a resolved value of 0 is treated the same as a
        ''' missing one.
        ''' </summary>
        Public Overridable Property BaseEntityID() As Long?
            Get
                Return _baseEntityID
            End Get
            Set(ByVal value As Long?)
                _baseEntityID = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _promotionSalesItemID As Long?
        Public Overridable Property PromotionSalesItemID() As Long?
            Get
                Return _promotionSalesItemID
            End Get
            Set(ByVal value As Long?)
                _promotionSalesItemID = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _promotionMirrorItemID As Long?
        Public Overridable Property PromotionMirrorItemID() As Long?
            Get
                Return _promotionMirrorItemID
            End Get
            Set(ByVal value As Long?)
                _promotionMirrorItemID = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _actualAdjustmentStartDate As DateTime?
        ''' <summary>
        ''' The resolved form of AdjustmentStartDate. Validate relies on this value, not on the
        ''' text, for both the presence check and the ordering check.
        ''' </summary>
        Public Overridable Property ActualAdjustmentStartDate() As DateTime?
            Get
                Return _actualAdjustmentStartDate
            End Get
            Set(ByVal value As DateTime?)
                _actualAdjustmentStartDate = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _actualAdjustmentEndDate As DateTime?
        Public Overridable Property ActualAdjustmentEndDate() As DateTime?
            Get
                Return _actualAdjustmentEndDate
            End Get
            Set(ByVal value As DateTime?)
                _actualAdjustmentEndDate = value
                _items = Nothing
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _actualMirrorStartDate As DateTime?
        Public Overridable Property ActualMirrorStartDate() As DateTime?
            Get
                Return _actualMirrorStartDate
            End Get
            Set(ByVal value As DateTime?)
                _actualMirrorStartDate = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _actualMirrorEndDate As DateTime?
        Public Overridable Property ActualMirrorEndDate() As DateTime?
            Get
                Return _actualMirrorEndDate
            End Get
            Set(ByVal value As DateTime?)
                _actualMirrorEndDate = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _actualAdjustmentPercentage As [Decimal]?
        ''' <summary>
        ''' The resolved form of AdjustmentPercentage. Validate only checks that it is present; no
        ''' range is enforced, so negative or very large values pass.
        ''' </summary>
        Public Overridable Property ActualAdjustmentPercentage() As [Decimal]?
            Get
                Return _actualAdjustmentPercentage
            End Get
            Set(ByVal value As Decimal?)
                _actualAdjustmentPercentage = value
                _items = Nothing
            End Set
        End Property


#End Region

#Region "Constructors"

        ''' <summary>
        ''' Leaves every field at its type default (Nothing for strings and nullables, False for
        ''' Booleans) and leaves _items unset, so the first read of Items builds it.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Assigns the backing fields directly rather than going through the setters. _items is
        ''' still Nothing in a new instance, so no cache needs clearing. The parameter order matches
        ''' the order used by Items and PropertyInformation.
        ''' </summary>
        Public Sub New(ByVal adjustmentName As String, ByVal adjustmentType As String, ByVal zone As String, ByVal adjustmentStartDate As String, ByVal adjustmentEndDate As String, ByVal adjustmentPercentage As String, ByVal adjustmentReason As String, ByVal promotionSalesItem As String, ByVal promotionMirrorItem As String, ByVal mirrorStartDate As String, ByVal mirrorEndDate As String, ByVal reverseOut As Boolean, ByVal limitedTimeOffer As Boolean, ByVal baseStoreNumber As String, ByVal aboveStore As Boolean, ByVal zoneID As Integer?, ByVal baseEntityID As Long?, ByVal promotionSalesItemID As Long?, ByVal promotionMirrorItemID As Long?, ByVal actualAdjustmentStartDate As Date?, ByVal actualAdjustmentEndDate As Date?, ByVal actualMirrorStartDate As Date?, ByVal actualMirrorEndDate As Date?, ByVal actualAdjustmentPercentage As [Decimal]?)
            _adjustmentName = adjustmentName
            _adjustmentType = adjustmentType
            _zone = zone
            _adjustmentStartDate = adjustmentStartDate
            _adjustmentEndDate = adjustmentEndDate
            _adjustmentPercentage = adjustmentPercentage
            _adjustmentReason = adjustmentReason
            _promotionSalesItem = promotionSalesItem
            _promotionMirrorItem = promotionMirrorItem
            _mirrorStartDate = mirrorStartDate
            _mirrorEndDate = mirrorEndDate
            _reverseOut = reverseOut
            _limitedTimeOffer = limitedTimeOffer
            _baseStoreNumber = baseStoreNumber
            _aboveStore = aboveStore
            _zoneID = zoneID
            _baseEntityID = baseEntityID
            _promotionSalesItemID = promotionSalesItemID
            _promotionMirrorItemID = promotionMirrorItemID
            _actualAdjustmentStartDate = actualAdjustmentStartDate
            _actualAdjustmentEndDate = actualAdjustmentEndDate
            _actualMirrorStartDate = actualMirrorStartDate
            _actualMirrorEndDate = actualMirrorEndDate
            _actualAdjustmentPercentage = actualAdjustmentPercentage
        End Sub

        ''' <summary>
        ''' Uses the same 24 keys that Items writes, so passing one instance's Items dictionary here
        ''' rebuilds an equal set of data values. Strings fall back to String.Empty, Booleans to
        ''' False and nullable values to Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _adjustmentName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AdjustmentName", String.Empty)
            _adjustmentType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AdjustmentType", String.Empty)
            _zone = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Zone", String.Empty)
            _adjustmentStartDate = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AdjustmentStartDate", String.Empty)
            _adjustmentEndDate = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AdjustmentEndDate", String.Empty)
            _adjustmentPercentage = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AdjustmentPercentage", String.Empty)
            _adjustmentReason = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AdjustmentReason", String.Empty)
            _promotionSalesItem = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PromotionSalesItem", String.Empty)
            _promotionMirrorItem = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PromotionMirrorItem", String.Empty)
            _mirrorStartDate = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "MirrorStartDate", String.Empty)
            _mirrorEndDate = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "MirrorEndDate", String.Empty)
            _reverseOut = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "ReverseOut", False)
            _limitedTimeOffer = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "LimitedTimeOffer", False)
            _baseStoreNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "BaseStoreNumber", String.Empty)
            _aboveStore = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "AboveStore", False)
            ' The nullable keys fall back to Nothing, so a dictionary without resolved IDs or
            ' dates produces a record that Validate will reject for those fields.
            _zoneID = MxDataUtility.TryGetValueFromDictionary(Of Integer?)(dictionary, "ZoneID", Nothing)
            _baseEntityID = MxDataUtility.TryGetValueFromDictionary(Of Long?)(dictionary, "BaseEntityID", Nothing)
            _promotionSalesItemID = MxDataUtility.TryGetValueFromDictionary(Of Long?)(dictionary, "PromotionSalesItemID", Nothing)
            _promotionMirrorItemID = MxDataUtility.TryGetValueFromDictionary(Of Long?)(dictionary, "PromotionMirrorItemID", Nothing)
            _actualAdjustmentStartDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime?)(dictionary, "ActualAdjustmentStartDate", Nothing)
            _actualAdjustmentEndDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime?)(dictionary, "ActualAdjustmentEndDate", Nothing)
            _actualMirrorStartDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime?)(dictionary, "ActualMirrorStartDate", Nothing)
            _actualMirrorEndDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime?)(dictionary, "ActualMirrorEndDate", Nothing)
            _actualAdjustmentPercentage = MxDataUtility.TryGetValueFromDictionary(Of [Decimal]?)(dictionary, "ActualAdjustmentPercentage", Nothing)
        End Sub

        ''' <summary>
        ''' Copies only the 24 data values through the public setters. RecordNumber, RecordImported,
        ''' FieldCountCorrect, the external validator and any validation results are not carried
        ''' over, so the copy is validated afresh.
        ''' </summary>
        Public Sub New(ByVal source As ForecastAdjustmentImport)
            ' Going through the setters clears _items on each call. Because the properties are
            ' Overridable, a subclass override of a setter also runs during the copy.
            Me.AdjustmentName = source.AdjustmentName
            Me.AdjustmentType = source.AdjustmentType
            Me.Zone = source.Zone
            Me.AdjustmentStartDate = source.AdjustmentStartDate
            Me.AdjustmentEndDate = source.AdjustmentEndDate
            Me.AdjustmentPercentage = source.AdjustmentPercentage
            Me.AdjustmentReason = source.AdjustmentReason
            Me.PromotionSalesItem = source.PromotionSalesItem
            Me.PromotionMirrorItem = source.PromotionMirrorItem
            Me.MirrorStartDate = source.MirrorStartDate
            Me.MirrorEndDate = source.MirrorEndDate
            Me.ReverseOut = source.ReverseOut
            Me.LimitedTimeOffer = source.LimitedTimeOffer
            Me.BaseStoreNumber = source.BaseStoreNumber
            Me.AboveStore = source.AboveStore
            Me.ZoneID = source.ZoneID
            Me.BaseEntityID = source.BaseEntityID
            Me.PromotionSalesItemID = source.PromotionSalesItemID
            Me.PromotionMirrorItemID = source.PromotionMirrorItemID
            Me.ActualAdjustmentStartDate = source.ActualAdjustmentStartDate
            Me.ActualAdjustmentEndDate = source.ActualAdjustmentEndDate
            Me.ActualMirrorStartDate = source.ActualMirrorStartDate
            Me.ActualMirrorEndDate = source.ActualMirrorEndDate
            Me.ActualAdjustmentPercentage = source.ActualAdjustmentPercentage

        End Sub


#End Region

#Region " Generic Settings "

        ''' <summary>
        ''' Lazily built snapshot of the 24 data values. Any data setter sets it back to Nothing, so
        ''' it is never more than one rebuild behind the fields.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Overrides the base business object's Items. Keys are the property names, which is how
        ''' the dictionary constructor can read them back.
        ''' </summary>
        <XmlIgnore()>
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Builds the snapshot from the backing fields, not the properties, so overridden
                ' getters in a subclass are not reflected here. The dictionary is created once per
                ' change cycle, and the same instance is returned until a setter clears it.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("AdjustmentName", _adjustmentName)
                    _items.Add("AdjustmentType", _adjustmentType)
                    _items.Add("Zone", _zone)
                    _items.Add("AdjustmentStartDate", _adjustmentStartDate)
                    _items.Add("AdjustmentEndDate", _adjustmentEndDate)
                    _items.Add("AdjustmentPercentage", _adjustmentPercentage)
                    _items.Add("AdjustmentReason", _adjustmentReason)
                    _items.Add("PromotionSalesItem", _promotionSalesItem)
                    _items.Add("PromotionMirrorItem", _promotionMirrorItem)
                    _items.Add("MirrorStartDate", _mirrorStartDate)
                    _items.Add("MirrorEndDate", _mirrorEndDate)
                    _items.Add("ReverseOut", _reverseOut)
                    _items.Add("LimitedTimeOffer", _limitedTimeOffer)
                    _items.Add("BaseStoreNumber", _baseStoreNumber)
                    _items.Add("AboveStore", _aboveStore)
                    _items.Add("ZoneID", _zoneID)
                    _items.Add("BaseEntityID", _baseEntityID)
                    _items.Add("PromotionSalesItemID", _promotionSalesItemID)
                    _items.Add("PromotionMirrorItemID", _promotionMirrorItemID)
                    _items.Add("ActualAdjustmentStartDate", _actualAdjustmentStartDate)
                    _items.Add("ActualAdjustmentEndDate", _actualAdjustmentEndDate)
                    _items.Add("ActualMirrorStartDate", _actualMirrorStartDate)
                    _items.Add("ActualMirrorEndDate", _actualMirrorEndDate)
                    _items.Add("ActualAdjustmentPercentage", _actualAdjustmentPercentage)
                End If
                Return _items
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As ForecastAdjustmentImport

        ''' <summary>
        ''' A lazily created shared instance with empty strings, False flags and null resolved
        ''' values. It would fail validation on zone, dates, percentage, base store and type.
        ''' </summary>
        Public Shared ReadOnly Property [Empty]() As ForecastAdjustmentImport

            Get
                ' Every caller receives the same object, so changing a property on the value
                ' returned here changes it for every later reader of Empty.
                If _empty Is Nothing Then
                    Dim emptyInstance As New ForecastAdjustmentImport
                    With emptyInstance
                        .AdjustmentName = String.Empty
                        .AdjustmentType = String.Empty
                        .Zone = String.Empty
                        .AdjustmentStartDate = String.Empty
                        .AdjustmentEndDate = String.Empty
                        .AdjustmentPercentage = String.Empty
                        .AdjustmentReason = String.Empty
                        .PromotionSalesItem = String.Empty
                        .PromotionMirrorItem = String.Empty
                        .MirrorStartDate = String.Empty
                        .MirrorEndDate = String.Empty
                        .ReverseOut = False
                        .LimitedTimeOffer = False
                        .BaseStoreNumber = String.Empty
                        .AboveStore = False
                        .ZoneID = Nothing
                        .BaseEntityID = Nothing
                        .PromotionSalesItemID = Nothing
                        .PromotionMirrorItemID = Nothing
                        .ActualAdjustmentStartDate = Nothing
                        .ActualAdjustmentEndDate = Nothing
                        .ActualMirrorStartDate = Nothing
                        .ActualMirrorEndDate = Nothing
                        .ActualAdjustmentPercentage = Nothing
                    End With
                    ' The field is assigned only after the instance is fully populated, so a
                    ' reader never sees a partly filled Empty through this getter.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Builds a new collection on each call with the 24 data properties in the same order as
        ''' Items and the full constructor. Bookkeeping properties such as RecordNumber and IsValid
        ''' are left out.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim _info As PropertyInfoCollection = New PropertyInfoCollection
            Dim _type As Type = GetType(ForecastAdjustmentImport)
            ' GetProperty looks properties up by their exact names as strings. If one is renamed
            ' without updating its string here, Nothing is added in its place.
            _info.Add(_type.GetProperty("AdjustmentName"))
            _info.Add(_type.GetProperty("AdjustmentType"))
            _info.Add(_type.GetProperty("Zone"))
            _info.Add(_type.GetProperty("AdjustmentStartDate"))
            _info.Add(_type.GetProperty("AdjustmentEndDate"))
            _info.Add(_type.GetProperty("AdjustmentPercentage"))
            _info.Add(_type.GetProperty("AdjustmentReason"))
            _info.Add(_type.GetProperty("PromotionSalesItem"))
            _info.Add(_type.GetProperty("PromotionMirrorItem"))
            _info.Add(_type.GetProperty("MirrorStartDate"))
            _info.Add(_type.GetProperty("MirrorEndDate"))
            _info.Add(_type.GetProperty("ReverseOut"))
            _info.Add(_type.GetProperty("LimitedTimeOffer"))
            _info.Add(_type.GetProperty("BaseStoreNumber"))
            _info.Add(_type.GetProperty("AboveStore"))
            _info.Add(_type.GetProperty("ZoneID"))
            _info.Add(_type.GetProperty("BaseEntityID"))
            _info.Add(_type.GetProperty("PromotionSalesItemID"))
            _info.Add(_type.GetProperty("PromotionMirrorItemID"))
            _info.Add(_type.GetProperty("ActualAdjustmentStartDate"))
            _info.Add(_type.GetProperty("ActualAdjustmentEndDate"))
            _info.Add(_type.GetProperty("ActualMirrorStartDate"))
            _info.Add(_type.GetProperty("ActualMirrorEndDate"))
            _info.Add(_type.GetProperty("ActualAdjustmentPercentage"))
            Return _info
        End Function

        ''' <summary>
        ''' Returns exactly the same list as PropertyInformation, so reading and general property
        ''' handling share one column set and one order.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function


    End Class

End Namespace
