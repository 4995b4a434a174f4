' Holds one row of a sales item category import and decides whether the row may be imported. The
' row can be filled from a data reader, a dictionary, explicit values or another instance. Each
' property setter stores only a real change, drops the cached Items dictionary and calls
' OnPropertyChanged; the PropertyChanged handler then clears the validation state, so the next
' IsValid read runs Validate again. Validate adds one message per failed check to
' ValidationErrors, each tagged with RecordNumber, and consults ExternalValidator only when the
' built-in checks pass. Items and PropertyInformation expose the same seven fields, in the same
' order, by property name.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Linq
Imports System.Reflection
Imports System.Text
Imports System.Xml.Serialization

Imports Brinofen.BusinessObjects.DataAccess
Imports Brinofen.Common
Imports Brinofen.Common.CommonLibrary
Imports Brinofen.Common.DataAccess
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class SalesItemCategoryImport
    Inherits EntityBase
    Implements Brinofen.BusinessObjects.IImportable

    ''' <summary>
    ''' Cache of field values keyed by property name, built on the first read of Items; every setter
    ''' sets it back to Nothing so the next read rebuilds it from current values.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#Region "IImportable members"
    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    Private _recordNumber As Integer
    ''' <summary>
    ''' Collects the error events from Validate; this class empties it only in the PropertyChanged
    ''' handler, so the messages from one validation stay until a property changes.
    ''' </summary>
    Private _validationErrors As New MxEventList()
    Dim _validator As Brinofen.BusinessObjects.IValidator
    Dim _isValid As Boolean
    ''' <summary>
    ''' Marks _isValid as current; Validate sets it and PropertyChanged resets it, so repeated
    ''' IsValid reads neither re-run the checks nor append the same messages again.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False

#Region "Validation - IDataErrorInfo members"
    Public ReadOnly Property IsValid() As Boolean Implements Brinofen.BusinessObjects.IImportable.IsValid
        Get
            ' Validation is lazy: the first read after construction or after a property change
            ' runs Validate, and later reads return the stored result.
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Optional extra check that Validate runs after the built-in checks pass; assigning it does
    ''' not reset the validation state, so a result already cached stays until a property changes.
    ''' </summary>
    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

