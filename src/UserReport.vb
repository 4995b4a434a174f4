#Region " Imports "

Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Xml
Imports RENVATEC.Utilities
Imports Brinofen.XsltExports.BusinessObjects
Imports RENVATEC.Utilities.Extensions

#End Region

''' <summary>
''' A user's report subscription: report, user, entity, timing, title and default checked state.
''' Setters raise OnPropertyChanged only on a real change, after clearing the cached Items
''' dictionary.
''' </summary>
<Serializable()> _
Public Class UserReport : Inherits EntityBase

    ' private class member variables mapped to database fields
    ' - used by properties to get or set a value into or from their respective control
#Region " Member Variables "
    Private _reportUserID As Long
    Private _reportID As Long
    Private _timing As String
    Private _userID As Long
    Private _entityID As Long
    Private _title As String
    Private _defaultCheckedState As Boolean
#End Region
#Region " Properties "

    Public Overridable Property ReportUserID As Long
        Get
            Return Me._reportUserID
        End Get
        Set(ByVal value As Long)

            ' Assigning the current value does nothing. No notification is raised and the
            ' cached Items dictionary is kept.
            If _reportUserID <> value Then
                _reportUserID = value
                ' Clearing _items makes Items rebuild from the fields on its next read.
                Me._items = Nothing
                Me.OnPropertyChanged("ReportUserID")
            End If

        End Set
    End Property

    Public Overridable Property ReportID As Long
        Get
            Return Me._reportID
        End Get
        Set(ByVal value As Long)

            If _reportID <> value Then
                _reportID = value
                Me._items = Nothing
                Me.OnPropertyChanged("ReportID")
            End If

        End Set
    End Property

    Public Overridable Property Timing As String
        Get
            Return Me._timing
        End Get
        Set(ByVal value As String)

            ' This check handles Nothing on either side before calling Equals, which is
            ' ordinal and case-sensitive. "Daily" to "daily" counts as a change, and so does
            ' Nothing to String.Empty.
            If (_timing Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _timing.Equals(value)) OrElse (value Is Nothing AndAlso _timing IsNot Nothing) Then
                _timing = value
                Me._items = Nothing
                Me.OnPropertyChanged("Timing")
            End If

        End Set
    End Property

    Public Overridable Property UserID As Long
        Get
            Return Me._userID
        End Get
        Set(ByVal value As Long)

            ' Same rule as the other Long setters: no effect when the value is unchanged.
            If _userID <> value Then
                _userID = value
                Me._items = Nothing
                Me.OnPropertyChanged("UserID")
            End If

        End Set
    End Property

    Public Overridable Property EntityID As Long
        Get
            Return Me._entityID
        End Get
        Set(ByVal value As Long)

            If _entityID <> value Then
                _entityID = value
                Me._items = Nothing
                Me.OnPropertyChanged("EntityID")
            End If

        End Set
    End Property

    Public Overridable Property Title As String
        Get
            Return Me._title
        End Get
        Set(ByVal value As String)

            ' This uses the same null-safe, case-sensitive check as Timing.
            If (_title Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _title.Equals(value)) OrElse (value Is Nothing AndAlso _title IsNot Nothing) Then
                _title = value
                Me._items = Nothing
                Me.OnPropertyChanged("Title")
            End If

        End Set
    End Property

    Public Overridable Property DefaultCheckedState As Boolean
        Get
            Return Me._defaultCheckedState
        End Get
        Set(ByVal value As Boolean)

            If _defaultCheckedState <> value Then
                _defaultCheckedState = value
                Me._items = Nothing
                Me.OnPropertyChanged("DefaultCheckedState")
            End If

        End Set
    End Property
#End Region
#Region " Constructors "
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes an instance of this class from the supplied parameters
    ''' </summary>
    Public Sub New(ByVal reportUserID As Long, ByVal reportID As Long, ByVal timing As String, ByVal userID As Long, _
                    ByVal entityID As Long, ByVal title As String, ByVal defaultCheckedState As Boolean)

        ' Fields are assigned directly, so no notification is raised.
        Me._reportUserID = reportUserID

        Me._reportID = reportID

        Me._timing = timing

        Me._userID = userID

        Me._entityID = entityID

        Me._title = title

        Me._defaultCheckedState = defaultCheckedState

    End Sub

    ''' <summary>
    ''' Closes the reader once this single row has been read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Initializes an instance of this class from the supplied data reader
    ''' </summary>
    ''' <param name="reader">Data reader that holds the data to copy</param>
    ''' <param name="closeAfterRead">Flag indicates whether reader object will be closed after this operation</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' The fallbacks are Long.MinValue for ids, Nothing for strings and False for the flag.
        ' After loading, a stored False cannot be told apart from the False fallback.
        Me._reportUserID = DataHelper.TryGetValueFromReader(reader, "ReportUserID", Long.MinValue)

        Me._reportID = DataHelper.TryGetValueFromReader(reader, "ReportID", Long.MinValue)

        Me._timing = DataHelper.TryGetValueFromReader(Of String)(reader, "Timing", Nothing)

        Me._userID = DataHelper.TryGetValueFromReader(reader, "UserID", Long.MinValue)

        Me._entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)

        Me._title = DataHelper.TryGetValueFromReader(Of String)(reader, "Title", Nothing)

        Me._defaultCheckedState = DataHelper.TryGetValueFromReader(reader, "DefaultCheckedState", False)

        ' This reads only the row the reader is on and never calls Read. Closing here discards
        ' any rows that follow.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    Public Sub New(ByVal dictionary As IDictionary)

        Me._reportUserID = DataHelper.TryGetValueFromDictionary(dictionary, "ReportUserID", Long.MinValue)

        Me._reportID = DataHelper.TryGetValueFromDictionary(dictionary, "ReportID", Long.MinValue)

        ' Strings fall back to String.Empty here but to Nothing in the reader constructor. The
        ' two loaders can therefore give different Timing and Title values.
        Me._timing = DataHelper.TryGetValueFromDictionary(dictionary, "Timing", String.Empty)

        Me._userID = DataHelper.TryGetValueFromDictionary(dictionary, "UserID", Long.MinValue)

        Me._entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)

        Me._title = DataHelper.TryGetValueFromDictionary(dictionary, "Title", String.Empty)

        Me._defaultCheckedState = DataHelper.TryGetValueFromDictionary(dictionary, "DefaultCheckedState", False)

    End Sub
    Public Sub New(ByVal source As UserReport)

        ' This goes through the setters, so each value that differs from a new instance's
        ' defaults (zero, Nothing, False) raises OnPropertyChanged.
        Me.ReportUserID = source.ReportUserID

        Me.ReportID = source.ReportID

        Me.Timing = source.Timing

        Me.UserID = source.UserID

        Me.EntityID = source.EntityID

        Me.Title = source.Title

        Me.DefaultCheckedState = source.DefaultCheckedState

    End Sub

#End Region
    Private _items As Generic.Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The field values are captured when this is first read. The dictionary is cached
            ' until a setter clears it, and any new field needs an entry here.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ReportUserID", Me._reportUserID)
                _items.Add("ReportID", Me._reportID)
                _items.Add("Timing", Me._timing)
                _items.Add("UserID", Me._userID)
                _items.Add("EntityID", Me._entityID)
                _items.Add("Title", Me._title)
                _items.Add("DefaultCheckedState", Me._defaultCheckedState)
            End If
            Return _items
        End Get
    End Property

    'Private static instance that can 
    'be used to compare against
    Private Shared _empty As UserReport
    Public Shared ReadOnly Property Empty() As UserReport
        Get

            ' Empty is created once and reused. The ids are Long.MinValue, the same value the
            ' loaders fall back to.
            If _empty Is Nothing Then

                Dim emptyInstance As New UserReport
                With emptyInstance

                    .ReportUserID = Long.MinValue

                    .ReportID = Long.MinValue

                    .Timing = String.Empty

                    .UserID = Long.MinValue

                    .EntityID = Long.MinValue

                    .Title = String.Empty

                    .DefaultCheckedState = False

                End With
                _empty = emptyInstance

            End If
            Return _empty

        End Get
    End Property


#Region " PropertyInformation Method "
    ''' <summary>
    ''' Returns a collection containing information about properties of this class
    ''' </summary>
    ''' <returns>Collection of properties information for this class</returns>        
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        With GetType(UserReport)

            ' GetProperty returns Nothing when no public property has this name. These strings
            ' must follow any property rename.
            result.Add(.GetProperty("ReportUserID"))

            result.Add(.GetProperty("ReportID"))

            result.Add(.GetProperty("Timing"))

            result.Add(.GetProperty("UserID"))

            result.Add(.GetProperty("EntityID"))

            result.Add(.GetProperty("Title"))

            result.Add(.GetProperty("DefaultCheckedState"))

        End With
        Return result
    End Function
#End Region

#Region " ReaderPropertyInformation Method "
    ''' <summary>
    ''' Returns a collection containing information about properties of this class
    ''' that will be used by the data reader class.
    ''' </summary>
    ''' <returns>Collection of properties information for this class</returns>
    ''' <remarks>
    ''' This function just calls PropertyInformation() function. Subclasses can overload
    ''' this function differently so that data reader class has a different subset of properties
    ''' as of this class.
    ''' </remarks>
    ''' <seealso cref="PropertyInformation()"></seealso>
    ''' <seealso cref="UserReportList.CreateReader()"/>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The data reader columns are exactly the properties from PropertyInformation.
        Return PropertyInformation()
    End Function
#End Region

End Class
