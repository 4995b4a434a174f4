' Holds four values as a serializable MxBusinessObject: an import map source ID, an import entity
' ID, a source job code and a job ID. They can be loaded from a reader row, a dictionary, another
' instance or direct arguments. Every setter clears the cached Items dictionary so that it is
' rebuilt from the fields. Empty gives one shared sentinel instance, and PropertyInformation lists
' the four properties via reflection.
Imports System.ComponentModel.DataAnnotations
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Reflection

<Serializable()> _
Public Class ImportMapSourceJobs
    Inherits MxBusinessObject

#Region "ImportMapSourceJobs properties"

    ''' <summary>
    ''' Hidden from the debugger so each value is shown once, through its property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importMapSourceID As Long

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importEntityID As Long

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sourceJobCode As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _jobID As Long

    Public Overridable Property ImportMapSourceID() As Long
        Get
            Return _importMapSourceID
        End Get
        Set(ByVal value As Long)
            _importMapSourceID = value
            ' Clears the Items cache; the next Items read rebuilds it with this value.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ImportEntityID() As Long
        Get
            Return _importEntityID
        End Get
        Set(ByVal value As Long)
            _importEntityID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SourceJobCode() As String
        Get
            Return _sourceJobCode
        End Get
        Set(ByVal value As String)
            _sourceJobCode = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property JobID() As Long
        Get
            Return _jobID
        End Get
        Set(ByVal value As Long)
            _jobID = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal importMapSourceID As Long, ByVal importEntityID As Long, ByVal sourceJobCode As String, ByVal jobID As Long)
        _importMapSourceID = importMapSourceID

        _importEntityID = importEntityID

        _sourceJobCode = sourceJobCode

        _jobID = jobID

    End Sub

    ''' <summary>
    ''' Reads only the current row; the caller must already have moved the reader onto a row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _importMapSourceID = MxDataUtility.TryGetValueFromReader(reader, "ImportMapSourceID", Long.MinValue)

        _importEntityID = MxDataUtility.TryGetValueFromReader(reader, "ImportEntityID", Long.MinValue)

        ' Falls back to Nothing here, whereas the dictionary constructor and Empty use
        ' String.Empty for the job code.
        _sourceJobCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SourceJobCode", Nothing)

        _jobID = MxDataUtility.TryGetValueFromReader(reader, "JobID", Long.MinValue)
        ' True by default, suiting a single-row result; code that builds one object per row from a
        ' shared reader must pass False.
        If closeAfterRead Then
            'close the reader
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _importMapSourceID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportMapSourceID", Long.MinValue)

        _importEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportEntityID", Long.MinValue)

        ' Keys mirror those Items writes, so Items output can be passed back here to rebuild the
        ' same values.
        _sourceJobCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "SourceJobCode", String.Empty)

        _jobID = MxDataUtility.TryGetValueFromDictionary(dictionary, "JobID", Long.MinValue)

    End Sub

    Public Sub New(ByVal source As ImportMapSourceJobs)
        ' Goes through the setters, each resetting _items, which a new object already holds as
        ' Nothing.
        Me.ImportMapSourceID = source.ImportMapSourceID

        Me.ImportEntityID = source.ImportEntityID

        Me.SourceJobCode = source.SourceJobCode

        Me.JobID = source.JobID

    End Sub
#End Region

#Region "Dictionary of property values"
    'a dictionary of values

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first read and reused until a setter clears it; a dictionary returned
            ' earlier is not updated by later sets.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                'now add the values

                _items.Add("ImportMapSourceID", _importMapSourceID)

                _items.Add("ImportEntityID", _importEntityID)

                _items.Add("SourceJobCode", _sourceJobCode)

                _items.Add("JobID", _jobID)

            End If
            Return _items
        End Get
    End Property
#End Region

#Region "Empty Class for Update method "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ImportMapSourceJobs
    Public Shared ReadOnly Property [Empty]() As ImportMapSourceJobs
        Get
            ' Created on first access and then shared by every caller, so its values must not be
            ' changed through the setters.
            If _empty Is Nothing Then
                Dim emptyInstance As New ImportMapSourceJobs

                With emptyInstance
                    .ImportMapSourceID = Long.MinValue

                    .ImportEntityID = Long.MinValue

                    .SourceJobCode = String.Empty

                    .JobID = Long.MinValue

                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Property Information"

    Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
        Dim info As PropertyInfoCollection = New PropertyInfoCollection()
        Dim objType As Type = GetType(ImportMapSourceJobs)

        ' Add order sets collection order, and a misspelt or renamed property name makes
        ' GetProperty add Nothing.
        info.Add(objType.GetProperty("ImportMapSourceID"))

        info.Add(objType.GetProperty("ImportEntityID"))

        info.Add(objType.GetProperty("SourceJobCode"))

        info.Add(objType.GetProperty("JobID"))

        Return info
    End Function

    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Reader metadata is the same four-property list as PropertyInformation.
        Return PropertyInformation()
    End Function

#End Region

End Class
