' Holds one response to a session command: its IDs, machine, dates, a status byte and the raw
' Response text. GetErrorMessage parses that text as XML to build a readable error. Instances are
' built from field values, from a data reader row or from a dictionary, and Deserialise rebuilds
' one from GZip-compressed XML bytes. Every property setter clears the cached Items dictionary, so
' it is rebuilt from current field values on the next access. PropertyInformation and Items list
' the same nine fields in the same order.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports RENVATEC.Utilities
Imports Brinofen.Common.Serialization

<Serializable()> Public Class SessionCommandResponse
    Inherits MxBusinessObject

#Region "Class Level Constants"

    ''' <summary>
    ''' These XPaths are relative to the document, so they expect a root Command element. The
    ''' message and return code paths are relative to the Error node.
    ''' </summary>
    Private Const _xmlTypeXPath As String = "Command/Type"
    Private Const _xmlErrorXPath As String = "Command/Parameters/Errors/Error"
    Private Const _xmlErrorMessageXPath As String = "Message"
    Private Const _xmlErrorReturnCodeXPath As String = "ReturnCode"

#End Region

#Region "Class Methods"

    ''' <summary>
    ''' Returns an empty string when Response is empty, has no error node or message text, or fails
    ''' to parse. A parse failure is logged rather than thrown.
    ''' </summary>
    Public Function GetErrorMessage() As String
        If String.IsNullOrEmpty(Response) Then
            Return String.Empty
        End If
        Try
            Dim xmlDoc As New XmlDocument
            ' With no resolver set, LoadXml fetches no external DTDs or entities that the response
            ' text refers to.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(Response)
            ' Only the first Error element is read, and any later ones are ignored.
            Dim errorNode = xmlDoc.SelectSingleNode(_xmlErrorXPath)
            If (errorNode Is Nothing) Then
                Return String.Empty
            End If
            Dim messageNode = errorNode.SelectSingleNode(_xmlErrorMessageXPath)
            Dim returnNode = errorNode.SelectSingleNode(_xmlErrorReturnCodeXPath)
            Dim message As String = String.Empty
            If (messageNode Is Nothing OrElse Not messageNode.HasChildNodes) Then
                Return String.Empty
            End If
            ' Takes the value of the first child node, which is the element's text when the
            ' message is plain text.
            message = messageNode.ChildNodes(0).Value
            If (returnNode Is Nothing OrElse Not returnNode.HasChildNodes) Then
                ' Without a return code, the bare message is returned with no command type and no
                ' trailing period.
                Return message
            End If
            Dim typeNode = xmlDoc.SelectSingleNode(_xmlTypeXPath)
            Dim commandType As String = String.Empty
            If (Not typeNode Is Nothing AndAlso typeNode.HasChildNodes) Then
                commandType = String.Format("{0} failed{1}{1}", typeNode.ChildNodes(0).Value, vbCrLf)
            End If
            ' For example, type "Stop", message "Busy" and return code "5" give "Stop failed", two
            ' line breaks, "Busy.", two line breaks, then "Return Code:(5)". When there is no type
            ' text, the first part is left out.
            Return String.Format("{0}{1}.{3}{3}Return Code:({2})", commandType, message, returnNode.ChildNodes(0).Value, vbCrLf)
        Catch ex As Exception
            MxLogger.LogError(MxLogger.LogCategory.BusinessObjects, MxLogger.EventId.Error, 0, "SessionCommandResponse: GetErrorMessage", Nothing, String.Format("Exception occurred attempting to parse error message. Exception: {0}", ex.ToString))
        End Try

        Return String.Empty
    End Function

    Public Function Serialise() As Byte()
        Return SerializationHelper.XmlSerialise(Of SessionCommandResponse)(Me).ToArray
    End Function

    Public Shared Function Deserialise(ByVal compressedData() As Byte) As SessionCommandResponse
        Dim response As SessionCommandResponse = Nothing

        ' The input must be GZip-compressed XML of this class. Decompression or XML errors
        ' propagate to the caller.
        Using compressedStream As MemoryStream = DecompressByteArray(compressedData, CompressionFormat.GZip)
            Dim xmlSerializer As New XmlSerializer(GetType(SessionCommandResponse))
            ' Rewinds the stream so the serializer reads from the start, whatever position
            ' decompression left it at.
            compressedStream.Position = 0
            response = CType(xmlSerializer.Deserialize(compressedStream), SessionCommandResponse)
        End Using

        Return response
    End Function

#End Region

#Region "Class Properties"

    Public Overridable Property SessionCommandResponseID As Int32?
        Get
            Return _sessionCommandResponseID
        End Get
        Set(ByVal value As Int32?)
            ' Clearing _items here, as every setter does, keeps the Items snapshot in step with
            ' field changes.
            _sessionCommandResponseID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sessionCommandResponseID As Int32?


    Public Overridable Property SessionCommandID As Int32
        Get
            Return _sessionCommandID
        End Get
        Set(ByVal value As Int32)
            _sessionCommandID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sessionCommandID As Int32


    Public Overridable Property EntityID As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            _entityID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Int64


    Public Overridable Property MachineID As String
        Get
            Return _machineID
        End Get
        Set(ByVal value As String)
            _machineID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _machineID As String


    Public Overridable Property ResponseID As Integer
        Get
            Return _responseID
        End Get
        Set(ByVal value As Integer)
            _responseID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _responseID As Integer

    Public Overridable Property ResponseDate As Date
        Get
            Return _responseDate
        End Get
        Set(ByVal value As Date)
            _responseDate = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _responseDate As Date


    Public Overridable Property Response As String
        Get
            Return _response
        End Get
        Set(ByVal value As String)
            _response = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _response As String


    Public Overridable Property Status As Byte
        Get
            Return _status
        End Get
        Set(ByVal value As Byte)
            _status = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _status As Byte

    Public Overridable Property DateAdded As Date
        Get
            Return _dateAdded
        End Get
        Set(ByVal value As Date)
            _dateAdded = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateAdded As Date

