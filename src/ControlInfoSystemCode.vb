' Holds an ID-and-code pair as a business object, plus a list type that loads such pairs from a
' reader. The setters drop the lazily built Items cache; instances come from explicit values, from
' the reader's current row, or from an IDictionary. Empty is a single shared instance with
' Int64.MinValue and String.Empty. There is no PropertyInformation, so the list has no
' CreateReader.
Option Explicit On

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ControlInfoSystemCode
    Inherits MxBusinessObject

#Region " Autogen Properties "

    Private _controlInfoSystemCodeID As Int64

    Public Property ControlInfoSystemCodeID() As Int64
        Get
            Return _controlInfoSystemCodeID
        End Get
        Set(ByVal Value As Int64)
            _controlInfoSystemCodeID = Value
            ' Clears the Items snapshot so the next read picks up this ID; the code setter below
            ' does the same.
            _items = Nothing
        End Set
    End Property

    Private _controlInfoSystemCode As String

    Public Property ControlInfoSystemCode() As String
        Get
            Return _controlInfoSystemCode
        End Get
        Set(ByVal Value As String)
            _controlInfoSystemCode = Value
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
    Public Sub New(ByVal controlInfoSystemCodeID As Int64, ByVal controlInfoSystemCode As String)
        _controlInfoSystemCodeID = controlInfoSystemCodeID
        _controlInfoSystemCode = controlInfoSystemCode
    End Sub

    ''' <summary>
    ''' DataReader Constructor
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads the current row only. A missing ID falls back to Int64.MinValue, and a missing
        ' code to Nothing rather than the String.Empty used by the dictionary constructor and
        ' Empty.
        _controlInfoSystemCodeID = MxDataUtility.TryGetValueFromReader(reader, "ControlInfoSystemCodeID", Int64.MinValue)
        _controlInfoSystemCode = MxDataUtility.TryGetValueFromReader(reader, "ControlInfoSystemCode", CType(Nothing, String))

        ' The list constructor passes False so that only the list closes the reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Dictionary Constructor
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _controlInfoSystemCodeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ControlInfoSystemCodeID", Int64.MinValue)
        _controlInfoSystemCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ControlInfoSystemCode", String.Empty)
    End Sub

    Private _items As Dictionary(Of String, Object)

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Both keys are added on the first read after construction or a setter; later reads
            ' return the same dictionary.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("ControlInfoSystemCodeID", _controlInfoSystemCodeID)
                _items.Add("ControlInfoSystemCode", _controlInfoSystemCode)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As ControlInfoSystemCode

    Public Shared ReadOnly Property Empty() As ControlInfoSystemCode
        Get
            ' One instance shared by all callers; a property set on it changes what every caller
            ' sees.
            If (_empty Is Nothing) Then
                Dim emptyInstance As New ControlInfoSystemCode()
                With emptyInstance
                    .ControlInfoSystemCodeID = Int64.MinValue
                    .ControlInfoSystemCode = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

End Class

<Serializable()> _
Public Class ControlInfoSystemCodeList
    Inherits List(Of ControlInfoSystemCode)

#Region " Event Processing "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Builds one item per remaining row, with False so that no item closes the reader.
        Do While reader.Read
            MyBase.Add(New ControlInfoSystemCode(reader, False))
        Loop

        ' Closes the reader after the loop, skipping the call if it is already closed.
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
        ' Array covariance lets the typed array fill a list of MxBusinessObject that holds the
        ' same item objects.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

#End Region

End Class
