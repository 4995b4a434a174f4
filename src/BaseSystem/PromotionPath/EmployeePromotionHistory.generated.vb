' Represents one stored promotion-history record for an employee as an EntityBase entity. It has
' ten fields, and each is exposed through a property whose setter acts only when the value really
' changes: it then clears the cached Items dictionary and raises OnPropertyChanged. Instances come
' from five constructors: empty, explicit values, the current row of an IDataReader, an
' IDictionary keyed by property names, or a copy of another instance. Items lazily rebuilds a
' name-to-value dictionary from the fields after any change, Empty hands out one shared instance
' filled with sentinel values, and PropertyInformation lists the same ten properties by reflection
' for EmployeePromotionHistoryList.CreateReader.
Option Strict On
Option Explicit On

Imports System
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Data
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Reflection

Namespace BaseSystem.PromotionPath

<Serializable()> _
Public Class EmployeePromotionHistory
    Inherits EntityBase

#Region "Properties"
	
	Public Overridable Property EmployeePromotionHistoryID() As System.Int32
        Get
            Return _employeePromotionHistoryID
        End Get
        Set(ByVal value As System.Int32)
            ' For a value type such as Int32, CObj boxes the value, and the box is never Nothing.
            ' So the first and third clauses are always false and the test reduces to Not
            ' field.Equals(value). Assigning the same number, e.g. 7 over 7, raises no event and
            ' keeps the cached Items.
            If (CObj(Me._employeePromotionHistoryID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._employeePromotionHistoryID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._employeePromotionHistoryID) Is Nothing) Then
                Me._employeePromotionHistoryID = value
                ' Dropping the cached dictionary makes the next Items read rebuild it from the
                ' fields; without this, Items would keep returning the old value after the change.
                _items = Nothing
				OnPropertyChanged("EmployeePromotionHistoryID")
            End If
        End Set
    End Property
    
	''' <summary>
	''' Hidden from the debugger view so only the property appears there; the explicit-values,
	''' reader and dictionary constructors write this field directly and therefore raise no change
	''' notification.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _employeePromotionHistoryID As System.Int32
	
	Public Overridable Property SystemEmployeeID() As System.Int64
        Get
            Return _systemEmployeeID
        End Get
        Set(ByVal value As System.Int64)
            If (CObj(Me._systemEmployeeID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._systemEmployeeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._systemEmployeeID) Is Nothing) Then
                Me._systemEmployeeID = value
                _items = Nothing
				OnPropertyChanged("SystemEmployeeID")
            End If
        End Set
    End Property
    
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _systemEmployeeID As System.Int64
	
	''' <summary>
    ''' Effective Date
    ''' </summary>
	Public Overridable Property EffectiveDate() As System.DateTime
        Get
            Return _effectiveDate
        End Get
        Set(ByVal value As System.DateTime)
            If (CObj(Me._effectiveDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._effectiveDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._effectiveDate) Is Nothing) Then
                Me._effectiveDate = value
                _items = Nothing
				OnPropertyChanged("EffectiveDate")
            End If
        End Set
    End Property
    
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _effectiveDate As System.DateTime
	
	''' <summary>
    ''' Action
    ''' </summary>
	Public Overridable Property Action() As System.Byte
        Get
            Return _action
        End Get
        Set(ByVal value As System.Byte)
            If (CObj(Me._action) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._action.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._action) Is Nothing) Then
                Me._action = value
                _items = Nothing
				OnPropertyChanged("Action")
            End If
        End Set
    End Property
    
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _action As System.Byte
	
	Public Overridable Property ActionName() As System.String
        Get
            Return _actionName
        End Get
        Set(ByVal value As System.String)
            ' Strings can be Nothing, so this is a null-safe inequality. Nothing to "A" and "A" to
            ' Nothing both count as changes, two non-null strings are compared ordinally and
            ' case-sensitively by String.Equals, and Nothing to Nothing is no change. OrElse
            ' short-circuits, so Equals is never called on a Nothing field.
            If (Me._actionName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._actionName.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._actionName Is Nothing) Then
                Me._actionName = value
                _items = Nothing
				OnPropertyChanged("ActionName")
            End If
        End Set
    End Property
    
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _actionName As System.String
	
	Public Overridable Property ToJobID() As System.Int32
        Get
            Return _toJobID
        End Get
        Set(ByVal value As System.Int32)
            If (CObj(Me._toJobID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._toJobID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._toJobID) Is Nothing) Then
                Me._toJobID = value
                _items = Nothing
				OnPropertyChanged("ToJobID")
            End If
        End Set
    End Property
    
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _toJobID As System.Int32
	
	Public Overridable Property JobName() As System.String
        Get
            Return _jobName
        End Get
        Set(ByVal value As System.String)
            If (Me._jobName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._jobName.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._jobName Is Nothing) Then
                Me._jobName = value
                _items = Nothing
				OnPropertyChanged("JobName")
            End If
        End Set
    End Property
    
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _jobName As System.String
	
	''' <summary>
    ''' Notes
    ''' </summary>
	Public Overridable Property Notes() As System.String
        Get
            Return _notes
        End Get
        Set(ByVal value As System.String)
            If (Me._notes Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._notes.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._notes Is Nothing) Then
                Me._notes = value
                _items = Nothing
				OnPropertyChanged("Notes")
            End If
        End Set
    End Property
    
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _notes As System.String
	
	''' <summary>
    ''' Authorised By
    ''' </summary>
	Public Overridable Property AuthorisedBy() As System.Int32
        Get
            Return _authorisedBy
        End Get
        Set(ByVal value As System.Int32)
            If (CObj(Me._authorisedBy) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._authorisedBy.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._authorisedBy) Is Nothing) Then
                Me._authorisedBy = value
                _items = Nothing
				OnPropertyChanged("AuthorisedBy")
            End If
        End Set
    End Property
    
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _authorisedBy As System.Int32
	
	Public Overridable Property AuthorisedByName() As System.String
        Get
            Return _authorisedByName
        End Get
        Set(ByVal value As System.String)
            If (Me._authorisedByName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._authorisedByName.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._authorisedByName Is Nothing) Then
                Me._authorisedByName = value
                _items = Nothing
				OnPropertyChanged("AuthorisedByName")
            End If
        End Set
    End Property
    
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _authorisedByName As System.String