#End Region 'Validation - IDataErrorInfo members

    ''' <summary>
    ''' Starts from valid and clears the flag on each failed check, adding one message per failure,
    ''' so a row missing both codes gets two messages; the dept ID is looked at only when a dept
    ''' code is present.
    ''' </summary>
    Private Sub Validate()
        _isValid = True

        'Validate SalesItemCategoryCode presence
        If String.IsNullOrEmpty(SalesItemCategoryCode) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Sales Item Category Code.", RecordNumber)))
        End If
        If String.IsNullOrEmpty(SalesItemDeptCode) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Sales Item Dept Code.", RecordNumber)))
        Else
            ' A dept code that is present but whose ID was left Nothing or zero counts as invalid;
            ' for example, code "D1" with SalesItemDeptID 0 gets the Invalid message rather than
            ' the Missing one.
            If SalesItemDeptID Is Nothing OrElse SalesItemDeptID.Value = 0 Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid Sales Item Dept Code.", RecordNumber)))
            End If
        End If

        ' The external validator sees only rows that passed the built-in checks, and its answer
        ' replaces _isValid outright.
        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        ' Set even when the row fails, so a failed row is not checked again, and its messages are
        ' not repeated, until a property changes.
        _hasBeenValidated = True
    End Sub

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Runs when this object raises PropertyChanged and makes the next IsValid read start from an
    ''' empty error list. RecordNumber, FieldCountCorrect and ExternalValidator do not call
    ''' OnPropertyChanged, so changing them keeps the old result and messages.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

    Public Property FieldCountCorrect() As Boolean Implements Brinofen.BusinessObjects.IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing whatever the field values are, so callers get no ID from this row.
    ''' </summary>
    Public Function GetEntityID() As Nullable(Of Long) Implements Brinofen.BusinessObjects.IImportable.GetEntityID
        Return Nothing
    End Function

    ''' <summary>
    ''' Identifies the row by category code alone; for example, code "BEV" gives
    ''' "SalesItemCategoryCode: BEV | ", and a Nothing code leaves the gap empty.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements Brinofen.BusinessObjects.IImportable.RecordIdentifier
        Get
            Dim recordIdentStr As New StringBuilder()
            recordIdentStr.Append(String.Format("SalesItemCategoryCode: {0} | ", SalesItemCategoryCode))
            Return recordIdentStr.ToString()
        End Get
    End Property

    Public Property RecordImported() As Boolean Implements Brinofen.BusinessObjects.IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands out a new empty dictionary on every read and the setter discards its value,
    ''' so translations added through this property are lost.
    ''' </summary>
    <XmlIgnore()> _
    Public Property Translations() As Dictionary(Of String, String) Implements Brinofen.BusinessObjects.IImportable.Translations
        Get
            Return New Dictionary(Of String, String)()
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            ' Not Implemented
        End Set
    End Property

    ''' <summary>
    ''' Position of the row in the import source, used in the validation messages; setting it raises
    ''' no PropertyChanged.
    ''' </summary>
    Public Property RecordNumber() As Integer Implements Brinofen.BusinessObjects.IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property
#End Region

#Region "Properties"
    Public Overridable Property SalesItemCategoryCode() As String
        Get
            Return _salesItemCategoryCode
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so this tests three cases: Nothing to a value, a
            ' value to a different value, and a value to Nothing. The first case must come first
            ' because the second calls Equals on the stored value, which would throw if it were
            ' Nothing. Equals is ordinal and case-sensitive, so "abc" to "ABC" counts as a change,
            ' and so does Nothing to an empty string.
            If _salesItemCategoryCode Is Nothing AndAlso Not value Is Nothing OrElse value IsNot Nothing AndAlso Not _salesItemCategoryCode.Equals(value) OrElse value Is Nothing AndAlso Not _salesItemCategoryCode Is Nothing Then
                _salesItemCategoryCode = value
                _items = Nothing
                Me.OnPropertyChanged("SalesItemCategoryCode")
            End If
        End Set
    End Property
    Private _salesItemCategoryCode As String

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If _description Is Nothing AndAlso Not value Is Nothing OrElse value IsNot Nothing AndAlso Not _description.Equals(value) OrElse value Is Nothing AndAlso Not _description Is Nothing Then
                _description = value
                _items = Nothing
                Me.OnPropertyChanged("Description")
            End If
        End Set
    End Property
    Private _description As String

    Public Overridable Property SalesItemDeptCode() As String
        Get
            Return _salesItemDeptCode
        End Get
        Set(ByVal value As String)
            If _salesItemDeptCode Is Nothing AndAlso Not value Is Nothing OrElse value IsNot Nothing AndAlso Not _salesItemDeptCode.Equals(value) OrElse value Is Nothing AndAlso Not _salesItemDeptCode Is Nothing Then
                _salesItemDeptCode = value
                _items = Nothing
                Me.OnPropertyChanged("SalesItemDeptCode")
            End If
        End Set
    End Property
    Private _salesItemDeptCode As String

    Public Overridable Property PosDepartmentCode() As String
        Get
            Return _posDepartmentCode
        End Get
        Set(ByVal value As String)
            If _posDepartmentCode Is Nothing AndAlso Not value Is Nothing OrElse value IsNot Nothing AndAlso Not _posDepartmentCode.Equals(value) OrElse value Is Nothing AndAlso Not _posDepartmentCode Is Nothing Then
                _posDepartmentCode = value
                _items = Nothing
                Me.OnPropertyChanged("PosDepartmentCode")
            End If
        End Set
    End Property
    Private _posDepartmentCode As String

    Public Overridable Property SortCode() As Integer
        Get
            Return _sortCode
        End Get
        Set(ByVal value As Integer)
            ' A boxed Integer is never Nothing, so only the Equals clause decides; setting 5 over
            ' 5 raises nothing, while 5 over 7 raises SortCode.
            If CObj(_sortCode) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _sortCode.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_sortCode) Is Nothing Then
                _sortCode = value
                _items = Nothing
                Me.OnPropertyChanged("SortCode")
            End If
        End Set
    End Property
    Private _sortCode As Integer

    Public Overridable Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            If _status Is Nothing AndAlso Not value Is Nothing OrElse value IsNot Nothing AndAlso Not _status.Equals(value) OrElse value Is Nothing AndAlso Not _status Is Nothing Then
                _status = value
                _items = Nothing
                Me.OnPropertyChanged("Status")
            End If
        End Set
    End Property
    Private _status As String

    Public Overridable Property SalesItemDeptID() As Nullable(Of Long)
        Get
            Return _salesItemDeptID
        End Get
        Set(ByVal value As Nullable(Of Long))
            ' For a Nullable, Is Nothing tests for no value. When the new value is Nothing, the
            ' comparison in the second clause yields no True, so the third clause is what lets 5
            ' be cleared to Nothing; setting 5 over 5 raises nothing.
            If _salesItemDeptID Is Nothing AndAlso Not value Is Nothing _
              OrElse _salesItemDeptID IsNot Nothing AndAlso Not (_salesItemDeptID.Value = value) _
              OrElse _salesItemDeptID IsNot Nothing AndAlso value Is Nothing Then
                _salesItemDeptID = value
                _items = Nothing
                Me.OnPropertyChanged("SalesItemDeptID")
            End If
        End Set
    End Property
    Private _salesItemDeptID As Nullable(Of Long)

#End Region 'Properties

#Region "Constructors"
    Public Sub New()
    End Sub 'New

    ''' <summary>
    ''' Assigns the fields directly, so no PropertyChanged is raised and the object starts
    ''' unvalidated with an empty error list.
    ''' </summary>
    Public Sub New( _
        ByVal salesItemCategoryCode As String, _
        ByVal description As String, _
        ByVal salesItemDeptCode As String, _
        ByVal posDepartmentCode As String, _
        ByVal sortCode As Integer, _
        ByVal status As String, _
        ByVal salesItemDeptID As Nullable(Of Long) _
    )
        _salesItemCategoryCode = salesItemCategoryCode
        _description = description
        _salesItemDeptCode = salesItemDeptCode
        _posDepartmentCode = posDepartmentCode
        _sortCode = sortCode
        _status = status
        _salesItemDeptID = salesItemDeptID
    End Sub 'New

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub 'New

    ''' <summary>
    ''' Absent columns fall back to Nothing for the strings and the ID, and to Integer.MinValue for
    ''' SortCode. The one-argument overload closes the reader afterwards; pass False to keep it
    ''' open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _salesItemCategoryCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemCategoryCode", DirectCast(Nothing, String))
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", DirectCast(Nothing, String))
        _salesItemDeptCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemDeptCode", DirectCast(Nothing, String))
        _posDepartmentCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PosDepartmentCode", DirectCast(Nothing, String))
        ' Integer.MinValue is the same sentinel that Empty and the dictionary constructor use for
        ' an absent sort code.
        _sortCode = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SortCode", Integer.MinValue)
        _status = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Status", DirectCast(Nothing, String))
        _salesItemDeptID = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Long))(reader, "SalesItemDeptID", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub 'New

    ''' <summary>
    ''' Unlike the reader constructor, absent string keys become String.Empty rather than Nothing;
    ''' validation treats both alike, but Items will hold empty strings where the reader path holds
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _salesItemCategoryCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemCategoryCode", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _salesItemDeptCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemDeptCode", String.Empty)
        _posDepartmentCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PosDepartmentCode", String.Empty)
        _sortCode = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SortCode", Integer.MinValue)
        _status = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Status", String.Empty)
        _salesItemDeptID = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "SalesItemDeptID", Nothing)
    End Sub 'New

    ''' <summary>
    ''' Copies through the setters, so each value that differs from the default raises
    ''' PropertyChanged. Only the seven data fields are copied; RecordNumber, the validator,
    ''' FieldCountCorrect and RecordImported keep their defaults.
    ''' </summary>
    Public Sub New(ByVal source As SalesItemCategoryImport)
        Me.SalesItemCategoryCode = source.SalesItemCategoryCode
        Me.Description = source.Description
        Me.SalesItemDeptCode = source.SalesItemDeptCode
        Me.PosDepartmentCode = source.PosDepartmentCode
        Me.SortCode = source.SortCode
        Me.Status = source.Status
        Me.SalesItemDeptID = source.SalesItemDeptID
    End Sub 'New

#End Region 'Constructors

#Region "IEntity Members"
    ''' <summary>
    ''' Built in the same key order as PropertyInformation; a setter replaces the cache rather than
    ''' editing it, so a dictionary obtained earlier keeps the old values.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("SalesItemCategoryCode", _salesItemCategoryCode)
                _items.Add("Description", _description)
                _items.Add("SalesItemDeptCode", _salesItemDeptCode)
                _items.Add("PosDepartmentCode", _posDepartmentCode)
                _items.Add("SortCode", _sortCode)
                _items.Add("Status", _status)
                _items.Add("SalesItemDeptID", _salesItemDeptID)
            End If
            Return _items
        End Get
    End Property 'Items

