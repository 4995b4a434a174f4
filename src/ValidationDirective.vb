''' <summary>
''' Represents one validation rule as a serializable entity made of a property name, a directive
''' string and an optional list of directive strings. When either parameterised constructor builds
''' it, a directive of the form value:extendedValue is split at its first colon: the part before
''' stays in Directive and the rest moves to ExtendedValue. Setters raise change notifications only
''' on a real change and drop the cached Items dictionary, which its getter rebuilds on the next
''' read. A shared Empty instance and reflection-based property lists support callers that handle
''' entities generically.
''' </summary>
<Serializable()> _
Public Class ValidationDirective
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Extended Properties "

    Private _extendedValue As String 

    ''' <summary>
    ''' Filled only by the constructor-time split of Directive. Setting it directly raises no change
    ''' notification and leaves the Items cache alone, and it is not one of the Items entries.
    ''' </summary>
    Public Property ExtendedValue() As String
        Get
            Return _extendedValue
        End Get
        Set(ByVal Value As String)
            _extendedValue = value
        End Set
    End Property

    ' Directive format: value:extendedValue
    Private Sub ProcessExtendedValue()
        ' Splits at the first colon only, so "range:1:10" gives Directive "range" and
        ' ExtendedValue "1:10", and a leading colon leaves Directive empty. Without a colon
        ' neither field changes, so ExtendedValue stays Nothing. The split writes the field
        ' directly and bypasses the Directive setter and its notification.
        Dim val As String = _directive
        If Not String.IsNullOrEmpty(val) Then
            Dim tempIndex As Integer = val.IndexOf(":")
            If tempIndex >= 0 Then
                _directive = val.Substring(0, tempIndex)
                _extendedValue = val.Substring(tempIndex + 1)
            End If
        End If
    End Sub


#End Region
#Region "Properties"

    Public Overridable Property PropertyName() As String
        Get
            Return _propertyName
        End Get
        Set(ByVal Value As String)
            ' The three clauses cover null to value, value to a different value, and value to
            ' null, so assigning an identical string does nothing. On a change the Items snapshot
            ' is discarded so it cannot keep the old name.
            If (_propertyName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _propertyName.Equals(value)) OrElse (value Is Nothing AndAlso Not _propertyName Is Nothing) Then
                _propertyName = value
                _items = Nothing
                OnPropertyChanged("PropertyName")
            End If
        End Set
    End Property


    Public Overridable Property Directive() As String
        Get
            Return _directive
        End Get
        Set(ByVal Value As String)
            If (_directive Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _directive.Equals(value)) OrElse (value Is Nothing AndAlso Not _directive Is Nothing) Then
                _directive = value
                _items = Nothing
                OnPropertyChanged("Directive")
            End If
        End Set
    End Property

    Public Overridable Property DirectiveList() As List(Of String)
        Get
            Return _directiveList
        End Get
        Set(ByVal Value As List(Of String))
            ' List equality here is by reference, so assigning a different list with the same
            ' contents still counts as a change and raises the notification.
            If (_directiveList Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _directiveList.Equals(value)) OrElse (value Is Nothing AndAlso Not _directiveList Is Nothing) Then
                _directiveList = value
                _items = Nothing
                OnPropertyChanged("DirectiveList")
            End If
        End Set
    End Property

#End Region

#Region "Private instance fields "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _propertyName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _directive As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _directiveList As List(Of String)

#End Region

#Region "Constructors"

    Public Sub New()

    End Sub


    Sub New(ByVal propertyName As String, ByVal directive As String, ByVal directiveList As List(Of String))
        _propertyName = propertyName
        _directive = directive
        _directiveList = directiveList
        NewExtended(propertyName, directive, directiveList)

    End Sub

	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Get values from the dictionary.
        _propertyName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PropertyName", String.Empty)
        _directive = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Directive", String.Empty)
        ' The list is read with Nothing as its fallback argument while both strings get
        ' String.Empty, so a dictionary-built instance can have an empty Directive alongside a
        ' null list.
        _directiveList = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of List(Of String))(dictionary, "DirectiveList", Nothing)
        NewExtended(dictionary)
    End Sub

    Private Sub NewExtended(ByVal propertyName As String, ByVal directive As String, ByVal directiveList As List(Of String))
        'Extend Code For Directive Field
        ProcessExtendedValue()
        'End
    End Sub

    Private Sub NewExtended(ByVal dictionary As System.Collections.IDictionary)
        'Extend Code For Directive Field
        ProcessExtendedValue()
        'End
    End Sub


#End Region

#Region "Properties"

    Private _items As Generic.Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once from the current field values and reused until one of the three setters
            ' resets _items.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("PropertyName", _propertyName)
                _items.Add("Directive", _directive)
                _items.Add("DirectiveList", _directiveList)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "Empty Instance"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ValidationDirective
    Public Shared ReadOnly Property [Empty]() As ValidationDirective
        Get
            ' Created on first read and kept in a shared field, so every caller receives the same
            ' object and any change made to it is seen by all later readers.
            If _empty Is Nothing Then
                Dim emptyInstance As New ValidationDirective
                With emptyInstance
                    .PropertyName = String.Empty
                    .Directive = String.Empty
                    .DirectiveList = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region "Utility Methods"

    Public Overloads Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Lists the three data properties in the same order as the Items keys, and a new
        ' collection is built on each call.
        Dim pic As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As Type = GetType(ValidationDirective)
        pic.Add(t.GetProperty("PropertyName"))
        pic.Add(t.GetProperty("Directive"))
        pic.Add(t.GetProperty("DirectiveList"))
        Return pic
    End Function

    Public Overloads Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

    Public ReadOnly Property Key As String
        Get
            Return PropertyName
        End Get
    End Property

End Class
