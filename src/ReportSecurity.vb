' Represents one row of report security data as an entity with five properties, plus a list type
' that fills itself from a data reader. An instance can be built from a reader row, a dictionary,
' explicit values or another instance. The reader, dictionary and explicit-value constructors
' write fields directly, while the copy constructor goes through the setters. Each setter that
' stores a change drops the cached Items dictionary and calls OnPropertyChanged, and Items
' rebuilds that cache from the fields the next time it is read. The list class reads rows until
' the reader is exhausted, can copy itself item by item, and exposes its contents through
' CreateReader using the property set from ReaderPropertyInformation.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.ExtensionMethods
Imports RENVATEC.Utilities
Imports System.Collections.ObjectModel

<Serializable()> _
Public Class ReportSecurity
    Inherits EntityBase
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _active As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _securityGroupOverride As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ReportSecurity

    ''' <summary>
    ''' Snapshot of property names to field values, built lazily by Items. Nothing means it must be
    ''' rebuilt, and every setter that stores a change sets it back to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#Region " Generated persistent properties "

    Public Overridable Property ReportID() As Int64
        Get
            Return _reportID
        End Get
        Set(ByVal value As Int64)
            ' CObj boxes the Int64, and a boxed value is never Nothing, so both null tests always
            ' pass through and Int64.Equals alone decides. Setting 5 over 5 returns silently;
            ' setting 5 to 6 stores the value and raises the event.
            If CObj(_reportID) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_reportID) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _reportID.Equals(value) Then
                    _reportID = value
                    ' The cache is cleared before the event, so a handler that reads Items inside
                    ' OnPropertyChanged sees the new value.
                    _items = Nothing
                    OnPropertyChanged("ReportID")
                End If
            End If
        End Set
    End Property

    Public Overridable Property Active() As Int32
        Get
            Return _active
        End Get
        Set(ByVal value As Int32)
            If CObj(_active) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_active) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _active.Equals(value) Then
                    _active = value
                    _items = Nothing
                    OnPropertyChanged("Active")
                End If
            End If
        End Set
    End Property

    Public Overridable Property GroupName() As String
        Get
            Return _groupName
        End Get
        Set(ByVal value As String)
            ' GroupName is a reference, so the null tests matter here. Nothing to Nothing is
            ' skipped, and Nothing to "" or the reverse counts as a change. Two non-null strings
            ' are compared with String.Equals, which is ordinal and case-sensitive, so "Admin" to
            ' "admin" raises an event.
            If _groupName IsNot Nothing OrElse value IsNot Nothing Then
                If _groupName Is Nothing OrElse value Is Nothing OrElse Not _groupName.Equals(value) Then
                    _groupName = value
                    _items = Nothing
                    OnPropertyChanged("GroupName")
                End If
            End If
        End Set
    End Property

    Public Overridable Property GroupID() As Int64
        Get
            Return _groupID
        End Get
        Set(ByVal value As Int64)
            If CObj(_groupID) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_groupID) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _groupID.Equals(value) Then
                    _groupID = value
                    _items = Nothing
                    OnPropertyChanged("GroupID")
                End If
            End If
        End Set
    End Property

    Public Overridable Property SecurityGroupOverride() As Int32
        Get
            Return _securityGroupOverride
        End Get
        Set(ByVal value As Int32)
            If CObj(_securityGroupOverride) IsNot Nothing OrElse CObj(value) IsNot Nothing Then
                If CObj(_securityGroupOverride) Is Nothing OrElse CObj(value) Is Nothing OrElse Not _securityGroupOverride.Equals(value) Then
                    _securityGroupOverride = value
                    _items = Nothing
                    OnPropertyChanged("SecurityGroupOverride")
                End If
            End If
        End Set
    End Property

#End Region

#Region " Generated constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly without going through the setters, so no change event is raised
    ''' and Items is built on its first read.
    ''' </summary>
    Public Sub New(ByVal reportID As Int64, ByVal active As Int32, ByVal groupName As String, _
                ByVal groupID As Int64, ByVal securityGroupOverride As Int32)
        Me.New()
        _reportID = reportID
        _active = active
        _groupName = groupName
        _groupID = groupID
        _securityGroupOverride = securityGroupOverride
    End Sub

    ''' <summary>
    ''' Reads the current row and then closes the reader, so it fits a result the caller has already
    ''' advanced to its only row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the current row; the reader is never advanced here. Each third argument is the
    ''' fallback handed to DataHelper: MinValue for the numeric fields and Nothing for GroupName.
    ''' The list constructor passes closeAfterRead False so the shared reader stays open between
    ''' rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me.New()
        _reportID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ReportID", Int64.MinValue)
        _active = DataHelper.TryGetValueFromReader(Of Int32)(reader, "Active", Int32.MinValue)
        _groupName = DataHelper.TryGetValueFromReader(Of String)(reader, "GroupName", Nothing)
        _groupID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "GroupID", Int64.MinValue)
        _securityGroupOverride = DataHelper.TryGetValueFromReader(Of Int32)(reader, "SecurityGroupOverride", Int32.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same fallbacks as the reader constructor except GroupName, which becomes
    ''' String.Empty here, matching Empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me.New()
        _reportID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ReportID", Int64.MinValue)
        _active = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "Active", Int32.MinValue)
        _groupName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "GroupName", String.Empty)
        _groupID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "GroupID", Int64.MinValue)
        _securityGroupOverride = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SecurityGroupOverride", Int32.MinValue)
    End Sub
