' Represents a command record with an ID, type, text, status, a multi-command byte and the time it
' was added, built from arguments, a data reader row or a dictionary. Setters invalidate the
' cached Items dictionary so it is rebuilt from the current fields on next access. Empty supplies
' one shared blank instance. PropertyInformation lists the six properties by reflection, so
' SessionCommandList.CreateReader can expose a list of commands as a data reader.
Imports System.Collections.Generic
Imports RENVATEC.Utilities

<Serializable()> _
Public Class SessionCommand
    Inherits Brinofen.BusinessObjects.MxBusinessObject

#Region "Constructors\Destructor"

    Public Sub New()
    End Sub ' end sub new

    Public Sub New(ByVal sessionCommandID As Integer, ByVal commandType As String, ByVal commandText As String, ByVal status As Integer, _
                   ByVal multiCommand As Byte, ByVal dateAdded As DateTime)
        Me._sessionCommandID = sessionCommandID
        Me._commandType = commandType
        Me._commandText = commandText
        Me._status = status
        Me._multiCommand = multiCommand
        Me._dateAdded = dateAdded
    End Sub ' end sub new


    ''' <summary>
    ''' Reads the current row only, so Read must already have returned True. Integer.MinValue, zero
    ''' and MxConstants.DATETIME_NULL are the same values Empty assigns, while the strings get
    ''' Nothing here rather than the String.Empty used by Empty and the dictionary constructor.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me._sessionCommandID = MxDataUtility.TryGetValueFromReader(reader, "SessionCommandID", Integer.MinValue)
        Me._commandType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CommandType", Nothing)
        Me._commandText = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CommandText", Nothing)
        Me._status = MxDataUtility.TryGetValueFromReader(reader, "Status", Integer.MinValue)
        ' CByte(0) makes the argument a Byte, matching the type of _multiCommand.
        Me._multiCommand = MxDataUtility.TryGetValueFromReader(reader, "MultiCommand", CByte(0))
        Me._dateAdded = MxDataUtility.TryGetValueFromReader(reader, "DateAdded", MxConstants.DATETIME_NULL)
        ' SessionCommandList passes False here so one row does not close the reader it is still
        ' looping over.
        If (closeAfterRead) Then reader.Close()
    End Sub ' end sub new

    ''' <summary>
    ''' Passes exactly the values Empty assigns, including String.Empty for both strings.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._sessionCommandID = MxDataUtility.TryGetValueFromDictionary(dictionary, "SessionCommandID", Integer.MinValue)
        Me._commandType = MxDataUtility.TryGetValueFromDictionary(dictionary, "CommandType", String.Empty)
        Me._commandText = MxDataUtility.TryGetValueFromDictionary(dictionary, "CommandText", String.Empty)
        Me._status = MxDataUtility.TryGetValueFromDictionary(dictionary, "Status", Integer.MinValue)
        Me._multiCommand = MxDataUtility.TryGetValueFromDictionary(dictionary, "MultiCommand", CByte(0))
        Me._dateAdded = MxDataUtility.TryGetValueFromDictionary(dictionary, "DateAdded", MxConstants.DATETIME_NULL)
    End Sub ' end sub new

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' DebuggerBrowsable Never hides each backing field from debugger windows, leaving only the
    ''' property visible there.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _sessionCommandID As Integer
    Public Overridable Property SessionCommandID() As Int32
        Get
            Return _sessionCommandID
        End Get
        Set(ByVal value As Int32)
            _sessionCommandID = value
            ' Clearing _items makes the next Items call rebuild from the current fields; every
            ' setter in the class does this.
            Me._items = Nothing
        End Set
    End Property ' end Property SessionCommandID

    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _commandType As String
    Public Overridable Property CommandType() As String
        Get
            Return _commandType
        End Get
        Set(ByVal value As String)
            _commandType = value
            Me._items = Nothing
        End Set
    End Property ' end Property CommandType

    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _commandText As String
    Public Overridable Property CommandText() As String
        Get
            Return _commandText
        End Get
        Set(ByVal value As String)
            _commandText = value
            Me._items = Nothing
        End Set
    End Property ' end Property CommandText

    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _status As Int32
    Public Overridable Property Status() As Int32
        Get
            Return _status
        End Get
        Set(ByVal value As Int32)
            _status = value
            Me._items = Nothing
        End Set
    End Property ' end Property Status

    ''' <summary>
    ''' Starts at 0, so a parameterless instance has the same MultiCommand as Empty.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _multiCommand As Byte = 0
    Public Overridable Property MultiCommand() As System.Byte
        Get
            Return _multiCommand
        End Get
        Set(ByVal value As System.Byte)
            _multiCommand = value
            Me._items = Nothing
        End Set
    End Property ' end Property MultiCommand

    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _dateAdded As DateTime
    Public Overridable Property DateAdded() As System.DateTime
        Get
            Return _dateAdded
        End Get
        Set(ByVal value As System.DateTime)
            _dateAdded = value
            Me._items = Nothing
        End Set
    End Property ' end Property DateAdded

    ''' <summary>
    ''' Lazy cache for Items, Nothing until first requested and again after any property change.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Values are copied in when the dictionary is built; writes to the dictionary do not
            ' reach the fields.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("SessionCommandID", Me._sessionCommandID)
                Me._items.Add("CommandType", Me._commandType)
                Me._items.Add("CommandText", Me._commandText)
                Me._items.Add("Status", Me._status)
                Me._items.Add("MultiCommand", Me._multiCommand)
                Me._items.Add("DateAdded", Me._dateAdded)
            End If
            Return Me._items
        End Get
    End Property

    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private Shared _empty As SessionCommand
    Public Shared ReadOnly Property Empty() As SessionCommand
        Get
            ' Built once on first access and shared afterward, so any change made to its
            ' properties is seen by every later caller of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New SessionCommand()
                With emptyInstance
                    .SessionCommandID = Integer.MinValue
                    .CommandType = String.Empty
                    .CommandText = String.Empty
                    .Status = Integer.MinValue
                    .MultiCommand = CByte(0)
                    .DateAdded = MxConstants.DATETIME_NULL
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region "Public Shared Methods"

    ''' <summary>
    ''' Builds a new collection on each call, looking up each property by its name string. Renaming
    ''' a property without updating its string makes GetProperty return Nothing for that entry.
    ''' </summary>
    Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
        Dim _info As PropertyInfoCollection = New PropertyInfoCollection
        Dim tp As Type = GetType(SessionCommand)
        _info.Add(tp.GetProperty("SessionCommandID"))
        _info.Add(tp.GetProperty("CommandType"))
        _info.Add(tp.GetProperty("CommandText"))
        _info.Add(tp.GetProperty("Status"))
        _info.Add(tp.GetProperty("MultiCommand"))
        _info.Add(tp.GetProperty("DateAdded"))
        Return _info
    End Function

    ''' <summary>
    ''' Returns the full property list; SessionCommandList.CreateReader passes it to
    ''' MxBusinessObjectDataReader.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class ' end class SessionCommand
