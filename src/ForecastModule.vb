' Holds a forecast module record (id, name, HasOriginal flag) as a business object, with a
' matching list type. Instances are filled from the current reader row, a dictionary, another
' instance or explicit values. Each setter clears the cached Items dictionary that the base class
' reads, and the list reads every reader row and then closes the reader.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities


<Serializable()>
Public Class ForecastModule
    Inherits MxBusinessObject

#Region " Enumerations "
#End Region

#Region " Member Variables "

    Private _forecastModuleId As Long
    Private _name As String
    ''' <summary>
    ''' Every fallback for this flag is written as Nothing, which VB turns into False for a Boolean,
    ''' so "missing" and "false" cannot be told apart.
    ''' </summary>
    Private _hasOriginal As Boolean
    Private Shared _empty As ForecastModule

#End Region


#Region " Constructors and basic properties "
    Public Property ForecastModuleId() As Long
        Get
            Return _forecastModuleId
        End Get
        Set(ByVal value As Long)
            _forecastModuleId = value
            _items = Nothing
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            _items = Nothing
        End Set
    End Property
    Public Property HasOriginal() As Boolean
        Get
            Return _hasOriginal
        End Get
        Set(ByVal value As Boolean)
            _hasOriginal = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Leaves ForecastModuleId at 0 rather than Long.MinValue, so a new blank object does not match
    ''' Empty by id.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(
        forecastModuleId As Long, name As String, hasOriginal As Boolean)

        _forecastModuleId = forecastModuleId
        _name = name
        _hasOriginal = hasOriginal
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _forecastModuleId = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastModuleId", Long.MinValue)
        _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        ' The Nothing fallback here yields False, the same as in the dictionary constructor and
        ' Empty.
        _hasOriginal = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "HasOriginal", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _forecastModuleId = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastModuleId", Long.MinValue)
        _name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
        _hasOriginal = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "HasOriginal", Nothing)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so _items on the copy is cleared and rebuilt on first use.
    ''' </summary>
    Public Sub New(ByVal source As ForecastModule)
        ForecastModuleId = source.ForecastModuleId
        Name = source.Name
        HasOriginal = source.HasOriginal
    End Sub
#End Region

#Region " Base Class Overrides "
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore excludes this from XML. The dictionary is a boxed snapshot that is reused until a
    ''' setter clears it, and editing it does not touch the fields.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ForecastModuleId", _forecastModuleId)
                _items.Add("Name", _name)
                _items.Add("HasOriginal", _hasOriginal)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Empty Item "
    Public Shared ReadOnly Property Empty() As ForecastModule
        Get
            ' Built on first use and then shared by every caller. Changing a property on Empty
            ' changes it everywhere.
            If _empty Is Nothing Then
                Dim emptyInstance As New ForecastModule()
                With emptyInstance
                    .ForecastModuleId = Long.MinValue
                    .Name = String.Empty
                    .HasOriginal = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region
End Class

<Serializable()>
Public Class ForecastModuleList
    Inherits List(Of ForecastModule)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each item is told not to close the reader, so the loop can read on. The reader is closed
    ''' afterwards only if it is still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        While reader.Read()
            Me.Add(New ForecastModule(reader, False))
        End While

        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The new list refers to the same ForecastModule objects.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

End Class