#End Region

    ''' <summary>
    ''' Copies through the property setters, so on the new instance each value that differs from the
    ''' field default (0 or Nothing) raises OnPropertyChanged. For example, ReportID 7 raises an
    ''' event but Active 0 does not. The source is dereferenced at once, so it must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal source As ReportSecurity)
        Me.New()
        ReportID = source.ReportID
        Active = source.Active
        GroupName = source.GroupName
        GroupID = source.GroupID
        SecurityGroupOverride = source.SecurityGroupOverride
        Return
    End Sub

    ''' <summary>
    ''' Filled from the fields, with keys equal to the property names, and then returned unchanged
    ''' until a setter clears it. The returned dictionary is the cache itself, so editing it changes
    ''' neither the fields nor what the setters compare against.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ReportID", _reportID)
                _items.Add("Active", _active)
                _items.Add("GroupName", _groupName)
                _items.Add("GroupID", _groupID)
                _items.Add("SecurityGroupOverride", _securityGroupOverride)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Built on first access with MinValue and String.Empty as markers for unset values; after that
    ''' the same instance is returned every time. Its setters are still public, so a change made
    ''' through it is seen by every later caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ReportSecurity
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ReportSecurity()
                With emptyInstance
                    .ReportID = Int64.MinValue
                    .Active = Int32.MinValue
                    .GroupName = String.Empty
                    .GroupID = Int64.MinValue
                    .SecurityGroupOverride = Int32.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#Region " Property Information "

    ''' <summary>
    ''' Lists the five persisted properties in a fixed order. ReaderPropertyInformation returns this
    ''' same set, so it decides the property order that CreateReader hands to
    ''' MxBusinessObjectDataReader.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim results As PropertyInfoCollection = New PropertyInfoCollection()
        Dim type As Type = GetType(ReportSecurity)
        results.Add(type.GetProperty("ReportID"))
        results.Add(type.GetProperty("Active"))
        results.Add(type.GetProperty("GroupName"))
        results.Add(type.GetProperty("GroupID"))
        results.Add(type.GetProperty("SecurityGroupOverride"))
        Return results
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return ReportSecurity.PropertyInformation()
    End Function
#End Region

End Class

<Serializable()> _
Public Class ReportSecurityList
    Inherits List(Of ReportSecurity)
#Region " Auto-populate methods "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of ReportSecurity))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Builds one item per row by calling Read until it returns False, so an empty result gives an
    ''' empty list. Items are built with closeAfterRead False so that no row closes the reader under
    ''' the loop. The Finally closes the reader only when asked and not already closed, and it runs
    ''' even if an item constructor throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Dim item As ReportSecurity
        Try
            While reader.Read()
                item = New ReportSecurity(reader, False)
                MyBase.Add(item)
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ToArray yields a ReportSecurity array, which array covariance lets CType treat as
    ''' EntityBase(). The new list copies references, so its entities are the same objects held by
    ''' this list.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(CType(Me.ToArray, EntityBase()))
    End Function

    ''' <summary>
    ''' The property set passed along comes from PropertyInformation, so the properties and their
    ''' order follow that method.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ReportSecurity)
        Return New MxBusinessObjectDataReader(Of ReportSecurity)(Me, ReportSecurity.ReaderPropertyInformation())
    End Function

#End Region

    ''' <summary>
    ''' Duplicates each element through the copy constructor and keeps the order, so changing an
    ''' item in the copy leaves the original item untouched.
    ''' </summary>
    Public Function Copy() As ReportSecurityList
        Dim newList As ReportSecurityList = New ReportSecurityList()
        For Each item As ReportSecurity In Me
            newList.Add(New ReportSecurity(item))
        Next
        Return newList
    End Function
End Class