#End Region 'IEntity Members

#Region "Static Empty"
    Private Shared _empty As SalesItemCategoryImport

    ''' <summary>
    ''' One shared instance, built on first read through the setters; any change made to it is seen
    ''' by every later caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SalesItemCategoryImport
        Get
            If _empty Is Nothing Then
                _empty = New SalesItemCategoryImport()
                With _empty
                    .SalesItemCategoryCode = String.Empty
                    .Description = String.Empty
                    .SalesItemDeptCode = String.Empty
                    .PosDepartmentCode = String.Empty
                    .SortCode = Integer.MinValue
                    .Status = String.Empty
                    .SalesItemDeptID = Nothing

                End With
            End If

            Return _empty
        End Get
    End Property 'Empty

#End Region 'Static Empty

#Region "Static PropertyInformation"
    ''' <summary>
    ''' Builds a new collection on each call; each name must match a public property, or GetProperty
    ''' puts Nothing into the list.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' create a new collection
        Dim collection As New PropertyInfoCollection()
        Dim type As Type = GetType (SalesItemCategoryImport)
        collection.Add(type.GetProperty("SalesItemCategoryCode"))
        collection.Add(type.GetProperty("Description"))
        collection.Add(type.GetProperty("SalesItemDeptCode"))
        collection.Add(type.GetProperty("PosDepartmentCode"))
        collection.Add(type.GetProperty("SortCode"))
        collection.Add(type.GetProperty("Status"))
        collection.Add(type.GetProperty("SalesItemDeptID"))

        Return collection
    End Function

    ''' <summary>
    ''' The reader constructor reads columns named exactly as these properties, so the same list
    ''' serves both.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region 'Static PropertyInformation

End Class 'SalesItemCategoryImport