#End Region

#Region "Constructors"

	''' <summary>
	''' Initializes a new instance of the <see cref="EmployeePromotionHistory"></see> object.
    ''' This constructor is used by NHibernate.
    ''' </summary>
	Public Sub New()
        MyBase.New()
    End Sub 'New
	
	''' <summary>
	''' Initializes a new instance of the <see cref="EmployeePromotionHistory"></see> object with supplied values.
    ''' </summary>
	''' <param name="employeePromotionHistoryID"></param>
	''' <param name="systemEmployeeID"></param>
	''' <param name="effectiveDate">Effective Date</param>
	''' <param name="action">Action</param>
	''' <param name="actionName"></param>
	''' <param name="toJobID"></param>
	''' <param name="jobName"></param>
	''' <param name="notes">Notes</param>
	''' <param name="authorisedBy">Authorised By</param>
	''' <param name="authorisedByName"></param>
	Sub New(ByVal employeePromotionHistoryID As System.Int32, ByVal systemEmployeeID As System.Int64, ByVal effectiveDate As System.DateTime, ByVal action As System.Byte, ByVal actionName As System.String, ByVal toJobID As System.Int32, ByVal jobName As System.String, ByVal notes As System.String, ByVal authorisedBy As System.Int32, ByVal authorisedByName As System.String)
        ' Assigns fields directly instead of through the setters, so no OnPropertyChanged fires;
        ' _items is still Nothing on a new object and is built on the first Items read.
        MyBase.New()
		
		Me._employeePromotionHistoryID = employeePromotionHistoryID
		
		Me._systemEmployeeID = systemEmployeeID
		
		Me._effectiveDate = effectiveDate
		
		Me._action = action
		
		Me._actionName = actionName
		
		Me._toJobID = toJobID
		
		Me._jobName = jobName
		
		Me._notes = notes
		
		Me._authorisedBy = authorisedBy
		
		Me._authorisedByName = authorisedByName
		
    End Sub 'New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EmployeePromotionHistory"></see> object with supplied values from the <see cref="System.Data.IDataReader"></see>.  
    ''' </summary>
    ''' <param name="reader">Data Reader to initialize object with.</param>
    Public Sub New(ByVal reader As IDataReader)
        ' Delegates with closeAfterRead True, so the reader is closed after this one row is
        ' mapped. Use the two-argument form when more rows must be read, as
        ' EmployeePromotionHistoryList does per row with False.
        Me.New(reader, True)
    End Sub 'New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EmployeePromotionHistory"></see> object with supplied values from the <see cref="System.Data.IDataReader"></see>.  
    ''' </summary>
    ''' <param name="reader">Data Reader to initialize object with.</param>
    ''' <param name="closeAfterRead">True if the DataReader should be closed after mapping, other wise False.  True is the default in <see cref="New(reader as IDataReader)"/></param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

		' Reads the reader's current row without calling Read, so the caller must already have
		' advanced it. The last argument is the fallback for each column: the MinValue sentinels
		' also used by Empty for numbers, and Nothing for strings.
		_employeePromotionHistoryID = DataHelper.TryGetValueFromReader(Of System.Int32)(reader, "EmployeePromotionHistoryID", Int32.MinValue)
		_systemEmployeeID = DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "SystemEmployeeID", Int64.MinValue)
		' MxConstants.DATETIME_NULL is the date fallback; the dictionary constructor and Empty use
		' the same value.
		_effectiveDate = DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "EffectiveDate", MxConstants.DATETIME_NULL)
		_action = DataHelper.TryGetValueFromReader(Of System.Byte)(reader, "Action", CType(0, System.Byte))
		_actionName = DataHelper.TryGetValueFromReader(Of System.String)(reader, "ActionName", CType(Nothing, System.String))
		_toJobID = DataHelper.TryGetValueFromReader(Of System.Int32)(reader, "ToJobID", Int32.MinValue)
		_jobName = DataHelper.TryGetValueFromReader(Of System.String)(reader, "JobName", CType(Nothing, System.String))
		_notes = DataHelper.TryGetValueFromReader(Of System.String)(reader, "Notes", CType(Nothing, System.String))
		_authorisedBy = DataHelper.TryGetValueFromReader(Of System.Int32)(reader, "AuthorisedBy", Int32.MinValue)
		_authorisedByName = DataHelper.TryGetValueFromReader(Of System.String)(reader, "AuthorisedByName", CType(Nothing, System.String))
		
        ' Closing happens only after all ten columns are read; the per-row list constructor passes
        ' False here and closes the reader itself in its Finally block.
        If closeAfterRead Then reader.Close()
    End Sub 'New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EmployeePromotionHistory"></see> object with supplied values from the <see cref="IDictionary"></see>.  
    ''' </summary>
    ''' <param name="dictionary">Dictionary to initialize object with, the names must match the property names.</param>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
		
		' Same mapping as the reader constructor, with keys matching property names, except that
		' the four string fields fall back to String.Empty rather than Nothing. This matches
		' Empty, so the Notes fallback is "" here but Nothing in the reader constructor.
		_employeePromotionHistoryID = DataHelper.TryGetValueFromDictionary(Of System.Int32)(dictionary, "EmployeePromotionHistoryID", Int32.MinValue)
		
		_systemEmployeeID = DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "SystemEmployeeID", Int64.MinValue)
		
		_effectiveDate = DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "EffectiveDate", MxConstants.DATETIME_NULL)
		
		_action = DataHelper.TryGetValueFromDictionary(Of System.Byte)(dictionary, "Action", CType(0, System.Byte))
		
		_actionName = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "ActionName", String.Empty)
		
		_toJobID = DataHelper.TryGetValueFromDictionary(Of System.Int32)(dictionary, "ToJobID", Int32.MinValue)
		
		_jobName = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "JobName", String.Empty)
		
		_notes = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "Notes", String.Empty)
		
		_authorisedBy = DataHelper.TryGetValueFromDictionary(Of System.Int32)(dictionary, "AuthorisedBy", Int32.MinValue)
		
		_authorisedByName = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "AuthorisedByName", String.Empty)
		
    End Sub 'New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EmployeePromotionHistory"></see> object by copying the <paramref name="source">EmployeePromotionHistory</paramref>.
    ''' </summary>
    ''' <param name="source">Object to copy.</param>
    Public Sub New(ByVal source As EmployeePromotionHistory)
        ' Copies through the property setters, so each value that differs from the new object's
        ' default raises OnPropertyChanged. A source EmployeePromotionHistoryID of 42 fires an
        ' event, 0 does not, and a Nothing string stays silent. A Nothing source throws
        ' NullReferenceException on the first property read. EmployeePromotionHistoryList.Copy
        ' relies on this constructor.
        MyBase.New()
		
		Me.EmployeePromotionHistoryID = source.EmployeePromotionHistoryID
		
		Me.SystemEmployeeID = source.SystemEmployeeID
		
		Me.EffectiveDate = source.EffectiveDate
		
		Me.Action = source.Action
		
		Me.ActionName = source.ActionName
		
		Me.ToJobID = source.ToJobID
		
		Me.JobName = source.JobName
		
		Me.Notes = source.Notes
		
		Me.AuthorisedBy = source.AuthorisedBy
		
		Me.AuthorisedByName = source.AuthorisedByName
		
    End Sub 'New

