' Holds an import map source ID and a source system name as a serializable MxBusinessObject. The
' values can be loaded from a reader row, a dictionary, another instance or direct arguments.
' Setters clear the cached Items dictionary, and Empty gives one shared sentinel instance.
' PropertyInformation lists both properties for ImportMapSourceSystemList.CreateReader.
Imports System.ComponentModel.DataAnnotations
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Reflection

<Serializable()> _
Public Class ImportMapSourceSystem
    Inherits MxBusinessObject

#Region "ImportMapSourceSystem properties"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importMapSourceID As Long

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sourceSystemName As String

    ''' <summary>
    ''' Not Overridable, unlike the properties of the other mapping classes here, so subclasses
    ''' cannot replace it.
    ''' </summary>
    Public Property ImportMapSourceID() As Long
        Get
            Return _importMapSourceID
        End Get
        Set(ByVal value As Long)
            _importMapSourceID = value
            ' Forces Items to be rebuilt with the new value on its next read.
            _items = Nothing
        End Set
    End Property

    Public Property SourceSystemName() As String
        Get
            Return _sourceSystemName
        End Get
        Set(ByVal value As String)
            _sourceSystemName = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal importMapSourceID As Long, ByVal sourceSystemName As String)
        _importMapSourceID = importMapSourceID

        _sourceSystemName = sourceSystemName

    End Sub

    ''' <summary>
    ''' Reads the current row only; ImportMapSourceSystemList passes False so the reader survives
    ''' for its next row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _importMapSourceID = MxDataUtility.TryGetValueFromReader(reader, "ImportMapSourceID", Long.MinValue)

        ' An absent name becomes Nothing here but String.Empty from the dictionary constructor and
        ' in Empty.
        _sourceSystemName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SourceSystemName", Nothing)
        If closeAfterRead Then
            'close the reader
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _importMapSourceID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportMapSourceID", Long.MinValue)

        _sourceSystemName = MxDataUtility.TryGetValueFromDictionary(dictionary, "SourceSystemName", String.Empty)

    End Sub

    Public Sub New(ByVal source As ImportMapSourceSystem)
        ' Copies through the setters, each clearing _items on the new object.
        Me.ImportMapSourceID = source.ImportMapSourceID

        Me.SourceSystemName = source.SourceSystemName

    End Sub
#End Region

#Region "Dictionary of property values"
    'a dictionary of values

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Cached until a setter clears it; earlier returned dictionaries keep the old values.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                'now add the values

                _items.Add("ImportMapSourceID", _importMapSourceID)

                _items.Add("SourceSystemName", _sourceSystemName)

            End If
            Return _items
        End Get
    End Property
#End Region

#Region "Empty Class for Update method "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ImportMapSourceSystem
    Public Shared ReadOnly Property [Empty]() As ImportMapSourceSystem
        Get
            ' Built once and shared, with the ID set to Long.MinValue and the name to
            ' String.Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New ImportMapSourceSystem

                With emptyInstance
                    .ImportMapSourceID = Long.MinValue

                    .SourceSystemName = String.Empty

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
        Dim objType As Type = GetType(ImportMapSourceSystem)

        ' These names must track the property names, as GetProperty returns Nothing for unknown
        ' ones.
        info.Add(objType.GetProperty("ImportMapSourceID"))

        info.Add(objType.GetProperty("SourceSystemName"))

        Return info
    End Function

#End Region

End Class
