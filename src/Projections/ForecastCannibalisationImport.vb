' Represents one imported cannibalisation row, holding the raw text read from the input (promotion
' name, sales item, percentage and mirror start date) alongside resolved typed values (item IDs, a
' date and a decimal percentage). An instance can be built empty, from explicit values, from a
' dictionary keyed by property name, or copied from another instance. Validation runs lazily the
' first time IsValid is read. It appends error events for blank or unresolved fields and consults
' the external validator only when those built-in checks pass, and the outcome is then cached.
' Each of the eight data property setters discards the cached Items dictionary so that it is
' rebuilt from current field values on the next read.
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

Namespace Projections
    ''' <summary>
    ''' Of the members declared here, only the eight data properties and RecordNumber lack
    ''' XmlIgnore, so they are what XML serialization of this class writes out.
    ''' </summary>
    <Serializable()> _
    Public Class ForecastCannibalisationImport
        Inherits MxBusinessObject
        Implements IImportable

#Region " Members and Properties "

#Region " Field Count "

        ''' <summary>
        ''' Only meaningful once _hasBeenValidated is True; before that it holds its default of
        ''' False.
        ''' </summary>
        Private _isValid As Boolean
        ''' <summary>
        ''' Validate appends its error events here and this class never clears them, so callers see
        ''' every message from the one validation pass.
        ''' </summary>
        Private _validationErrors As New MxEventList
        Private _validator As IValidator
        ''' <summary>
        ''' Once set, nothing here resets it. Changing data properties after IsValid has been read
        ''' leaves the cached result and error list unchanged.
        ''' </summary>
        Private _hasBeenValidated As Boolean = False
        Private _recordNumber As Integer
        Private _recordImported As Boolean = False
        ''' <summary>
        ''' Defaults to True, and Validate does not consult it, so a wrong field count alone does
        ''' not make IsValid return False.
        ''' </summary>
        Private _fieldCountCorrect As Boolean = True

        ''' <summary>
        ''' Indicates if the effective line, when parsed, had the correct number of fields.
        ''' </summary>
        <XmlIgnore()> Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
            Get
                Return _fieldCountCorrect
            End Get
            Set(ByVal Value As Boolean)
                _fieldCountCorrect = Value
            End Set
        End Property

#End Region

#Region " IEntity "

        Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
            ' No entity ID exists for an import row, so callers always receive Nothing.
            Return Nothing
        End Function

#End Region

#Region " IImportable "

        <XmlIgnore()> Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
            Get
                ' For example, PromotionName "Summer" and CannibalisedSalesItem "A100" give
                ' "Summer:A100". A Nothing value formats as empty, so a missing promotion name
                ' gives ":A100".
                Return String.Format("{0}:{1}", Me.PromotionName, Me.CannibalisedSalesItem)
            End Get
        End Property

        <XmlIgnore()> Public Property RecordImported() As Boolean Implements IImportable.RecordImported
            Get
                Return _recordImported
            End Get
            Set(ByVal Value As Boolean)
                _recordImported = Value
            End Set
        End Property

        <XmlIgnore()> Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
            Get
                ' Each read returns a new empty dictionary and the setter discards its value, so
                ' entries added to the returned dictionary are lost.
                Return New Dictionary(Of String, String)
            End Get
            Set(ByVal Value As Dictionary(Of String, String))

            End Set
        End Property

        Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
            Get
                Return _recordNumber
            End Get

            Set(ByVal Value As Integer)
                _recordNumber = Value
            End Set
        End Property

        ''' <summary>
        ''' Replaces the IsValid function.  Must be set before IsValid is called.  This is not set in the class
        ''' constructor, as then tight coupling is introduced with the business rules.
        ''' </summary>
        <XmlIgnore()> _
        Public Property ExternalValidator As IValidator Implements IImportable.ExternalValidator
            Get
                Return _validator
            End Get
            Set(ByVal value As IValidator)
                ' Assigning a validator after IsValid has been read has no effect, because the
                ' cached result is returned without validating again.
                _validator = value
            End Set
        End Property


        ' Indicates if the ImportableObject is valid, and if there are any records that have passed the necessary
        ' validation to allow import

        <XmlIgnore()> Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
            Get

                ' Check if the Import Object has been validated yet
                If _hasBeenValidated = False Then
                    ' It hasn't been validated, so check the object's validity
                    Validate()
                End If

                ' On every read after the first, this returns the cached outcome without running
                ' the checks again.
                Return _isValid

            End Get
        End Property

        ' A collection of any Business Rule validation errors which were found during the processing of the
        ' ImportObject
        <XmlIgnore()> Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
            Get
                Return _validationErrors
            End Get
        End Property

        ''' <summary>
        ''' The built-in checks all run rather than stopping at the first failure, so one record can
        ''' collect up to three error events: one for the promotion name, one for the sales item and
        ''' one for the percentage.
        ''' </summary>
        Private Sub Validate()

            ' Starts as True, and any failing check below sets it to False; nothing sets it back
            ' to True except the external validator's result.
            _isValid = True

            If String.IsNullOrEmpty(Me.PromotionName) Then
                ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Promotion Name is blank", RecordNumber)))
                _isValid = False
            End If

            ' The ElseIf means a blank sales item yields only the "blank" message. The
            ' unresolved-ID message appears only when text is present but CannibalisedSalesItemID
            ' is still Nothing.
            If String.IsNullOrEmpty(Me.CannibalisedSalesItem) Then
                ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Promotion Sales Item is blank", RecordNumber)))
                _isValid = False

            ElseIf Me.CannibalisedSalesItemID.HasValue = False Then
                ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Promotion Sales Item '{1}' is invalid", RecordNumber, Me.CannibalisedSalesItem)))
                _isValid = False
            End If


            ' This tests the parsed decimal but quotes the raw text. For example,
            ' AdjustmentPercentage "abc" with no ActualAdjustmentPercentage produces "The
            ' Cannibalisation Percentage 'abc' is invalid".
            If Me.ActualAdjustmentPercentage.HasValue = False Then
                ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: The Cannibalisation Percentage '{1}' is invalid", RecordNumber, Me.AdjustmentPercentage)))

                _isValid = False
            End If


            ' Further validation
            If _isValid AndAlso _validator IsNot Nothing Then
                ' The external validator's result replaces _isValid outright, and it only runs
                ' after all built-in checks have passed.
                _isValid = _validator.Validate(Me)
            End If

            ' This is set only after the external validator has returned, so an exception from the
            ' validator leaves the record unvalidated and the next read of IsValid tries again.
            _hasBeenValidated = True

        End Sub

