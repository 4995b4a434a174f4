' Holds the fields shared by every stored form instance: its id, form id, version, contents text,
' name and zoom factor. Subclasses such as ItemFormInstance and EntityDateFormInstance add their
' own keys on top of these. Values arrive through the all-fields constructor, the copy
' constructor, or ReadFromReader, which the subclasses' reader constructors call to fill these
' fields from the current row. The setters store the value as given, with no change test and no
' notification.
Imports RENVATEC.Utilities
Imports Brinofen.Common

Namespace BaseSystem.Forms

    Public Class FormInstance
        Inherits MxBusinessObject

        Private _formInstanceID As Int32
        Private _formID As Int32
        Private _version As Int32
        Private _contents As String
        Private _formName As String
        Private _zoomFactor As Double

        Public Overridable Property FormInstanceID() As Int32
            Get
                Return _formInstanceID
            End Get
            Set(ByVal value As Int32)
                _formInstanceID = value
            End Set
        End Property

        Public Overridable Property FormID() As Int32
            Get
                Return _formID
            End Get
            Set(ByVal value As Int32)
                _formID = value
            End Set
        End Property

        Public Overridable Property Version() As Int32
            Get
                Return _version
            End Get
            Set(ByVal value As Int32)
                _version = value
            End Set
        End Property

        Public Overridable Property Contents() As String
            Get
                Return _contents
            End Get
            Set(ByVal value As String)
                _contents = value
            End Set
        End Property

        Public Overridable Property FormName() As String
            Get
                Return _formName
            End Get
            Set(ByVal value As String)
                _formName = value
            End Set
        End Property

        ''' <summary>
        ''' The ratio of the form's original size to the size it will be displayed
        ''' on-screen
        ''' </summary>
        Public Overridable Property ZoomFactor() As Double
            Get
                Return _zoomFactor
            End Get
            Set(ByVal value As Double)
                _zoomFactor = value
            End Set
        End Property

        Public Sub New()
        End Sub

        Public Sub New( _
            ByVal formInstanceID As Int32, _
            ByVal formID As Int32, _
            ByVal version As Int32, _
            ByVal contents As String, _
            ByVal formName As String, _
            ByVal zoomFactor As Double)
            ' The fields are assigned directly, bypassing the overridable setters.
            _formInstanceID = formInstanceID
            _formID = formID
            _version = version

            _contents = contents
            _formName = formName
            _zoomFactor = zoomFactor
        End Sub

        ''' <summary>
        ''' Copy constructor
        ''' </summary>
        Public Sub New(ByVal source As FormInstance)
            ' This copies through the overridable setters, so a subclass that overrides one of
            ' them runs its override here, before the subclass constructor body has run.
            FormInstanceID = source.FormInstanceID
            FormID = source.FormID
            Version = source.Version

            Contents = source.Contents
            FormName = source.FormName
            ZoomFactor = source.ZoomFactor
        End Sub

        ''' <summary>
        ''' This reads the reader's current row without advancing or closing it, so the caller
        ''' handles both. The third argument of each call is the fallback handed to MxDataUtility:
        ''' Int32.MinValue for the ids and the version, Nothing for the two strings, and
        ''' Double.MinValue for ZoomFactor.
        ''' </summary>
        Protected Sub ReadFromReader(ByVal reader As IDataReader)
            _formInstanceID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "FormInstanceID", Int32.MinValue)
            _formID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "FormID", Int32.MinValue)
            _version = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "Version", Int32.MinValue)
            _contents = MxDataUtility.TryGetValueFromReader(Of [String])(reader, "Contents", DirectCast(Nothing, [String]))
            _formName = MxDataUtility.TryGetValueFromReader(Of [String])(reader, "FormName", DirectCast(Nothing, [String]))
            _zoomFactor = MxDataUtility.TryGetValueFromReader(Of [Double])(reader, "ZoomFactor", Double.MinValue)
        End Sub

    End Class
End Namespace
