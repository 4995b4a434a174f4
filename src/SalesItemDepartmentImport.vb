' Holds one row of a sales item department import and decides whether the row may be imported. The
' row can be filled from a data reader, a dictionary, explicit values or another instance. Setters
' store only real changes, drop the cached Items dictionary and call OnPropertyChanged; the
' PropertyChanged handler then resets the validation state so the next IsValid read runs Validate
' again. Validate requires only a department code before passing the row to the optional
' ExternalValidator. Items and PropertyInformation list the same four fields in the same order.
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
Public Class SalesItemDepartmentImport
    Inherits EntityBase
    Implements Brinofen.BusinessObjects.IImportable

    ''' <summary>
    ''' Lazily built name-to-value cache for Items; every setter clears it so that stale values are
    ''' not returned.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#Region "IImportable members"
    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    Private _recordNumber As Integer
    Private _validationErrors As New MxEventList()
    Dim _validator As Brinofen.BusinessObjects.IValidator
    Dim _isValid As Boolean
    ''' <summary>
    ''' Keeps IsValid from running Validate again, and from appending duplicate messages, until
    ''' PropertyChanged resets it.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False

#Region "Validation - IDataErrorInfo members"
    Public ReadOnly Property IsValid() As Boolean Implements Brinofen.BusinessObjects.IImportable.IsValid
        Get
            ' The first read after construction or a property change validates; later reads reuse
            ' _isValid.
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Consulted only after the department code check passes; changing it does not invalidate a
    ''' result already cached.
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
    ''' The only built-in rule is a non-empty department code; Nothing and "" both fail and add the
    ''' Missing message with the current RecordNumber.
    ''' </summary>
    Private Sub Validate()
        _isValid = True

        'Validate SalesItemDeptCode presence
        If String.IsNullOrEmpty(SalesItemDeptCode) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Sales Item Dept Code.", RecordNumber)))
        End If

        ' The external result replaces _isValid, so an external failure alone makes the row
        ' invalid.
        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        _hasBeenValidated = True
    End Sub

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Clears the cached result and messages whenever PropertyChanged is raised; RecordNumber and
    ''' the other import flags do not raise it, so changing them keeps the old messages.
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
    ''' Returns Nothing for every row.
    ''' </summary>
    Public Function GetEntityID() As Nullable(Of Long) Implements Brinofen.BusinessObjects.IImportable.GetEntityID
        Return Nothing
    End Function

    ''' <summary>
    ''' For example, department code "D1" yields "SalesItemDeptCode: D1 | ".
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements Brinofen.BusinessObjects.IImportable.RecordIdentifier
        Get
            Dim recordIdentStr As New StringBuilder()
            recordIdentStr.Append(String.Format("SalesItemDeptCode: {0} | ", SalesItemDeptCode))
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
    ''' A fresh empty dictionary on every read, with assignments ignored, so nothing stored here
    ''' survives.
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
    Public Overridable Property SalesItemDeptCode() As String
        Get
            Return _salesItemDeptCode
        End Get
        Set(ByVal value As String)
            ' Three cases joined by OrElse: Nothing to a value, a value to a different value, and
            ' a value to Nothing; the first must precede the second so that Equals is never called
            ' on Nothing. The comparison is ordinal and case-sensitive.
            If _salesItemDeptCode Is Nothing AndAlso Not value Is Nothing OrElse value IsNot Nothing AndAlso Not _salesItemDeptCode.Equals(value) OrElse value Is Nothing AndAlso Not _salesItemDeptCode Is Nothing Then
                _salesItemDeptCode = value
                _items = Nothing
                Me.OnPropertyChanged("SalesItemDeptCode")
            End If
        End Set
    End Property
    Private _salesItemDeptCode As String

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

    Public Overridable Property SortCode() As Integer
        Get
            Return _sortCode
        End Get
        Set(ByVal value As Integer)
            ' A boxed Integer is never Nothing, so Equals alone decides whether SortCode changed.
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

#End Region 'Properties

#Region "Constructors"
    Public Sub New()
    End Sub 'New

    ''' <summary>
    ''' Sets the fields without raising PropertyChanged, leaving the row unvalidated.
    ''' </summary>
    Public Sub New( _
        ByVal salesItemDeptCode As String, _
        ByVal description As String, _
        ByVal sortCode As Integer, _
        ByVal status As String _
    )
        _salesItemDeptCode = salesItemDeptCode
        _description = description
        _sortCode = sortCode
        _status = status
    End Sub 'New

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub 'New

    ''' <summary>
    ''' Absent columns give Nothing for the strings and Integer.MinValue for SortCode; the reader is
    ''' closed unless False is passed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _salesItemDeptCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemDeptCode", DirectCast(Nothing, String))
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", DirectCast(Nothing, String))
        _sortCode = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SortCode", Integer.MinValue)
        _status = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Status", DirectCast(Nothing, String))
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub 'New

    ''' <summary>
    ''' Absent string keys become String.Empty here, not Nothing as in the reader constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _salesItemDeptCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemDeptCode", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _sortCode = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SortCode", Integer.MinValue)
        _status = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Status", String.Empty)
    End Sub 'New

    ''' <summary>
    ''' Copies the four data fields through the setters; import flags, RecordNumber and the
    ''' validator are not copied.
    ''' </summary>
    Public Sub New(ByVal source As SalesItemDepartmentImport)
        Me.SalesItemDeptCode = source.SalesItemDeptCode
        Me.Description = source.Description
        Me.SortCode = source.SortCode
        Me.Status = source.Status
    End Sub 'New

#End Region 'Constructors

#Region "IEntity Members"
    ''' <summary>
    ''' Rebuilt after any setter clears it, with keys equal to the property names.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("SalesItemDeptCode", _salesItemDeptCode)
                _items.Add("Description", _description)
                _items.Add("SortCode", _sortCode)
                _items.Add("Status", _status)
            End If
            Return _items
        End Get
    End Property 'Items

#End Region 'IEntity Members

#Region "Static Empty"
    Private Shared _empty As SalesItemDepartmentImport

    ''' <summary>
    ''' A single shared instance, configured fully before it is published to _empty; changes to it
    ''' affect every caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SalesItemDepartmentImport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New SalesItemDepartmentImport()
                With emptyInstance
                    .SalesItemDeptCode = String.Empty
                    .Description = String.Empty
                    .SortCode = Integer.MinValue
                    .Status = String.Empty

                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property 'Empty

#End Region 'Static Empty

#Region "Static PropertyInformation"
    ''' <summary>
    ''' A new list on each call; each name must match a public property, or GetProperty adds
    ''' Nothing.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' create a new collection
        Dim collection As New PropertyInfoCollection()
        Dim type As Type = GetType (SalesItemDepartmentImport)
        collection.Add(type.GetProperty("SalesItemDeptCode"))
        collection.Add(type.GetProperty("Description"))
        collection.Add(type.GetProperty("SortCode"))
        collection.Add(type.GetProperty("Status"))

        Return collection
    End Function

    ''' <summary>
    ''' Reader column names equal the property names, so the same list is returned.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region 'Static PropertyInformation

End Class 'SalesItemDepartmentImport