#End Region

        Private _promotionName As String

        Public Overridable Property PromotionName() As String
            Get
                Return _promotionName
            End Get
            Set(ByVal value As String)

                _promotionName = value
                ' Dropping the cached dictionary makes the next read of Items rebuild it with the
                ' new value; the other data setters below do the same.
                _items = Nothing
            End Set
        End Property

        Private _cannibalisedSalesItem As String

        Public Overridable Property CannibalisedSalesItem() As String
            Get
                Return _cannibalisedSalesItem
            End Get
            Set(ByVal value As String)

                _cannibalisedSalesItem = value
                _items = Nothing
            End Set
        End Property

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

        Private _forecastingIntroduceItemID As Long?

        Public Overridable Property ForecastingIntroduceItemID() As Long?
            Get
                Return _forecastingIntroduceItemID
            End Get
            Set(ByVal value As Long?)

                _forecastingIntroduceItemID = value
                _items = Nothing
            End Set
        End Property

        Private _cannibalisedSalesItemID As Long?

        Public Overridable Property CannibalisedSalesItemID() As Long?
            Get
                Return _cannibalisedSalesItemID
            End Get
            Set(ByVal value As Long?)

                _cannibalisedSalesItemID = value
                _items = Nothing
            End Set
        End Property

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

        Private _actualAdjustmentPercentage As Decimal?

        Public Overridable Property ActualAdjustmentPercentage() As Decimal?
            Get
                Return _actualAdjustmentPercentage
            End Get
            Set(ByVal value As Decimal?)

                _actualAdjustmentPercentage = value
                _items = Nothing
            End Set
        End Property

#End Region

