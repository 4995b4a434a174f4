' Holds one training course record: three Integer identifier fields, a name, a description and a
' Byte pass mark. An instance can be built from field values, from a data reader's current row,
' from a dictionary keyed by column name, or by copying another instance. Each setter stores a
' value only when it differs from the current one, then clears the cached Items dictionary and
' calls OnPropertyChanged with the property name. Empty returns one shared instance set to
' MinValue and empty strings, and PropertyInformation lists the six properties in the same order
' as Items.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common
Imports Brinofen.Common.Functions
Imports RENVATEC.Utilities

''' <summary>
''' Contains the class definiton and contracts.
''' </summary>
<Serializable()> Public Class TrainingCourse
    Inherits EntityBase

#Region " Constructors "

#Region " Custom "
    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    Public Sub New()

        MyBase.new()

    End Sub
    ''' <summary>
    ''' Custom constructor.
    ''' </summary>
    Public Sub New( _
        ByVal trainingCourseID As Integer, _
        ByVal courseID As Integer, _
        ByVal name As String, _
        ByVal description As String, _
        ByVal passMark As Byte, _
        ByVal trainingQualificationID As Integer _
    )
        ' Fields are set directly, so this constructor makes no OnPropertyChanged calls.
        _trainingCourseID = trainingCourseID
        _courseID = courseID
        _name = name
        _description = description
        _passMark = passMark
        _trainingQualificationID = trainingQualificationID
    End Sub

#End Region

#Region " Default "
    ''' <summary>
    ''' Constructor from a DataReader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Constructor from a DataReader with option to close reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' The third argument of each call is the default given for that column: MinValue for the
        ' Integer columns, Nothing for the strings and 0 for PassMark.
        _trainingCourseID = DataHelper.TryGetValueFromReader(reader, "TrainingCourseID", Integer.MinValue)
        _courseID = DataHelper.TryGetValueFromReader(reader, "CourseID", Integer.MinValue)
        ' The string default here is Nothing, while the dictionary constructor and Empty use
        ' String.Empty, so when the default is taken a reader-built course holds Nothing where a
        ' dictionary-built one holds an empty string.
        _name = DataHelper.TryGetValueFromReader(reader, "Name", CType(Nothing, String))
        _description = DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        _passMark = DataHelper.TryGetValueFromReader(reader, "PassMark", CType(0, Byte))
        _trainingQualificationID = DataHelper.TryGetValueFromReader(reader, "TrainingQualificationID", Integer.MinValue)

        ' Closes after this single row when closeAfterRead is True, which the one-argument
        ' constructor passes; TrainingCourseList passes False while looping.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' Constructor from an IDictionary.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _trainingCourseID = DataHelper.TryGetValueFromDictionary(dictionary, "TrainingCourseID", Integer.MinValue)
        _courseID = DataHelper.TryGetValueFromDictionary(dictionary, "CourseID", Integer.MinValue)
        _name = DataHelper.TryGetValueFromDictionary(dictionary, "Name", CType(String.Empty, String))
        _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", CType(String.Empty, String))
        _passMark = DataHelper.TryGetValueFromDictionary(dictionary, "PassMark", CType(0, Byte))
        _trainingQualificationID = DataHelper.TryGetValueFromDictionary(dictionary, "TrainingQualificationID", Integer.MinValue)

    End Sub

    ''' <summary>
    ''' Copy constructor.
    ''' </summary>
    Public Sub New(ByVal source As TrainingCourse)

        ' Copies through the setters, so change detection runs against the new object's starting
        ' values (0 and Nothing). For a source with TrainingCourseID 5, the setter sees 0 versus 5
        ' and calls OnPropertyChanged, while a source PassMark of 0 equals the start value and
        ' triggers nothing.
        TrainingCourseID = source.TrainingCourseID
        CourseID = source.CourseID
        Name = source.Name
        Description = source.Description
        PassMark = source.PassMark
        TrainingQualificationID = source.TrainingQualificationID

    End Sub

#End Region

#End Region

#Region " Instance "

#Region " Private "

#Region " Attributes "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _trainingCourseID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _courseID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _name As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _passMark As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _trainingQualificationID As Integer
    ''' <summary>
    ''' Cache behind Items; Nothing means it is rebuilt on the next read. Setters clear it only when
    ''' a value actually changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#End Region

