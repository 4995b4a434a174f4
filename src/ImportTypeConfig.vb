' Holds an import type configuration's id, import type id, description and enabled flag as an
' EntityBase with change notification. A list type loads these objects from a data reader and can
' copy itself. Setters raise OnPropertyChanged only on a real change and drop the cached Items
' dictionary. The reader and dictionary constructors fill fields directly, with Integer.MinValue
' as the integer fallback. The copy constructor goes through the setters.
Imports System
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Collections.Generic

<Serializable()> _
Public Class ImportTypeConfig
    Inherits EntityBase

#Region " private variables "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importTypeConfigId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importTypeId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importTypeDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _enabled As Boolean

    Private _items As Dictionary(Of String, Object)

#End Region

#Region "public properties "

    Public Overridable Property ImportTypeConfigId() As Integer
        Get
            Return _importTypeConfigId
        End Get
        Set(ByVal value As Integer)
            ' Integer is a value type, so the boxed Nothing tests are always false and only Equals
            ' decides. Reassigning the current id does nothing.
            If CObj(_importTypeConfigId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_importTypeConfigId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importTypeConfigId) IsNot Nothing)) Then
                _importTypeConfigId = value
                Me._items = Nothing
                OnPropertyChanged("ImportTypeConfigId")
            End If
        End Set
    End Property

    Public Overridable Property ImportTypeId() As Integer
        Get
            Return _importTypeId
        End Get
        Set(ByVal value As Integer)
            If CObj(_importTypeId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_importTypeId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importTypeId) IsNot Nothing)) Then
                _importTypeId = value
                Me._items = Nothing
                OnPropertyChanged("ImportTypeId")
            End If
        End Set
    End Property

    Public Overridable Property ImportTypeDescription() As String
        Get
            Return _importTypeDescription
        End Get
        Set(ByVal value As String)
            ' When the old description is Nothing the first clause short-circuits, so Equals is
            ' never called on Nothing. Nothing over Nothing is treated as no change.
            If _importTypeDescription Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not (_importTypeDescription.Equals(value)) OrElse (value Is Nothing AndAlso _importTypeDescription IsNot Nothing)) Then
                _importTypeDescription = value
                Me._items = Nothing
                OnPropertyChanged("ImportTypeDescription")
            End If
        End Set
    End Property

    Public Overridable Property Enabled() As Boolean
        Get
            Return _enabled
        End Get
        Set(ByVal value As Boolean)
            ' Only Equals decides for a Boolean. Setting True over True keeps the cache and raises
            ' nothing.
            If CObj(_enabled) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_enabled.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_enabled) IsNot Nothing)) Then
                _enabled = value
                Me._items = Nothing
                OnPropertyChanged("Enabled")
            End If
        End Set
    End Property

#End Region

#Region "constructors"

    ''' <summary>
    ''' Fields stay at 0, 0, Nothing and False, unlike Empty, which uses Integer.MinValue and
    ''' String.Empty.
    ''' </summary>
    Public Sub New()
    End Sub 'New

    Public Sub New(ByVal importTypeConfigId As Integer, ByVal importTypeId As Integer, ByVal importTypeDescription As String, ByVal enabled As Boolean)
        Me._importTypeConfigId = importTypeConfigId
        Me._importTypeId = importTypeId
        Me._importTypeDescription = importTypeDescription
        Me._enabled = enabled
    End Sub 'New

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub 'New

    ''' <summary>
    ''' Reads only the current row, so the caller must have called Read. The description gets
    ''' Nothing as the helper's third argument, while the dictionary constructor passes
    ''' String.Empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me._importTypeConfigId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ImportTypeConfigId", Integer.MinValue)
        Me._importTypeId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ImportTypeId", Integer.MinValue)
        Me._importTypeDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "ImportTypeDescription", Nothing)
        Me._enabled = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Enabled", False)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub 'New

    ''' <summary>
    ''' Same mapping keyed by dictionary entry names. The description gets String.Empty rather than
    ''' Nothing, which matches Empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._importTypeConfigId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ImportTypeConfigId", Integer.MinValue)
        Me._importTypeId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ImportTypeId", Integer.MinValue)
        Me._importTypeDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ImportTypeDescription", String.Empty)
        Me._enabled = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Enabled", False)
    End Sub 'New

    ''' <summary>
    ''' Unlike the other constructors this one goes through the setters. Each copied value that
    ''' differs from the fresh defaults (0, 0, Nothing, False) raises OnPropertyChanged on the new
    ''' object. For example, a source with id 7, ImportTypeId 0, description Nothing and Enabled
    ''' False raises it for the id only. A Nothing source throws NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As ImportTypeConfig)
        ImportTypeConfigId = source.ImportTypeConfigId
        ImportTypeId = source.ImportTypeId
        ImportTypeDescription = source.ImportTypeDescription
        Enabled = source.Enabled
    End Sub

#End Region

#Region "Items"
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first access and kept until a setter clears it. It holds boxed copies, so
            ' edits to the returned dictionary do not reach the fields.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("ImportTypeConfigId", Me._importTypeConfigId)
                Me._items.Add("ImportTypeId", Me._importTypeId)
                Me._items.Add("ImportTypeDescription", Me._importTypeDescription)
                Me._items.Add("Enabled", Me._enabled)
            End If
            Return Me._items
        End Get
    End Property
#End Region

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ImportTypeConfig
    Public Shared ReadOnly Property Empty() As ImportTypeConfig
        Get
            ' Created once and shared. Every later call returns the same instance, so changes made
            ' through its setters are seen by every later caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New ImportTypeConfig
                With emptyInstance
                    .ImportTypeConfigId = Integer.MinValue
                    .ImportTypeId = Integer.MinValue
                    .ImportTypeDescription = String.Empty
                    .Enabled = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


#Region "PropertyInfo"

    ''' <summary>
    ''' A new collection per call, in a fixed order. Property names are literals, so a renamed
    ''' property yields a Nothing entry from GetProperty.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        Dim t As Type = GetType(ImportTypeConfig)
        properties.Add(t.GetProperty("ImportTypeConfigId"))
        properties.Add(t.GetProperty("ImportTypeId"))
        properties.Add(t.GetProperty("ImportTypeDescription"))
        properties.Add(t.GetProperty("Enabled"))
        Return properties
    End Function 'PropertyInformation

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function 'ReaderPropertyInformation
#End Region

End Class

<Serializable()> _
Public Class ImportTypeConfigList
    Inherits List(Of ImportTypeConfig)

    Public Sub New()
        MyBase.New()
    End Sub 'New

    Public Sub New(ByVal collection As IEnumerable(Of ImportTypeConfig))
        MyBase.New(collection)
    End Sub 'New

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub 'New

    ''' <summary>
    ''' Each row is built with closeAfterRead False so the loop can keep reading. The Finally block
    ''' closes the reader once afterwards, including when a row throws, if closeAfterRead is set and
    ''' it is still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read
                Me.Add(New ImportTypeConfig(reader, False))
            Loop
        Finally
            If Not (reader.IsClosed) Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub 'New

    Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Function CreateReader() As MxBusinessObjectDataReader(Of ImportTypeConfig)
        Return New MxBusinessObjectDataReader(Of ImportTypeConfig)(Me, ImportTypeConfig.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Calls the copy constructor once per element, so the new list holds distinct instances. Each
    ''' copy raises its own change notifications while it is being built.
    ''' </summary>
    Public Function Copy() As ImportTypeConfigList
        Dim c As New ImportTypeConfigList
        For Each e As ImportTypeConfig In Me
            c.Add(New ImportTypeConfig(e))
        Next
        Return c
    End Function

End Class
