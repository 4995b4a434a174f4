' Holds one imported standard linked item row (item code, item ID, sales unit and inventory unit)
' and decides whether it may be imported. Rows come from direct arguments, a data reader, a
' dictionary or a copy of another instance. Only the copy constructor runs the setters; the others
' fill fields directly. A setter that detects a change resets the cached Items dictionary and
' raises PropertyChanged. The handler for that event clears the errors and the validated flag, so
' IsValid re-runs Validate on its next read.
Imports System.Text
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data

<Serializable()> _
Public Class StandardLinkedItemImport
    Inherits EntityBase
    Implements IImportable

    ''' <summary>
    ''' Starts True and is changed only through the FieldCountCorrect setter.
    ''' </summary>
    Dim _fieldCountCorrect As Boolean = True

    'IImportable Implementation
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Appears only in validation messages and raises no PropertyChanged, so setting it after
    ''' validation leaves the earlier messages with the old number.
    ''' </summary>
    Private _recordNumber As Integer
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    ''' <summary>
    ''' Meaningful only while _hasBeenValidated is True; it holds the outcome of the last Validate
    ''' call.
    ''' </summary>
    Private _isValid As Boolean
    Private _hasBeenValidated As Boolean = False

    ''' <summary>
    ''' Because the checks form an If/ElseIf chain, each run appends at most one error, and it
    ''' leaves older errors in place for PropertyChangedHandler to clear. Example: record 12 with
    ''' ItemCode "X1" and no ItemID gets one "Invalid" error naming 12 and 'X1'; an empty ItemCode
    ''' skips the ID check.
    ''' </summary>
    Private Sub Validate()
        _isValid = True


        ' Nothing from the reader constructor and String.Empty from the dictionary constructor
        ' both count as missing here.
        If String.IsNullOrEmpty(ItemCode) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.ERROR, String.Format("Import Record #{0} : Missing StandardLinkedItem ItemCode", RecordNumber)))
        ElseIf Not ItemID.HasValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.ERROR, String.Format("Import Record #{0} : Invalid StandardLinkedItem ItemCode '{1}'", RecordNumber, ItemCode)))
        End If

        ' Keeps IsValid from re-running the checks and duplicating errors until a property change
        ' clears this flag.
        _hasBeenValidated = True
    End Sub

    ''' <summary>
    ''' Runs Validate lazily on the first read after construction or a property change, then returns
    ''' the stored result.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            If (_hasBeenValidated = False) Then
                Call Validate()
            End If
            Return _isValid

        End Get
    End Property

    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    ''' <summary>
    ''' Hands out the live list, so held references see later additions and clears.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Fires on each PropertyChanged of this instance, which the setters raise only after a real
    ''' change, forcing fresh validation with no stale errors.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get


        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

        ''' <summary>
        ''' Always returns Nothing, so these records supply no entity ID.
        ''' </summary>
        Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
            Return Nothing
        End Function

    ''' <summary>
    ''' Uses ItemCode alone; a Nothing code yields "Item Code: ".
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim stringBuilder_ As New StringBuilder

            stringBuilder_.Append(String.Format("Item Code: {0}", ItemCode))

            Return stringBuilder_.ToString()
        End Get
    End Property
    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Every read yields a new empty dictionary and the setter keeps nothing, so no
            ' translations are ever visible.
            Return New Dictionary(Of String, String)()
        End Get
        Set(ByVal value As Dictionary(Of String, String))

        End Set
    End Property
    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Long?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUnit As String


    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so this detects Nothing to a value, a value to a
            ' different value (ordinal, case-sensitive), or a value to Nothing. The first case
            ' short-circuits before Equals could run on Nothing; an unchanged value raises no
            ' event.
            If _itemCode Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso Not _itemCode Is Nothing) Then
                _itemCode = value
                _items = Nothing
                Me.OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property ItemID() As Long?
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long?)
            ' Nullable.Equals is True when both lack a value or both hold the same value, so
            ' setting Nothing over Nothing or 5 over 5 raises no event.
            If Not Nullable.Equals(_itemID, value) Then
                _itemID = value
                _items = Nothing
                Me.OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnit() As String
        Get
            Return _salesUnit
        End Get
        Set(ByVal value As String)
            ' Follows the ItemCode change rules: equal or both-Nothing values leave the cache and
            ' validation state alone.
            If _salesUnit Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _salesUnit.Equals(value)) OrElse (value Is Nothing AndAlso Not _salesUnit Is Nothing) Then
                _salesUnit = value
                _items = Nothing
                Me.OnPropertyChanged("SalesUnit")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal value As String)
            If _inventoryUnit Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _inventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso Not _inventoryUnit Is Nothing) Then
                _inventoryUnit = value
                _items = Nothing
                Me.OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Direct field writes raise no PropertyChanged; validation happens on the first IsValid read.
    ''' </summary>
    Public Sub New(ByVal itemCode As String, ByVal itemID As Long?, ByVal salesUnit As String, ByVal inventoryUnit As String)
        MyBase.New()

        _itemCode = itemCode
        _itemID = itemID
        _salesUnit = salesUnit
        _inventoryUnit = inventoryUnit
    End Sub


    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()

        ' Each column is looked up by name, with Nothing passed as the fallback argument.
        _itemCode = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _itemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long?)(reader, "ItemID", Nothing)
        _salesUnit = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesUnit", Nothing)
        _inventoryUnit = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)

        ' Pass False to keep the reader open when building one instance per row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()

        ' String.Empty is the fallback for text fields here rather than Nothing; Validate treats
        ' both as missing.
        _itemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _itemID = MxDataUtility.TryGetValueFromDictionary(Of Long?)(dictionary, "ItemID", Nothing)
        _salesUnit = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesUnit", String.Empty)
        _inventoryUnit = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)

    End Sub
    ''' <summary>
    ''' Going through the setters from Nothing-initialised fields means each non-Nothing source
    ''' value raises PropertyChanged, and Nothing values raise nothing.
    ''' </summary>
    Public Sub New(ByVal source As StandardLinkedItemImport)
        ItemCode = source.ItemCode
        ItemID = source.ItemID
        SalesUnit = source.SalesUnit
        InventoryUnit = source.InventoryUnit

    End Sub

    Dim _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built on first read and kept until a property setter sets
            ' _items back to Nothing.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys equal the property names; an ItemID without a value is stored as Nothing.
                _items.Add("ItemCode", _itemCode)
                _items.Add("ItemID", _itemID)
                _items.Add("SalesUnit", _salesUnit)
                _items.Add("InventoryUnit", _inventoryUnit)


            End If

            Return _items

        End Get
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As StandardLinkedItemImport

    ''' <summary>
    ''' Setting the text properties from Nothing to String.Empty raises PropertyChanged on the
    ''' shared instance; ItemID stays Nothing with no event, and IsValid on it reports a missing
    ''' ItemCode.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As StandardLinkedItemImport
        Get
            If _empty Is Nothing Then

                _empty = New StandardLinkedItemImport()
                With _empty
                    .ItemCode = String.Empty
                    .ItemID = Nothing
                    .SalesUnit = String.Empty
                    .InventoryUnit = String.Empty

                    'This pattern is not thread-safe.
                    'Multithreading requires a lock.
                End With
            End If

            'This object is a singleton.
            'Best practice is to always return the same object instance.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' A new collection is built on each call, in the order ItemCode, ItemID, SalesUnit,
    ''' InventoryUnit; a name that matches no public property adds Nothing.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim pic As New PropertyInfoCollection

        With GetType(StandardLinkedItemImport)
            pic.Add(.GetProperty("ItemCode"))
            pic.Add(.GetProperty("ItemID"))
            pic.Add(.GetProperty("SalesUnit"))
            pic.Add(.GetProperty("InventoryUnit"))

        End With
        Return pic
    End Function

    ''' <summary>
    ''' Gives the same four properties as PropertyInformation, in a new collection.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        Return PropertyInformation()
    End Function

End Class