#End Region

#Region "EntityBase Implementation"

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built once and reused until a setter clears _items. It holds boxed
            ' copies of the field values taken at build time, in declaration order, so changes
            ' made to the returned dictionary do not reach the fields.
            If (_items Is Nothing) Then
                ' Add entity properties to exposed dictionary.
                _items = New Dictionary(Of String, Object)()
                _items.Add("EmployeePromotionHistoryID", _employeePromotionHistoryID)
				_items.Add("SystemEmployeeID", _systemEmployeeID)
				_items.Add("EffectiveDate", _effectiveDate)
				_items.Add("Action", _action)
				_items.Add("ActionName", _actionName)
				_items.Add("ToJobID", _toJobID)
				_items.Add("JobName", _jobName)
				_items.Add("Notes", _notes)
				_items.Add("AuthorisedBy", _authorisedBy)
				_items.Add("AuthorisedByName", _authorisedByName)
			End If
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' Cache behind Items; Nothing means not yet built or invalidated by a setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Empty Object Instance"

    ''' <summary>
    ''' One instance shared by all callers, created on first use of Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EmployeePromotionHistory

    ''' <summary>
    ''' Returns an empty instance of <see cref="EmployeePromotionHistory"></see>.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As EmployeePromotionHistory
        Get
            ' Built only on first access; later reads return the same object. A reference
            ' comparison with Empty therefore matches only that object, not records that merely
            ' hold the same sentinel values.
            If (_empty Is Nothing) Then
                Dim emptyInstance As New EmployeePromotionHistory()
                With emptyInstance
					' These go through the setters, so they fire on the fresh object:
					' Int32.MinValue differs from the default 0, and String.Empty differs from
					' Nothing. Action = 0 equals the default and raises nothing.
					.EmployeePromotionHistoryID = Int32.MinValue
					.SystemEmployeeID = Int64.MinValue
					.EffectiveDate = MxConstants.DATETIME_NULL
					.Action = 0
					.ActionName = String.Empty
					.ToJobID = Int32.MinValue
					.JobName = String.Empty
					.Notes = String.Empty
					.AuthorisedBy = Int32.MinValue
					.AuthorisedByName = String.Empty
				End With
				_empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region
