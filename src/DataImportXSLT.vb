' Holds one record of two integer identifiers, a phase number and an XSLT script, plus a list type
' that fills itself from a data reader. Records come from constructor arguments, the current
' reader row, an IDictionary or another record. Every setter clears the cached Items dictionary,
' so Items rebuilds it from the fields on the next read. The list builds each record with
' closeAfterRead False, so the shared reader stays open until every row has been read.
Imports System.ComponentModel
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class DataImportXSLT
    Inherits MxBusinessObject

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taskDataImportXSLTID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taskNameId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _phaseNumber As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _xSLTScript As String

    ''' <summary>
    ''' Cache for Items, Nothing until the first read. For example, after Items reports PhaseNumber
    ''' 1, setting PhaseNumber to 2 clears it, and the next Items read builds a new dictionary
    ''' holding 2.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property [TaskDataImportXSLTID] As Integer
        Set(value As Integer)
            Me._taskDataImportXSLTID = value

            Me._items = Nothing
        End Set
        Get
            Return Me._taskDataImportXSLTID
        End Get
    End Property
    Public Overridable Property [TaskNameId] As Integer
        Set(value As Integer)
            Me._taskNameId = value

            Me._items = Nothing
        End Set
        Get
            Return Me._taskNameId
        End Get
    End Property
    Public Overridable Property [PhaseNumber] As Integer
        Set(value As Integer)
            Me._phaseNumber = value

            Me._items = Nothing
        End Set
        Get
            Return Me._phaseNumber
        End Get
    End Property
    Public Overridable Property [XSLTScript] As String
        Set(value As String)
            Me._xSLTScript = value

            Me._items = Nothing
        End Set
        Get
            Return Me._xSLTScript
        End Get
    End Property

    Public Sub New()
    End Sub
    Public Sub New(taskDataImportXSLTID As Integer,
                   taskNameId As Integer,
                   phaseNumber As Integer,
                   xSLTScript As String)

        Me._taskDataImportXSLTID = taskDataImportXSLTID
        Me._taskNameId = taskNameId
        Me._phaseNumber = phaseNumber
        Me._xSLTScript = xSLTScript
    End Sub
    ''' <summary>
    ''' Reads only the row the reader is already on and never calls Read, so the caller must advance
    ''' it first. With the default closeAfterRead True, the reader is closed after this single row.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        Me._taskDataImportXSLTID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TaskDataImportXSLTID", Integer.MinValue)
        Me._taskNameId = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TaskNameId", Integer.MinValue)
        Me._phaseNumber = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PhaseNumber", Integer.MinValue)
        ' The script falls back to Nothing here, while the dictionary constructor and Empty use
        ' String.Empty.
        Me._xSLTScript = MxDataUtility.TryGetValueFromReader(Of String)(reader, "XSLTScript", Nothing)

        If closeAfterRead Then reader.Close()
    End Sub
    Public Sub New(dictionary As IDictionary)
        Me._taskDataImportXSLTID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TaskDataImportXSLTID", Integer.MinValue)
        Me._taskNameId = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TaskNameId", Integer.MinValue)
        Me._phaseNumber = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PhaseNumber", Integer.MinValue)
        Me._xSLTScript = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "XSLTScript", String.Empty)

    End Sub
    Public Sub New(source As DataImportXSLT)
        Me.TaskDataImportXSLTID = source.TaskDataImportXSLTID
        Me.TaskNameId = source.TaskNameId
        Me.PhaseNumber = source.PhaseNumber
        Me.XSLTScript = source.XSLTScript

    End Sub

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer off the Dictionary type, which it cannot serialize. Values
    ''' come from the backing fields, not the Overridable properties, so an override in a derived
    ''' class is not reflected here.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("TaskDataImportXSLTID", Me._taskDataImportXSLTID)
                Me._items.Add("TaskNameId", Me._taskNameId)
                Me._items.Add("PhaseNumber", Me._phaseNumber)
                Me._items.Add("XSLTScript", Me._xSLTScript)

            End If
            Return Me._items
        End Get
    End Property

#Region "Static Property - Empty"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DataImportXSLT
    ''' <summary>
    ''' Created once and shared, so setting a property on it changes Empty for every later caller.
    ''' </summary>
    Public Shared ReadOnly Property [Empty] As DataImportXSLT
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New DataImportXSLT()
                With emptyInstance
                    .[TaskDataImportXSLTID] = Integer.MinValue
                    .[TaskNameId] = Integer.MinValue
                    .[PhaseNumber] = Integer.MinValue
                    .[XSLTScript] = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Static Property - Key Information"
    ''' <summary>
    ''' Builds a new collection on every call through reflection. Type.GetProperty returns Nothing
    ''' for a name that matches no property, so renaming a property means changing its string here
    ''' too.
    ''' </summary>
    Public Shared Function [PropertyInformation]() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        With GetType(DataImportXSLT)
            pic.Add(.GetProperty("TaskDataImportXSLTID"))
            pic.Add(.GetProperty("TaskNameId"))
            pic.Add(.GetProperty("PhaseNumber"))
            pic.Add(.GetProperty("XSLTScript"))
        End With
        Return pic
    End Function
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return DataImportXSLT.PropertyInformation
    End Function
#End Region


End Class

<System.Serializable()> _
Public Class DataImportXSLTList
    Inherits System.Collections.Generic.List(Of DataImportXSLT)

    Public Sub New()
        MyBase.New
    End Sub
    ''' <summary>
    ''' The Finally block runs even if a row throws, and it closes the reader only when
    ''' closeAfterRead is True and the reader is still open. A reader with three rows gives three
    ''' records and one close.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        MyBase.New()

        Try
            Do While reader.Read
                Me.Add(New DataImportXSLT(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of DataImportXSLT)
        Return New MxBusinessObjectDataReader(Of DataImportXSLT)(Me, DataImportXSLT.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each record is rebuilt through the copy constructor, so changing a property on a copied
    ''' record leaves the original unchanged.
    ''' </summary>
    Public Function [Copy]() As DataImportXSLTList
        Dim newList As New DataImportXSLTList
        For Each obj As DataImportXSLT In Me
            newList.Add(New DataImportXSLT(obj))
        Next
        Return newList
    End Function

End Class
