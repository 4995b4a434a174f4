' Holds the outcome of validating a time punch: an error type, a message and whether a manager may
' override it. Values come from the three-argument constructor, from a dictionary with a fallback
' for each key, or from another result. Items is a dictionary built from the three fields on first
' read and cached; each property setter clears that cache so the next read reflects the change.
' PropertyInformation names the same three properties for reader-based access.
#Region " Imports "
Imports Brinofen.Common.Serialization
Imports System.Xml.Serialization
Imports RENVATEC
Imports RENVATEC.Utilities
#End Region

Namespace Labour

<Serializable()> _
Public Class TimePunchValidationResult
    Inherits MxBusinessObject

    Private _errorType As TimePunchValidationErrorType
    Private _errorMessage As String
    Private _managerCanOverride As Boolean
    ''' <summary>
    ''' Cache behind Items; Nothing means it is rebuilt from the three fields on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Items is marked XmlIgnore, so the XML holds only the three public properties.
    ''' </summary>
    Public Function Serialise() As Byte()
        Return SerializationHelper.XmlSerialise(Of TimePunchValidationResult)(Me).ToArray
    End Function

    Public Overridable Property ErrorType() As TimePunchValidationErrorType
        Get
            Return _errorType
        End Get
        Set(ByVal value As TimePunchValidationErrorType)
            _errorType = value
            ' Clearing the cache keeps Items from reporting the previous error type.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ErrorMessage() As String
        Get
            Return _errorMessage
        End Get
        Set(ByVal value As String)
            _errorMessage = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ManagerCanOverride() As Boolean
        Get
            Return _managerCanOverride
        End Get
        Set(ByVal value As Boolean)
            _managerCanOverride = value
            _items = Nothing
        End Set
    End Property

    Public Sub New()
        ' Do nothing.
    End Sub

    ''' <summary>
    ''' Sets the fields directly, so no cache exists yet; Items builds it on first read.
    ''' </summary>
    Public Sub New(ByVal errorType As TimePunchValidationErrorType, ByVal errorMessage As String, ByVal managerCanOverride As Boolean)
        _errorType = errorType
        _errorMessage = errorMessage
        _managerCanOverride = managerCanOverride
    End Sub

    ''' <summary>
    ''' Each lookup passes a fallback (None, an empty string, False). With all three keys absent,
    ''' the result carries the same values as Empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _errorType = MxDataUtility.TryGetValueFromDictionary(Of TimePunchValidationErrorType)(dictionary, "ErrorType", TimePunchValidationErrorType.None)
        _errorMessage = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ErrorMessage", String.Empty)
        _managerCanOverride = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "ManagerCanOverride", False)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so a Nothing source throws. The new object keeps its own Items
    ''' cache.
    ''' </summary>
    Public Sub New(ByVal source As TimePunchValidationResult)
        Me.ErrorType = source.ErrorType
        Me.ErrorMessage = source.ErrorMessage
        Me.ManagerCanOverride = source.ManagerCanOverride
    End Sub

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The same dictionary instance is returned until a setter clears it. Edits made by a
            ' caller to that dictionary show up in later reads but do not change the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ErrorType", _errorType)
                _items.Add("ErrorMessage", _errorMessage)
                _items.Add("ManagerCanOverride", _managerCanOverride)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' A single instance is created on first access and then shared by every caller. Its setters
    ''' are public, so a change made through Empty is seen by every later user.
    ''' </summary>
    Private Shared _empty As TimePunchValidationResult
    Public Shared ReadOnly Property Empty() As TimePunchValidationResult
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New TimePunchValidationResult()
                With emptyInstance
                    .ErrorType = TimePunchValidationErrorType.None
                    .ErrorMessage = String.Empty
                    .ManagerCanOverride = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Lists the same three properties that Items exposes, in the same order.
    ''' </summary>
    Public Overloads Shared Function PropertyInformation() As Utilities.PropertyInfoCollection
        Dim info As New Utilities.PropertyInfoCollection
        With GetType(TimePunchValidationResult)
            info.Add(.GetProperty("ErrorType"))
            info.Add(.GetProperty("ErrorMessage"))
            info.Add(.GetProperty("ManagerCanOverride"))
        End With
        Return info
    End Function

    Public Overloads Shared Function ReaderPropertyInformation() As Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class

End Namespace