#End Region

#Region "Construction"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly and skips the setters. _items is still Nothing in a new object,
    ''' so nothing is stale.
    ''' </summary>
    Public Sub New(ByVal sessionCommandResponseID As Int32?, ByVal sessionCommandID As Int32, ByVal entityID As Int64, ByVal machineID As String, ByVal responseID As Integer, ByVal responseDate As Date, ByVal response As String, ByVal status As Byte, ByVal dateAdded As Date)
        _sessionCommandResponseID = sessionCommandResponseID
        _sessionCommandID = sessionCommandID
        _entityID = entityID
        _machineID = machineID
        _responseID = responseID
        _responseDate = responseDate
        _response = response
        _status = status
        _dateAdded = dateAdded
    End Sub

    ''' <summary>
    ''' Missing columns fall back to sentinels: Nothing for the nullable ID and the strings,
    ''' MinValue for the numeric IDs, DATETIME_NULL for the dates and 0 for Status. The reader is
    ''' closed by default, so pass False to keep reading further rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _sessionCommandResponseID = MxDataUtility.TryGetValueFromReader(Of Int32?)(reader, "SessionCommandResponseID", Nothing)
        _sessionCommandID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "SessionCommandID", Int32.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
        _machineID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "MachineID", Nothing)
        _responseID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ResponseID", Integer.MinValue)
        _responseDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "ResponseDate", MxConstants.DATETIME_NULL)
        _response = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Response", Nothing)
        _status = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "Status", 0)
        _dateAdded = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "DateAdded", MxConstants.DATETIME_NULL)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _sessionCommandResponseID = MxDataUtility.TryGetValueFromDictionary(Of Int32?)(dictionary, "SessionCommandResponseID", Nothing)
        _sessionCommandID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "SessionCommandID", Int32.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
        ' Unlike the reader constructor, a missing MachineID or Response defaults to String.Empty
        ' rather than Nothing.
        _machineID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "MachineID", String.Empty)
        _responseID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ResponseID", Integer.MinValue)
        _responseDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "ResponseDate", MxConstants.DATETIME_NULL)
        _response = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Response", String.Empty)
        _status = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "Status", 0)
        _dateAdded = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "DateAdded", MxConstants.DATETIME_NULL)

    End Sub

#End Region

#Region "Properties - MxBusinessObject Implementation"

    ''' <summary>
    ''' Built on first access and cached until a setter clears it, and XmlIgnore keeps it out of XML
    ''' serialization. The dictionary holds boxed copies of the value fields, so editing its entries
    ''' does not change the object.
    ''' </summary>
    <XmlIgnore()> Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("SessionCommandResponseID", _sessionCommandResponseID)
                _items.Add("SessionCommandID", _sessionCommandID)
                _items.Add("EntityID", _entityID)
                _items.Add("MachineID", _machineID)
                _items.Add("ResponseID", _responseID)
                _items.Add("ResponseDate", _responseDate)
                _items.Add("Response", _response)
                _items.Add("Status", _status)
                _items.Add("DateAdded", _dateAdded)
            End If
            Return _items
        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' The underlying type is Byte, like the Status property, so the values 0 to 7 fit Status
    ''' directly. Executing is 0, which is the default Status.
    ''' </summary>
    Public Enum ResponseStatus As Byte
        Executing = 0
        Success = 1
        [Error] = 2
        Retry = 3
        CompletedSuccess = 4
        CompletedError = 5
        ErrorContinue = 6
        Unknown = 7
    End Enum

    Public Shared ReadOnly Property Empty As SessionCommandResponse
        Get
            ' Created on first access and then shared, so any change made to the returned object
            ' is seen by every later caller of Empty.
            If _empty Is Nothing Then
                Dim newEmpty As New SessionCommandResponse
                With newEmpty
                    ' These values match the defaults the dictionary constructor uses for missing
                    ' keys.
                    .SessionCommandResponseID = Nothing
                    .SessionCommandID = Int32.MinValue
                    .EntityID = Int64.MinValue
                    .MachineID = String.Empty
                    .ResponseID = Int32.MinValue
                    .ResponseDate = MxConstants.DATETIME_NULL
                    .Response = String.Empty
                    .Status = 0
                    .DateAdded = MxConstants.DATETIME_NULL
                End With
                _empty = newEmpty
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SessionCommandResponse

    ''' <summary>
    ''' Looks up properties by name through reflection. GetProperty returns Nothing for a name with
    ''' no matching public property, so these strings must track the property names.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim sessionCommandResponseProperties As New PropertyInfoCollection
        With GetType(SessionCommandResponse)
            sessionCommandResponseProperties.Add(.GetProperty("SessionCommandResponseID"))
            sessionCommandResponseProperties.Add(.GetProperty("SessionCommandID"))
            sessionCommandResponseProperties.Add(.GetProperty("EntityID"))
            sessionCommandResponseProperties.Add(.GetProperty("MachineID"))
            sessionCommandResponseProperties.Add(.GetProperty("ResponseID"))
            sessionCommandResponseProperties.Add(.GetProperty("ResponseDate"))
            sessionCommandResponseProperties.Add(.GetProperty("Response"))
            sessionCommandResponseProperties.Add(.GetProperty("Status"))
            sessionCommandResponseProperties.Add(.GetProperty("DateAdded"))
        End With
        Return sessionCommandResponseProperties
    End Function

    ''' <summary>
    ''' Returns the same property set, since each property is read from a reader column of the same
    ''' name.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return SessionCommandResponse.PropertyInformation
    End Function

#End Region

End Class