#Region " Constructors "

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the backing fields directly rather than through the setters, which is harmless
        ''' here because _items is still Nothing on a new instance.
        ''' </summary>
        Public Sub New(ByVal promotionName As String, ByVal cannibalisedSalesItem As String, ByVal adjustmentPercentage As String, ByVal mirrorStartDate As String, ByVal forecastingIntroduceItemID As Long?, ByVal cannibalisedSalesItemID As Long?, ByVal actualMirrorStartDate As DateTime?, ByVal actualAdjustmentPercentage As Decimal?)

            _promotionName = promotionName

            _cannibalisedSalesItem = cannibalisedSalesItem

            _adjustmentPercentage = adjustmentPercentage

            _mirrorStartDate = mirrorStartDate

            _forecastingIntroduceItemID = forecastingIntroduceItemID

            _cannibalisedSalesItemID = cannibalisedSalesItemID

            _actualMirrorStartDate = actualMirrorStartDate

            _actualAdjustmentPercentage = actualAdjustmentPercentage

        End Sub

        ''' <summary>
        ''' The keys match those that Items produces, so a dictionary taken from one instance's
        ''' Items can be passed here to build an equivalent instance.
        ''' </summary>
        Public Sub New(ByVal dictionary As System.Collections.IDictionary)

            _promotionName = MxDataUtility.TryGetValueFromDictionary(dictionary, "PromotionName", String.Empty)

            _cannibalisedSalesItem = MxDataUtility.TryGetValueFromDictionary(dictionary, "CannibalisedSalesItem", String.Empty)

            _adjustmentPercentage = MxDataUtility.TryGetValueFromDictionary(dictionary, "AdjustmentPercentage", String.Empty)

            _mirrorStartDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "MirrorStartDate", String.Empty)

            _forecastingIntroduceItemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastingIntroduceItemID", CType(Nothing, Long?))

            _cannibalisedSalesItemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CannibalisedSalesItemID", CType(Nothing, Long?))

            _actualMirrorStartDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "ActualMirrorStartDate", CType(Nothing, DateTime?))

            _actualAdjustmentPercentage = MxDataUtility.TryGetValueFromDictionary(dictionary, "ActualAdjustmentPercentage", CType(Nothing, Decimal?))

        End Sub

        ''' <summary>
        ''' Copies only the eight data values. The copy starts unvalidated, with its own empty error
        ''' list, a record number of zero and no external validator, and a Nothing source raises
        ''' NullReferenceException.
        ''' </summary>
        Public Sub New(ByVal source As ForecastCannibalisationImport)

            Me.PromotionName = source.PromotionName

            Me.CannibalisedSalesItem = source.CannibalisedSalesItem

            Me.AdjustmentPercentage = source.AdjustmentPercentage

            Me.MirrorStartDate = source.MirrorStartDate

            Me.ForecastingIntroduceItemID = source.ForecastingIntroduceItemID

            Me.CannibalisedSalesItemID = source.CannibalisedSalesItemID

            Me.ActualMirrorStartDate = source.ActualMirrorStartDate

            Me.ActualAdjustmentPercentage = source.ActualAdjustmentPercentage

        End Sub

#End Region

#Region " Items Collection "

        ''' <summary>
        ''' Holds a lazily built snapshot of the data fields, where Nothing means it must be rebuilt
        ''' on the next read.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        <XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get

                ' For example, after PromotionName is set to "Winter" this is Nothing, so the next
                ' read builds a fresh dictionary whose "PromotionName" entry is "Winter".
                If _items Is Nothing Then

                    _items = New Dictionary(Of String, Object)

                    _items.Add("PromotionName", _promotionName)

                    _items.Add("CannibalisedSalesItem", _cannibalisedSalesItem)

                    _items.Add("AdjustmentPercentage", _adjustmentPercentage)

                    _items.Add("MirrorStartDate", _mirrorStartDate)

                    _items.Add("ForecastingIntroduceItemID", _forecastingIntroduceItemID)

                    _items.Add("CannibalisedSalesItemID", _cannibalisedSalesItemID)

                    _items.Add("ActualMirrorStartDate", _actualMirrorStartDate)

                    _items.Add("ActualAdjustmentPercentage", _actualAdjustmentPercentage)


                End If
                ' Callers receive the cached instance itself, so their edits to it persist until
                ' the next data setter call discards it.
                Return _items
            End Get
        End Property

#End Region

#Region " Empty "

        ''' <summary>
        ''' A single instance is created on first use and shared by every caller, so changes made to
        ''' it through its setters are seen by all later readers of Empty.
        ''' </summary>
        Private Shared _empty As ForecastCannibalisationImport

        Public Shared ReadOnly Property [Empty]() As ForecastCannibalisationImport
            Get
                If _empty Is Nothing Then

                    Dim emptyInstance As New ForecastCannibalisationImport
                    With emptyInstance
                        ' String fields are set to empty text rather than left as Nothing, as they
                        ' would be on an instance from the parameterless constructor.
                        .PromotionName = String.Empty
                        .CannibalisedSalesItem = String.Empty
                        .AdjustmentPercentage = String.Empty
                        .MirrorStartDate = String.Empty
                        .ForecastingIntroduceItemID = Nothing
                        .CannibalisedSalesItemID = Nothing
                        .ActualMirrorStartDate = Nothing
                        .ActualAdjustmentPercentage = Nothing
                    End With
                    _empty = emptyInstance

                End If
                Return _empty

            End Get
        End Property

#End Region

#Region " Property Info "

        ''' <summary>
        ''' Builds a new collection on each call, in the same order as Items and the constructors.
        ''' Type.GetProperty returns Nothing for an unknown name, so renaming a property without
        ''' updating these strings adds Nothing entries.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim MyPropertyInfoCollection As New PropertyInfoCollection
            Dim MyType As Type = GetType(ForecastCannibalisationImport)

            MyPropertyInfoCollection.Add(MyType.GetProperty("PromotionName"))
            MyPropertyInfoCollection.Add(MyType.GetProperty("CannibalisedSalesItem"))
            MyPropertyInfoCollection.Add(MyType.GetProperty("AdjustmentPercentage"))
            MyPropertyInfoCollection.Add(MyType.GetProperty("MirrorStartDate"))
            MyPropertyInfoCollection.Add(MyType.GetProperty("ForecastingIntroduceItemID"))
            MyPropertyInfoCollection.Add(MyType.GetProperty("CannibalisedSalesItemID"))
            MyPropertyInfoCollection.Add(MyType.GetProperty("ActualMirrorStartDate"))
            MyPropertyInfoCollection.Add(MyType.GetProperty("ActualAdjustmentPercentage"))

            Return MyPropertyInfoCollection
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Returns exactly the same list as PropertyInformation, so reading and general
            ' property handling share one property order.
            Return PropertyInformation()
        End Function

#End Region

    End Class

End Namespace
