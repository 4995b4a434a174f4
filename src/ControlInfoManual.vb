' Holds a three-field record (an Int64 ID, a text value and a Byte flag) as a business object,
' plus a list type that loads records from a reader. Each setter drops the Items cache, Items
' rebuilds from the fields, and Empty is one shared instance. This class has no
' PropertyInformation, and its list offers ToBusinessObjectList but no CreateReader.
Option Explicit On

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ControlInfoManual
    Inherits MxBusinessObject

#Region " Autogen Properties "

    ''' <summary>
    ''' Unlike the fields in the other classes, these have no DebuggerBrowsable attribute, so they
    ''' appear in the debugger beside their properties.
    ''' </summary>
    Private _controlInfoID As Int64

    Public Property ControlInfoID() As Int64
        Get
            Return _controlInfoID
        End Get
        Set(ByVal Value As Int64)
            _controlInfoID = Value
            ' Clears the Items snapshot so the next read reflects this value; the other setters do
            ' the same.
            _items = Nothing
        End Set
    End Property

    Private _controlInfo As String

    Public Property ControlInfo() As String
        Get
            Return _controlInfo
        End Get
        Set(ByVal Value As String)
            _controlInfo = Value
            _items = Nothing
        End Set
    End Property

    Private _manualControl As Byte

    Public Property ManualControl() As Byte
        Get
            Return _manualControl
        End Get
        Set(ByVal Value As Byte)
            _manualControl = Value
            _items = Nothing
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Empty Constructor
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Full Constructor
    ''' </summary>
    Public Sub New(ByVal controlInfoID As Int64, ByVal controlInfo As String, ByVal manualControl As Byte)
        _controlInfoID = controlInfoID
        _controlInfo = controlInfo
        _manualControl = manualControl
    End Sub

    ''' <summary>
    ''' DataReader Constructor
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads the row the reader is already on; Int64.MinValue is the ID's fallback and the
        ' value Empty carries.
        _controlInfoID = MxDataUtility.TryGetValueFromReader(reader, "ControlInfoID", Int64.MinValue)
        _controlInfo = MxDataUtility.TryGetValueFromReader(reader, "ControlInfo", CType(Nothing, String))
        ' The Byte fallback is 0, the same value Empty stores, so a missing flag reads as 0.
        _manualControl = MxDataUtility.TryGetValueFromReader(reader, "ManualControl", CType(Nothing, Byte))

        ' ControlInfoManualList passes False here so the shared reader stays open between rows.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Dictionary Constructor
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _controlInfoID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ControlInfoID", Int64.MinValue)
        _controlInfo = MxDataUtility.TryGetValueFromDictionary(dictionary, "ControlInfo", String.Empty)
        _manualControl = MxDataUtility.TryGetValueFromDictionary(dictionary, "ManualControl", CType(Nothing, Byte))
    End Sub

    Private _items As Dictionary(Of String, Object)

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built lazily from the fields and reused until a setter clears it.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("ControlInfoID", _controlInfoID)
                _items.Add("ControlInfo", _controlInfo)
                _items.Add("ManualControl", _manualControl)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As ControlInfoManual

    Public Shared ReadOnly Property Empty() As ControlInfoManual
        Get
            ' Created on first access and shared by all callers; setting a property on it affects
            ' every user.
            If (_empty Is Nothing) Then
                Dim emptyInstance As New ControlInfoManual()
                With emptyInstance
                    .ControlInfoID = Int64.MinValue
                    .ControlInfo = String.Empty
                    .ManualControl = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

End Class

<Serializable()> _
Public Class ControlInfoManualList
    Inherits List(Of ControlInfoManual)

#Region " Event Processing "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Reads every row from the current position onward, passing False so the items leave the
        ' reader open.
        Do While reader.Read
            MyBase.Add(New ControlInfoManual(reader, False))
        Loop

        ' Always closes the reader once the rows run out, unless it is already closed.
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Contert this IList into an IList of MxBusinessObject
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' It is necessary to perform this conversion before adding items to a DomainEventArgs object due to 
    ''' the way Generics work.
    ''' </remarks>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Array covariance lets the item array populate a list of MxBusinessObject that shares the
        ' same objects.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

#End Region

End Class
