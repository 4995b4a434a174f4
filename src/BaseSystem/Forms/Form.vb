' Models a stored form record with an ID, a name, a version number, text contents and a zoom
' factor. An instance can be built from arguments, a reader row, a name-keyed dictionary or
' another instance. Each setter assigns unconditionally and clears the cached Items dictionary
' without raising any change event. PropertyInformation names the five properties for
' MxBusinessObjectDataReader, which FormList uses to expose a list of forms as a reader, and Empty
' returns one shared placeholder.
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxDataUtility

Namespace BaseSystem.Forms

<Serializable()> _
Public Class Form
    Inherits MxBusinessObject

#Region " Scalar Properties "

#Region "    FormID    "

    Public Overridable Property FormID() As Integer
        Get
            Return _formID
        End Get
        Set(ByVal value As Integer)
            ' No comparison and no change event: every assignment, even of the same value, stores
            ' it and drops the cached dictionary.
            _formID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _formID As Integer

#End Region

#Region "    Name    "

    Public Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _name As String

#End Region

#Region "    Version    "

    Public Overridable Property Version() As Integer
        Get
            Return _version
        End Get
        Set(ByVal value As Integer)
            _version = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _version As Integer

#End Region

#Region "    Contents    "

    Public Overridable Property Contents() As String
        Get
            Return _contents
        End Get
        Set(ByVal value As String)
            _contents = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _contents As String

#End Region

#Region "    ZoomFactor    "

    Public Overridable Property ZoomFactor() As Double
        Get
            Return _zoomFactor
        End Get
        Set(ByVal value As Double)
            _zoomFactor = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zoomFactor As Double

#End Region


#End Region

#Region " Constructors "

#Region "   Basic Constructor "

    Public Sub New()
        'nothing
    End Sub


#End Region

#Region "   Full Constructor   "

    Public Sub New(ByVal formID As Integer, ByVal name As String, ByVal version As Integer, _
            ByVal contents As String, ByVal zoomFactor As Double)
        ' The fields are set directly; _items is still Nothing here, so no cache needs clearing.
        _formID = formID
        _name = name
        _version = version
        _contents = contents
        _zoomFactor = zoomFactor
    End Sub

#End Region

#Region "   DataReader Constructor   "

    ''' <summary>
    ''' Closes the reader by default; FormList passes False so it can keep reading rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' The fallbacks are Integer.MinValue for the ID and version, Nothing for the strings and
        ' Double.MinValue for ZoomFactor.
        _formID = TryGetValueFromReader(reader, "FormID", Integer.MinValue)
        _name = TryGetValueFromReader(reader, "Name", CType(Nothing, String))
        _version = TryGetValueFromReader(reader, "Version", Integer.MinValue)
        _contents = TryGetValueFromReader(reader, "Contents", CType(Nothing, String))
        _zoomFactor = TryGetValueFromReader(reader, "ZoomFactor", Double.MinValue)
        If closeAfterRead = True Then
            reader.Close()
        End If
    End Sub

#End Region

#Region "   Dictionary Constructor    "

    'constructs the object with a dictonary, taking a dictionary to avoid typing error (always pass of string name regardless of type
    Public Sub New(ByVal dictionary As IDictionary)
        ' Missing strings fall back to String.Empty here but to Nothing in the reader constructor.
        _formID = TryGetValueFromDictionary(dictionary, "FormID", Integer.MinValue)
        _name = TryGetValueFromDictionary(dictionary, "Name", String.Empty)
        _version = TryGetValueFromDictionary(dictionary, "Version", Integer.MinValue)
        _contents = TryGetValueFromDictionary(dictionary, "Contents", String.Empty)
        _zoomFactor = TryGetValueFromDictionary(dictionary, "ZoomFactor", Double.MinValue)
    End Sub

#End Region

#Region "   Clone Constructor  "

    Public Sub New(ByVal source As Form)
        ' Copies through the setters; since they raise no events, the only side effect is clearing
        ' _items.
        FormID = source.FormID
        Name = source.Name
        Version = source.Version
        Contents = source.Contents
        ZoomFactor = source.ZoomFactor
    End Sub

#End Region

#End Region

#Region " Brinofen Data Exchange Support "

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on first read and cached until a setter sets _items to Nothing.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("FormID", _formID)
                _items.Add("Name", _name)
                _items.Add("Version", _version)
                _items.Add("Contents", _contents)
                _items.Add("ZoomFactor", _zoomFactor)
            End If
            Return _items
        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Static Methods (Factory) "

    Public Shared ReadOnly Property Empty() As Form
        Get
            ' Fills a local instance first and stores it in _empty only after all five values are
            ' set; that one instance is then shared by every caller.
            If _empty Is Nothing = True Then
                Dim emptyInstance As New Form
                With emptyInstance
                    .FormID = Integer.MinValue
                    .Name = String.Empty
                    .Version = Integer.MinValue
                    .Contents = String.Empty
                    ' Double.MinValue is the same value the reader and dictionary constructors use
                    ' when ZoomFactor is missing.
                    .ZoomFactor = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As Form

#End Region

#Region " Static Methods (Property Information) "

    ''' <summary>
    ''' Rebuilt on each call, in a fixed order; each string must match a property name or
    ''' GetProperty yields Nothing.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfoList As New PropertyInfoCollection
        Dim myType As Type = GetType(Form)
        propertyInfoList.Add(myType.GetProperty("FormID"))
        propertyInfoList.Add(myType.GetProperty("Name"))
        propertyInfoList.Add(myType.GetProperty("Version"))
        propertyInfoList.Add(myType.GetProperty("Contents"))
        propertyInfoList.Add(myType.GetProperty("ZoomFactor"))
        Return propertyInfoList
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so FormList.CreateReader exposes these five properties.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

End Namespace
