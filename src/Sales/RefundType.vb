Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities


Namespace Sales
''' <summary>
''' REFUND TYPE VALUE OBJECT 
''' </summary>
<Serializable()> _
Public Class RefundType
    Inherits EntityBase


    Public Overridable Property RefundTypeID As Short
        Get
            Return _refundTypeID
        End Get
        Set(value As Short)
            ' Boxing a Short never yields Nothing, so only Equals decides. Setting the same ID
            ' again raises nothing.
            If CObj(_refundTypeID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _refundTypeID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_refundTypeID) Is Nothing) Then

                _refundTypeID = value
                ' clear the items cache
                _items = Nothing
                OnPropertyChanged("RefundTypeID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _refundTypeID As Short

    Public Overridable Property PollPOSID As Long
        Get
            Return _pollPOSID
        End Get
        Set(value As Long)
            If CObj(_pollPOSID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _pollPOSID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_pollPOSID) Is Nothing) Then

                _pollPOSID = value
                ' clear the items cache
                _items = Nothing
                OnPropertyChanged("PollPOSID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pollPOSID As Long

    Public Overridable Property Code As String
        Get
            Return _code
        End Get
        Set(value As String)
            ' String Equals is ordinal and case-sensitive, and Nothing to "" counts as a change.
            If _code Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _code.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _code Is Nothing) Then

                _code = value
                ' clear the items cache
                _items = Nothing
                OnPropertyChanged("Code")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _code As String

    Public Overridable Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            If _description Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _description.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _description Is Nothing) Then

                _description = value
                ' clear the items cache
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String

    Public Overridable Property DateAdded As DateTime
        Get
            Return _dateAdded
        End Get
        Set(value As DateTime)
            ' DateTime equality compares ticks only. A value that differs only in Kind, such as
            ' Local versus Utc with the same ticks, raises no change and is not stored.
            If CObj(_dateAdded) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _dateAdded.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_dateAdded) Is Nothing) Then

                _dateAdded = value
                ' clear the items cache
                _items = Nothing
                OnPropertyChanged("DateAdded")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateAdded As DateTime

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Constructor for loading all the fields
    ''' </summary>
    Public Sub New(ByVal refundTypeID As Short, ByVal pollPOSID As Long, ByVal code As String, ByVal description As String, ByVal dateAdded As DateTime)
        ' Fields are written directly, so no PropertyChanged is raised while constructing.
        _refundTypeID = refundTypeID
        _pollPOSID = pollPOSID
        _code = code
        _description = description
        _dateAdded = dateAdded
    End Sub

    ''' <summary>
    ''' Constructor to build object from an IDataReader
    ''' </summary>
    ''' <param name="reader">IDataReader to read from</param>
    ''' <remarks>Closes the reader after processing.</remarks>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Constructor to build the object from an IDataReader and determine whether the reader should be closed afterwards or not
    ''' </summary>
    ''' <param name="reader">IDataReader to read</param>
    ''' <param name="closeAfterRead">boolean indicating whether or not to close the reader after reading</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Reads the row the reader is already on, so the caller must have called Read. DateAdded
        ' falls back to MxConstants.DATETIME_NULL, the same marker that Empty uses.
        _refundTypeID = DataHelper.TryGetValueFromReader(reader, "RefundTypeID", [Int16].MinValue)
        _pollPOSID = DataHelper.TryGetValueFromReader(reader, "PollPOSID", Long.MinValue)
        ' Strings fall back to Nothing here, but to String.Empty from the dictionary and in Empty.
        _code = DataHelper.TryGetValueFromReader(reader, "Code", DirectCast(Nothing, String))
        _description = DataHelper.TryGetValueFromReader(reader, "Description", DirectCast(Nothing, String))
        _dateAdded = DataHelper.TryGetValueFromReader(reader, "DateAdded", MxConstants.DATETIME_NULL)
        ' RefundTypeList passes False so that one reader can fill many objects.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' IDictionary based constructor
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _refundTypeID = DataHelper.TryGetValueFromDictionary(dictionary, "RefundTypeID", [Int16].MinValue)
        _pollPOSID = DataHelper.TryGetValueFromDictionary(dictionary, "PollPOSID", Long.MinValue)
        _code = DataHelper.TryGetValueFromDictionary(dictionary, "Code", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _dateAdded = DataHelper.TryGetValueFromDictionary(dictionary, "DateAdded", MxConstants.DATETIME_NULL)
    End Sub

    ''' <summary>
    ''' Returns the object as a dictionary
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first read and kept until a setter changes a value. Keys equal the property
            ' names.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("RefundTypeID", _refundTypeID)
                _items.Add("PollPOSID", _pollPOSID)
                _items.Add("Code", _code)
                _items.Add("Description", _description)
                _items.Add("DateAdded", _dateAdded)
            End If
            Return _items
        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Empty Object
    ''' </summary>
    Public Shared ReadOnly Property Empty() As RefundType
        Get
            ' Built once on first access and shared by every caller, so changing its properties
            ' changes them for all callers. The setters fire PropertyChanged while it is built.
            If _empty Is Nothing Then
                Dim emptyInstance As New RefundType()
                With emptyInstance
                    .RefundTypeID = [Int16].MinValue
                    .PollPOSID = Long.MinValue
                    .Code = String.Empty
                    .Description = String.Empty
                    .DateAdded = MxConstants.DATETIME_NULL
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As RefundType

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim props As New PropertyInfoCollection()
        Dim tType As Type = GetType(RefundType)

        ' These names and this order feed CreateReader. A name that matches no property makes
        ' GetProperty return Nothing.
        props.Add(tType.GetProperty("RefundTypeID"))
        props.Add(tType.GetProperty("PollPOSID"))
        props.Add(tType.GetProperty("Code"))
        props.Add(tType.GetProperty("Description"))
        props.Add(tType.GetProperty("DateAdded"))
        Return props
    End Function
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function


End Class

''' <summary>
''' Collection class which is strongly typed for RefundType objects
''' </summary>
<Serializable()> _
Public Class RefundTypeList
    Inherits List(Of RefundType)

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor which will initialize the list to the IEnumerable collection passed in
    ''' </summary>
    ''' <param name="collection">Items with which to seed the list</param>
    Public Sub New(ByVal collection As IEnumerable(Of RefundType))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Constructor which loads the list with the contents of the passed-in IDataReader and
    ''' closes the reader after loading
    ''' </summary>
    ''' <param name="reader">IDataReader to be used in populating the RefundTypeList</param>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Constructor which loads the list with the contents of the passed-in IDataReader and
    ''' determines whether or not the reader should be closed after the list is loaded.
    ''' </summary>
    ''' <param name="reader">IDataReader to be used in populating the RefundTypeList</param>
    ''' <param name="closeAfterRead">boolean indicating whether or not the reader should be closed after being read</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Rows are read with closeAfterRead False so the reader stays open between rows. A result
        ' with no rows gives an empty list.
        Try
            While reader.Read()
                MyBase.Add(New RefundType(reader, False))
            End While
        Finally
            ' The IsClosed check skips Close on a reader that is already closed.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Converts this list into a list of EntityBase objects
    ''' </summary>
    ''' <returns>A new List(Of EntityBase) object</returns>
    Public Function ToBaseList() As List(Of EntityBase)
        ' The new list shares the same RefundType instances with this one.
        Return New List(Of EntityBase)(ToArray())
    End Function

    ''' <summary>
    ''' Creates a <see cref="MxBusinessObjectDataReader">MxBusinessObjectDataReader</see> 
    ''' object around the current collection.
    ''' </summary>
    ''' <returns>A new <c>MxBusinessObjectDataReader</c> object</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of RefundType)
        Return New MxBusinessObjectDataReader(Of RefundType)(Me, RefundType.ReaderPropertyInformation())
    End Function

End Class

End Namespace
