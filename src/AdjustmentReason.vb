' Holds an adjustment reason's integer ID and description as a serializable business object,
' filled from explicit values, the current row of a data reader, or a dictionary. The reader and
' dictionary constructors use the same keys that Items writes, and every setter clears the cached
' Items dictionary. Integer.MinValue marks a missing ID.
Imports System.Xml

<Serializable()>
Public Class AdjustmentReason
    Inherits MxBusinessObject

#Region "Private Members"
    Private _adjustmentReasonID As Integer
    Private _description As String
    Private Shared _empty As AdjustmentReason
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Construction"

    Public Sub New()
    End Sub

    Public Sub New(ByVal adjustmentReasonID As Integer, ByVal description As String)
        _adjustmentReasonID = adjustmentReasonID
        _description = description
    End Sub

    ''' <summary>
    ''' Reads from the reader's current row, so Read must have been called first. A description the
    ''' helper cannot supply becomes Nothing here, whereas the dictionary constructor and Empty use
    ''' String.Empty, so callers testing for a missing description should allow for both.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, _
                   Optional ByVal closeAfterRead As Boolean = True)

        _adjustmentReasonID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "AdjustmentReasonID", Integer.MinValue)
        _description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)

        If (closeAfterRead) Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _adjustmentReasonID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "AdjustmentReasonID", Integer.MinValue)
        _description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
    End Sub

#End Region

#Region "Public Properties"
    Public Property AdjustmentReasonID As Integer
        Get
            Return _adjustmentReasonID
        End Get
        Set(ByVal value As Integer)
            _adjustmentReasonID = value
            _items = Nothing
        End Set
    End Property

    Public Property Description As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Never call this property unless you really need a copy of all the values in one 
    ''' object.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only after construction or a setter. Values are captured at that moment, so
            ' a dictionary already handed out keeps the old values after a later set.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("AdjustmentReasonID", _adjustmentReasonID)
                _items.Add("Description", _description)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty As AdjustmentReason
        Get
            ' Shared instance created on first use, with ID Integer.MinValue and an empty
            ' description.
            If _empty Is Nothing Then
                Dim emptyInstance As New AdjustmentReason
                With emptyInstance
                    .AdjustmentReasonID = Integer.MinValue
                    .Description = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region
End Class
