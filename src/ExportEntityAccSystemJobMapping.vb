' Holds one job mapping record: three Int64 IDs plus a job name and two pairs of account name and
' number. It is filled from arguments, the current IDataReader row, an IDictionary or another
' instance. Every property setter clears the cached Items dictionary, so Items is rebuilt from the
' current fields after any change. Empty supplies one shared instance with MinValue IDs and empty
' strings.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class ExportEntityAccSystemJobMapping
  Inherits MxBusinessObject

#Region " Class Member Declarations "

  ''' <summary>
  ''' DebuggerBrowsable Never hides these backing fields from debugger variable windows, so their
  ''' values show only through the properties of the same names.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _exportEntityID As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _accSystemID As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _jobID As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _jobName As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _accountName As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _accountNumber As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _accountNameAdditional As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _accountNumberAdditional As String

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As ExportEntityAccSystemJobMapping
  ''' <summary>
  ''' Cache behind Items; unlike the other fields it stays visible in the debugger, and Nothing
  ''' means it must be rebuilt.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)


#End Region

#Region " Properties "

  Public Property ExportEntityID() As Int64
    Get
      Return _exportEntityID
    End Get
    Set(ByVal Value As Int64)
      _exportEntityID = Value
      ' Clearing the cache on each set keeps Items from returning the old value; the other setters
      ' below do the same.
      _items = Nothing
    End Set
  End Property

  Public Property AccSystemID() As Int64
    Get
      Return _accSystemID
    End Get
    Set(ByVal Value As Int64)
      _accSystemID = Value
      _items = Nothing
    End Set
  End Property

  Public Property JobID() As Int64
    Get
      Return _jobID
    End Get
    Set(ByVal Value As Int64)
      _jobID = Value
      _items = Nothing
    End Set
  End Property

  Public Property JobName() As String
    Get
      Return _jobName
    End Get
    Set(ByVal Value As String)
      _jobName = Value
      _items = Nothing
    End Set
  End Property

  Public Property AccountName() As String
    Get
      Return _accountName
    End Get
    Set(ByVal Value As String)
      _accountName = Value
      _items = Nothing
    End Set
  End Property

  Public Property AccountNumber() As String
    Get
      Return _accountNumber
    End Get
    Set(ByVal Value As String)
      _accountNumber = Value
      _items = Nothing
    End Set
  End Property

  Public Property AccountNameAdditional() As String
    Get
      Return _accountNameAdditional
    End Get
    Set(ByVal Value As String)
      _accountNameAdditional = Value
      _items = Nothing
    End Set
  End Property

  Public Property AccountNumberAdditional() As String
    Get
      Return _accountNumberAdditional
    End Get
    Set(ByVal Value As String)
      _accountNumberAdditional = Value
      _items = Nothing
    End Set
  End Property

#End Region

#Region " Constructors "

#Region " Default "
  Public Sub New()
    MyBase.New()
  End Sub

#End Region

#Region " Instance "


  ''' <summary>
  ''' Assigns all eight fields directly without the setters; the cache starts as Nothing, so no
  ''' clearing is needed.
  ''' </summary>
  Public Sub New( _
      ByVal exportEntityID As Int64, _
      ByVal accSystemID As Int64, _
      ByVal jobID As Int64, _
      ByVal jobName As String, _
      ByVal accountName As String, _
      ByVal accountNumber As String, _
      ByVal accountNameAdditional As String, _
      ByVal accountNumberAdditional As String _
      )
    MyBase.New()

    _exportEntityID = exportEntityID
    _accSystemID = accSystemID
    _jobID = jobID
    _jobName = jobName
    _accountName = accountName
    _accountNumber = accountNumber
    _accountNameAdditional = accountNameAdditional
    _accountNumberAdditional = accountNumberAdditional

  End Sub

#End Region

