' Holds company, division and department identifiers as a business object, with a list type that
' fills itself from a data reader. It follows the same pattern as the authorization object.
' Constructors take explicit values, a reader row, a dictionary or another instance. Setters clear
' the cached Items dictionary, and a shared Empty instance is built once on first use.
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common


<Serializable()> _
Public Class IntegralObject
    Inherits MxBusinessObject

#Region "Fields"

    Private _companyID As String
    Private _divisionID As String
    Private _departmentID As String

    Private Shared _empty As IntegralObject
    ''' <summary>
    ''' Cache for Items. Each setter clears it, so the next read reflects the new value.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

    Public Property companyID() As String
        Get
            Return _companyID
        End Get
        Set(ByVal value As String)
            _companyID = value
            _items = Nothing
        End Set
    End Property

    Public Property divisionID() As String
        Get
            Return _divisionID
        End Get
        Set(ByVal value As String)
            _divisionID = value
            _items = Nothing
        End Set
    End Property

    Public Property departmentID() As String
        Get
            Return _departmentID
        End Get
        Set(ByVal value As String)
            _departmentID = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal companyID As String, ByVal divisionID As String, ByVal departmentID As String)
        MyBase.New()
        _companyID = companyID
        _divisionID = divisionID
        _departmentID = departmentID
    End Sub

    ''' <summary>
    ''' Reads the current row; strings absent from it default to Nothing. Set closeAfterRead to
    ''' False when the reader will be advanced again.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _companyID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "companyID", Nothing)
        _divisionID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "divisionID", Nothing)
        _departmentID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "departmentID", Nothing)

        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Absent keys default to String.Empty here, so a dictionary-built object differs from a
    ''' reader-built one whenever a value is missing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _companyID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "companyID", String.Empty)
        _divisionID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "divisionID", String.Empty)
        _departmentID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "departmentID", String.Empty)
    End Sub

    Public Sub New(ByVal source As IntegralObject)
        companyID = source.companyID
        divisionID = source.divisionID
        departmentID = source.departmentID
    End Sub

#End Region

#Region "Methods"

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once from the current fields and returned as the same dictionary until a
            ' setter sets the cache back to Nothing.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("companyID", _companyID)
                _items.Add("divisionID", _divisionID)
                _items.Add("departmentID", _departmentID)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As IntegralObject
        Get
            ' Created on first use and then shared by every caller, so changing its properties
            ' changes it for all of them.
            If _empty Is Nothing Then
                Dim emptyInstance As New IntegralObject
                With emptyInstance
                    .companyID = String.Empty
                    .divisionID = String.Empty
                    .departmentID = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

End Class

<Serializable()> _
Public Class IntegralObjectList
    Inherits List(Of IntegralObject)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()

        ' The row constructor gets False so the reader stays open across rows. The reader is
        ' closed here once all rows have been read.
        While reader.Read()
            Me.Add(New IntegralObject(reader, False))
        End While

        If Not reader.IsClosed Then reader.Close()
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
End Class