#Region "PropertyInfo"

    ''' <summary>
    ''' Retrieves PropertyInfoCollection
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Returns a new collection on every call, listing the ten public properties in declaration
        ' order. GetProperty returns Nothing for a name that no longer matches a property, so a
        ' rename must be repeated here.
        Dim propCol As PropertyInfoCollection = New PropertyInfoCollection
		Dim t As Type = GetType(EmployeePromotionHistory)
		
		propCol.Add(t.GetProperty("EmployeePromotionHistoryID"))
		propCol.Add(t.GetProperty("SystemEmployeeID"))
		propCol.Add(t.GetProperty("EffectiveDate"))
		propCol.Add(t.GetProperty("Action"))
		propCol.Add(t.GetProperty("ActionName"))
		propCol.Add(t.GetProperty("ToJobID"))
		propCol.Add(t.GetProperty("JobName"))
		propCol.Add(t.GetProperty("Notes"))
		propCol.Add(t.GetProperty("AuthorisedBy"))
		propCol.Add(t.GetProperty("AuthorisedByName"))
		
        Return propCol
    End Function ' PropertyInformation

    ''' <summary>
    ''' Retrieves PropertyInfoCollection
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Same set as PropertyInformation; EmployeePromotionHistoryList.CreateReader passes it to
        ' MxBusinessObjectDataReader.
        Return PropertyInformation()
    End Function ' ReaderPropertyInformation

#End Region
End Class ' EmployeePromotionHistory

End Namespace