#Region " IDataReader "

  ''' <summary>
  ''' Uses the row the reader is already on, so Read must have returned True before this call. The
  ''' fallback values passed are Int64.MinValue for the three IDs and Nothing for the five strings.
  ''' With closeAfterRead left at True the reader closes right after, so
  ''' ExportEntityAccSystemJobMappingList passes False to read further rows.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
    MyBase.New()

    _exportEntityID = MxDataUtility.TryGetValueFromReader(reader, "ExportEntityID", Int64.MinValue)
    _accSystemID = MxDataUtility.TryGetValueFromReader(reader, "AccSystemID", Int64.MinValue)
    _jobID = MxDataUtility.TryGetValueFromReader(reader, "JobID", Int64.MinValue)
    _jobName = MxDataUtility.TryGetValueFromReader(reader, "JobName", CType(Nothing, String))
    _accountName = MxDataUtility.TryGetValueFromReader(reader, "AccountName", CType(Nothing, String))
    _accountNumber = MxDataUtility.TryGetValueFromReader(reader, "AccountNumber", CType(Nothing, String))
    _accountNameAdditional = MxDataUtility.TryGetValueFromReader(reader, "AccountNameAdditional", CType(Nothing, String))
    _accountNumberAdditional = MxDataUtility.TryGetValueFromReader(reader, "AccountNumberAdditional", CType(Nothing, String))

    If closeAfterRead Then reader.Close()

  End Sub

#End Region

#Region " Hashtable "

  ''' <summary>
  ''' Reads the same eight keys from the dictionary, but the five string fallbacks are String.Empty
  ''' rather than the Nothing used by the reader constructor, so callers testing these strings
  ''' should allow for both.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    MyBase.New()

    _exportEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExportEntityID", Int64.MinValue)
    _accSystemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccSystemID", Int64.MinValue)
    _jobID = MxDataUtility.TryGetValueFromDictionary(dictionary, "JobID", Int64.MinValue)
    _jobName = MxDataUtility.TryGetValueFromDictionary(dictionary, "JobName", String.Empty)
    _accountName = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountName", String.Empty)
    _accountNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountNumber", String.Empty)
    _accountNameAdditional = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountNameAdditional", String.Empty)
    _accountNumberAdditional = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountNumberAdditional", String.Empty)

  End Sub

#End Region

#Region "Copy"

  ''' <summary>
  ''' Copies through the public properties, so each assignment also resets the cache; the strings
  ''' are shared references, and .NET strings are immutable.
  ''' </summary>
  Public Sub New(ByVal source As ExportEntityAccSystemJobMapping)
    Me.New()

    ExportEntityID = source.ExportEntityID
    AccSystemID = source.AccSystemID
    JobID = source.JobID
    JobName = source.JobName
    AccountName = source.AccountName
    AccountNumber = source.AccountNumber
    AccountNameAdditional = source.AccountNameAdditional
    AccountNumberAdditional = source.AccountNumberAdditional

  End Sub

#End Region

#End Region


  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get

      ' Example: setting JobID to 42 sets _items to Nothing, so this read makes a new dictionary
      ' with eight entries, with JobID mapped to 42 boxed as Int64.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)

        _items.Add("ExportEntityID", _exportEntityID)
        _items.Add("AccSystemID", _accSystemID)
        _items.Add("JobID", _jobID)
        _items.Add("JobName", _jobName)
        _items.Add("AccountName", _accountName)
        _items.Add("AccountNumber", _accountNumber)
        _items.Add("AccountNameAdditional", _accountNameAdditional)
        _items.Add("AccountNumberAdditional", _accountNumberAdditional)

      End If

      Return _items
    End Get
  End Property

#Region " Shared Properties "

  ''' <summary>
  ''' Built once on first access and then returned on every call; it is an ordinary mutable
  ''' instance, so a setter called on it changes the Empty seen by all later callers.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As ExportEntityAccSystemJobMapping
    Get

      If _empty Is Nothing Then
        Dim emptyInstance As New ExportEntityAccSystemJobMapping

        With emptyInstance
          .ExportEntityID = Int64.MinValue
          .AccSystemID = Int64.MinValue
          .JobID = Int64.MinValue
          .JobName = String.Empty
          .AccountName = String.Empty
          .AccountNumber = String.Empty
          .AccountNameAdditional = String.Empty
          .AccountNumberAdditional = String.Empty
        End With
        _empty = emptyInstance

      End If

      Return _empty

    End Get

  End Property

#End Region

End Class
