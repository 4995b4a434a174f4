Imports System.Xml.Serialization
Imports RENVATEC.Utilities


''' <summary>
''' Represents a VendorDistributionType object.
''' </summary>
<Serializable()> _
Public Class VendorDistributionType
    Inherits MxBusinessObject

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorDistributionTypeID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _hasAddress As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _hasUsername As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _hasPassword As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _hasPort As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _hasFileName As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transmissionType As Byte
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Gets or sets the vendor distribution type ID.
    ''' </summary>
    Public Property VendorDistributionTypeID() As Integer
        Get
            Return _vendorDistributionTypeID
        End Get
        Set(ByVal value As Integer)
            _vendorDistributionTypeID = value
            ' Clearing the cache keeps Items in step with the fields. Without it, Items would
            ' keep returning the values from before this change.
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the vendor distribution type description.
    ''' </summary>
    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the flag that indicates if the vendor address is needed.
    ''' </summary>
    Public Property HasAddress() As Integer
        Get
            Return _hasAddress
        End Get
        Set(ByVal value As Integer)
            _hasAddress = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the flag that indicates if the vendor username is needed.
    ''' </summary>
    Public Property HasUsername() As Integer
        Get
            Return _hasUsername
        End Get
        Set(ByVal value As Integer)
            _hasUsername = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the flag that indicates if the vendor password is needed.
    ''' </summary>
    Public Property HasPassword() As Integer
        Get
            Return _hasPassword
        End Get
        Set(ByVal value As Integer)
            _hasPassword = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the flag that indicates if the vendor port is needed.
    ''' </summary>
    Public Property HasPort() As Integer
        Get
            Return _hasPort
        End Get
        Set(ByVal value As Integer)
            _hasPort = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the flag that indicates if the vendor filename is needed.
    ''' </summary>
    Public Property HasFileName() As Integer
        Get
            Return _hasFileName
        End Get
        Set(ByVal value As Integer)
            _hasFileName = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the vendor distribution type of transmission
    ''' </summary>
    Public Property TransmissionType() As Byte
        Get
            Return _transmissionType
        End Get
        Set(ByVal value As Byte)
            _transmissionType = value
            _items = Nothing
        End Set
    End Property


    ''' <summary>
    ''' Initializes a new instance of a <see cref="VendorDistributionType" /> object.
    ''' </summary>
    ''' <remarks>
    ''' This constructor may be used during serialization scenarios. Use of this constructor
    ''' within the scope of business object(s) may result in an invalid object.
    ''' </remarks>
    Public Sub New()
        ' this constructor is purposefully empty!
    End Sub

    ''' <summary>
    ''' Initialize a new instance of a <see cref="VendorDistributionType" /> object.
    ''' </summary>
    Public Sub New(ByVal vendorDistributionTypeID As Integer, ByVal description As String, ByVal hasAddress As Integer, ByVal hasUsername As Integer, ByVal hasPassword As Integer, ByVal hasPort As Integer, ByVal hasFileName As Integer, ByVal transmissionType As Byte)

        ' initialize object state
        _vendorDistributionTypeID = vendorDistributionTypeID
        ' Fields are assigned directly, not through the properties. A new instance has no
        ' cached Items yet, so there is nothing to clear.
        _description = description
        _hasAddress = hasAddress
        _hasUsername = hasUsername
        _hasPassword = hasPassword
        _hasPort = hasPort
        _hasFileName = hasFileName
        _transmissionType = transmissionType
    End Sub

    ''' <summary>
    ''' Initialize a new instance of a <see cref="VendorDistributionType" /> object.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        ' initialize object state from reader
        _vendorDistributionTypeID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "VendorDistributionTypeID", Integer.MinValue)
        ' When no value is found, the reader constructor leaves Description as Nothing, but
        ' the dictionary constructor and Empty use String.Empty. Callers should handle both.
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        ' Integer.MinValue is the fallback for every flag and the ID, the same marker Empty
        ' uses. Zero is therefore a real stored value, not "missing".
        _hasAddress = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "HasAddress", Integer.MinValue)
        _hasUsername = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "HasUsername", Integer.MinValue)
        _hasPassword = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "HasPassword", Integer.MinValue)
        _hasPort = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "HasPort", Integer.MinValue)
        _hasFileName = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "HasFileName", Integer.MinValue)
        ' TransmissionType is a Byte, so stored values must fit 0 to 255. Zero is both the
        ' fallback and the Empty value.
        _transmissionType = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "TransmissionType", CByte(0))

        ' ensure the reader is closed after reading from it.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Initialize a new instance of a <see cref="VendorDistributionType" /> object.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        ' initialize object state from dictionary
        _vendorDistributionTypeID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "VendorDistributionTypeID", Integer.MinValue)
        ' The dictionary keys are the same column names the reader uses and Items writes back.
        ' Renaming one means renaming it in all three places.
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _hasAddress = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "HasAddress", Integer.MinValue)
        _hasUsername = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "HasUsername", Integer.MinValue)
        _hasPassword = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "HasPassword", Integer.MinValue)
        _hasPort = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "HasPort", Integer.MinValue)
        _hasFileName = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "HasFileName", Integer.MinValue)
        _transmissionType = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "TransmissionType", CByte(0))
    End Sub

    ''' <summary>
    ''' Initializes a copy of a <see cref="VendorDistributionType" /> object.
    ''' </summary>
    ''' <param name="source">The VendorDistributionType object that should be copied.</param>
    Public Sub New(ByVal source As VendorDistributionType)

        ' initialize object state from existing object.
        With Me
            ' The copy goes through the properties, so each assignment also clears _items. The
            ' new object builds its own Items dictionary instead of sharing the source's. A
            ' Nothing source raises a NullReferenceException on the first line.
            .VendorDistributionTypeID = source.VendorDistributionTypeID
            .Description = source.Description
            .HasAddress = source.HasAddress
            .HasUsername = source.HasUsername
            .HasPassword = source.HasPassword
            .HasPort = source.HasPort
            .HasFileName = source.HasFileName
            .TransmissionType = source.TransmissionType
        End With
    End Sub

    ''' <summary>
    ''' Returns a dictionary of name-value pairs to update to the data store. Key is the column name, 
    ''' Value is the value in the data store.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built only on first access and then reused. Its values are
            ' copied from the fields at build time, so every property setter clears _items to
            ' force a rebuild. A new field that should reach the data store needs both an
            ' entry here and the same reset in its setter.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("VendorDistributionTypeID", _vendorDistributionTypeID)
                _items.Add("Description", _description)
                _items.Add("HasAddress", _hasAddress)
                _items.Add("HasUsername", _hasUsername)
                _items.Add("HasPassword", _hasPassword)
                _items.Add("HasPort", _hasPort)
                _items.Add("HasFileName", _hasFileName)
                _items.Add("TransmissionType", _transmissionType)
            End If

            ' The same dictionary instance is returned on every call until a setter runs.
            ' Changes a caller makes to it persist on this object, and any setter call then
            ' discards them.
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As VendorDistributionType
    ''' <summary>
    ''' Gets a reference to an "null" <see cref="VendorDistributionType" /> object.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As VendorDistributionType
        Get
            ' Empty is created once and the same instance is returned on every call. Setting a
            ' property on it changes the Empty value seen by every later caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New VendorDistributionType
                With emptyInstance
                    ' These values mirror the fallbacks used when loading from a reader or a
                    ' dictionary. A loaded record with no data can then be compared field by
                    ' field with Empty.
                    .VendorDistributionTypeID = Integer.MinValue
                    .Description = String.Empty
                    .HasAddress = Integer.MinValue
                    .HasUsername = Integer.MinValue
                    .HasPassword = Integer.MinValue
                    .HasPort = Integer.MinValue
                    .HasFileName = Integer.MinValue
                    .TransmissionType = 0
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
End Class