#Region " Properties "
    Public Overridable Property [TrainingCourseID]() As Integer
        Get
            Return _trainingCourseID
        End Get
        Set(ByVal value As Integer)
            ' CObj on an Integer always boxes to a non-Nothing object, so the Nothing clauses are
            ' always False and the test reduces to Not _trainingCourseID.Equals(value). Setting 7
            ' over 7 does nothing; setting 8 over 7 stores the value, clears _items and raises the
            ' event.
            If CObj(_trainingCourseID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _trainingCourseID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_trainingCourseID) IsNot Nothing) Then
                _trainingCourseID = value
                ' The event fires after _items is cleared. A handler that reads Items during
                ' the event gets the new values.
                'Reset items (for child referencing)
                _items = Nothing
                OnPropertyChanged("TrainingCourseID")
            End If

        End Set
    End Property

    Public Overridable Property [CourseID]() As Integer
        Get
            Return _courseID
        End Get
        Set(ByVal value As Integer)
            If CObj(_courseID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _courseID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_courseID) IsNot Nothing) Then
                _courseID = value
                'Reset items (for child referencing)
                _items = Nothing
                OnPropertyChanged("CourseID")
            End If

        End Set
    End Property

    Public Overridable Property [Name]() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, giving three cases: old is Nothing and new is
            ' not; both are set and differ; new is Nothing and old is not. Equals is reached only
            ' when _name is set, and it compares ordinally with case, so changing "Intro" to
            ' "intro" counts as a change, while Nothing over Nothing does not.
            If _name Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _name.Equals(value) OrElse value Is Nothing AndAlso _name IsNot Nothing) Then
                _name = value
                'Reset items (for child referencing)
                _items = Nothing
                OnPropertyChanged("Name")
            End If

        End Set
    End Property

    Public Overridable Property [Description]() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If _description Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _description.Equals(value) OrElse value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                'Reset items (for child referencing)
                _items = Nothing
                OnPropertyChanged("Description")
            End If

        End Set
    End Property

    Public Overridable Property [PassMark]() As Byte
        Get
            Return _passMark
        End Get
        Set(ByVal value As Byte)
            ' Same reduction as the Integer setters: only a different byte, such as 70 over 60,
            ' stores the value and raises PassMark.
            If CObj(_passMark) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _passMark.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_passMark) IsNot Nothing) Then
                _passMark = value
                'Reset items (for child referencing)
                _items = Nothing
                OnPropertyChanged("PassMark")
            End If

        End Set
    End Property

    Public Overridable Property [TrainingQualificationID]() As Integer
        Get
            Return _trainingQualificationID
        End Get
        Set(ByVal value As Integer)
            If CObj(_trainingQualificationID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _trainingQualificationID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_trainingQualificationID) IsNot Nothing) Then
                _trainingQualificationID = value
                'Reset items (for child referencing)
                _items = Nothing
                OnPropertyChanged("TrainingQualificationID")
            End If

        End Set
    End Property

#End Region

#Region " Items "

    'Requires explicit rebuild of Items
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            'Build Items on demand
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                ' The Integer and Byte entries are boxed snapshots and strings cannot change in
                ' place, so the dictionary shows the values as of its last build. Key order
                ' matches PropertyInformation.
                _items.Add("TrainingCourseID", _trainingCourseID)
                _items.Add("CourseID", _courseID)
                _items.Add("Name", _name)
                _items.Add("Description", _description)
                _items.Add("PassMark", _passMark)
                _items.Add("TrainingQualificationID", _trainingQualificationID)

            End If
            Return _items
        End Get
    End Property
#End Region

#End Region

#Region " Methods "

#End Region

#Region " Shared "

#Region " Empty "

    ''' <summary>
    ''' The same instance is returned on every later call, so a caller that sets a property on Empty
    ''' changes it for all callers.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TrainingCourse
    Public Shared ReadOnly Property [Empty]() As TrainingCourse
        Get
            If _empty Is Nothing Then
                ' Built through the setters: each MinValue and String.Empty differs from the new
                ' object's 0 and Nothing and calls OnPropertyChanged on this instance. PassMark
                ' gets Byte.MinValue, which is 0 and equals its start value, so that setter does
                ' nothing.
                Dim emptyInstance As New TrainingCourse
                With emptyInstance
                    .TrainingCourseID = Integer.MinValue
                    .CourseID = Integer.MinValue
                    .[Name] = String.Empty
                    .[Description] = String.Empty
                    .PassMark = Byte.MinValue
                    .TrainingQualificationID = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " PropertyInformation "
    ''' <summary>
    ''' Cached list of PropertyInfo reflection objects.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim _t As Type
        Dim _pic As PropertyInfoCollection

        _t = GetType(TrainingCourse)
        ' Builds a new collection on every call. Type.GetProperty returns Nothing for a name that
        ' is not a public property, so these strings must follow any property rename.
        _pic = New PropertyInfoCollection

        _pic.Add(_t.GetProperty("TrainingCourseID"))
        _pic.Add(_t.GetProperty("CourseID"))
        _pic.Add(_t.GetProperty("Name"))
        _pic.Add(_t.GetProperty("Description"))
        _pic.Add(_t.GetProperty("PassMark"))
        _pic.Add(_t.GetProperty("TrainingQualificationID"))

        Return _pic

    End Function

#End Region

#Region " ReaderPropertyInformation "
    ''' <summary>
    ''' Cached list of PropertyInfo reflection objects.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

#End Region

End Class