#Region "DistributionType Collection"
''' <summary>
''' A collection of <see cref="VendorDistributionType" /> objects.
''' </summary>
<Serializable()> _
Public Class VendorDistributionTypeList
    Inherits System.Collections.Generic.List(Of VendorDistributionType)

    ''' <summary>
    ''' Initializes a new instance of a <see cref="VendorDistributionTypeList" /> object.
    ''' </summary>
    Public Sub New()
        ' this constructor is purposefully empty!
    End Sub

    ''' <summary>
    ''' Initializes a new instance of a <see cref="VendorDistributionTypeList" /> object.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader" /> object used to initialize the collection.</param>
    Public Sub New(ByVal reader As IDataReader)
        ' loop through the data reader and create new VendorDistributionType object
        ' for each item in the data reader.
        ' Keep this loop unsafe and fast, do not call any extra methods on each
        ' row in the data reader. Do extra work outside of this loop.
        While reader.Read()
            ' False keeps the shared reader open for the next Read. Passing True would close
            ' it after the first row and end the loop.
            MyBase.Add(New VendorDistributionType(reader, False))
        End While
        ' if the reader is still open, close it
        If reader.IsClosed = False Then reader.Close()
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray takes a snapshot of the current items. Adding to or removing from this list
        ' later does not change the returned list, but both lists hold the same object
        ' references, so edits to a record show in both.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

End Class
#End Region
