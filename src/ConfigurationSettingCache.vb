' Holds one configuration setting: a string value, an integer type code and a map from Int64 keys
' to strings, built on EntityBase's change-notification and Items contract. Each setter stores
' only a differing value, discards the cached Items dictionary and raises OnPropertyChanged, so
' Items is rebuilt on its next read. Constructors write the fields directly and raise nothing.
' Items, Empty and PropertyInformation all use the names Value, Type and Exceptions in that order,
' so renaming a property means changing each of them.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports RENVATEC.Utilities

<System.SerializableAttribute()> _
Public Class ConfigurationSettingCache
    Inherits EntityBase


#Region " Private members for properties "
    'Field mapped to the Value database column
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _value As System.String
    'Field mapped to the Type database column
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _type As System.Int32
    'Field mapped to the Exceptions database column
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exceptions As System.Collections.Generic.IDictionary(Of Long, System.String)
#End Region


#Region " Public Properties "
    Public Overridable Property Value() As System.String
        Get
            Return _value
        End Get
        Set(ByVal value As System.String)
            ' AndAlso binds tighter than OrElse, so this is three alternatives: Nothing to text,
            ' text to different text, or text to Nothing. _value.Equals is reached only when both
            ' are non-Nothing, because the Nothing-to-text case succeeds at the first clause.
            ' String.Equals is ordinal and case-sensitive, so "On" to "on" raises a change while
            ' "On" to "On" does nothing.
            If _value Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _value.Equals(value)) OrElse (value Is Nothing AndAlso Not _value Is Nothing) Then
                _value = value
                _items = Nothing
                OnPropertyChanged("Value")
            End If
        End Set
    End Property
    Public Overridable Property Type() As System.Int32
        Get
            Return _type
        End Get
        Set(ByVal value As System.Int32)
            ' CObj boxes the Int32, and a boxed value is never Nothing, so the first and third
            ' clauses are always False and only Not _type.Equals(value) decides; for example, 0 to
            ' Int32.MinValue raises a change, and 5 to 5 does not.
            If CObj(_type) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _type.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_type) Is Nothing) Then
                _type = value
                _items = Nothing
                OnPropertyChanged("Type")
            End If
        End Set
    End Property
    Public Overridable Property Exceptions() As System.Collections.Generic.IDictionary(Of Long, System.String)
        Get
            Return _exceptions
        End Get
        Set(ByVal value As System.Collections.Generic.IDictionary(Of Long, System.String))
            ' Uses the dictionary's own Equals, which for the standard Dictionary compares
            ' references, so assigning another dictionary with the same entries still counts as a
            ' change, while editing entries of the current one raises nothing.
            If _exceptions Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _exceptions.Equals(value)) OrElse (value Is Nothing AndAlso Not _exceptions Is Nothing) Then
                _exceptions = value
                _items = Nothing
                OnPropertyChanged("Exceptions")
            End If
        End Set
    End Property
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub

    Public Sub New(ByVal value As System.String, ByVal type As System.Int32, ByVal exceptions As System.Collections.Generic.IDictionary(Of Long, System.String))
        _value = value
        _type = type
        _exceptions = exceptions
    End Sub

    ''' <summary>
    ''' Initializes a new instance using the values in the dictionary
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The third arguments are the same sentinels that Empty assigns: String.Empty,
        ' Int32.MinValue and Nothing.
        _value = DataHelper.TryGetValueFromDictionary(dictionary, "Value", String.Empty)
        _type = DataHelper.TryGetValueFromDictionary(dictionary, "Type", Int32.MinValue)
        _exceptions = DataHelper.TryGetValueFromDictionary(dictionary, "Exceptions", CType(Nothing, IDictionary(Of Long, String)))
    End Sub
#End Region

#Region " Methods "
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Gets a dictionary of key/value pairs representing the properties
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter resets _items; constructors leave it Nothing,
            ' so the first read builds it from the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Value", _value)
                _items.Add("Type", _type)
                _items.Add("Exceptions", _exceptions)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Shared Methods "

    ''' <summary>
    ''' Property for returning an empty instance, it's unique per instance
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ConfigurationSettingCache
    Public Shared ReadOnly Property Empty() As ConfigurationSettingCache
        Get
            ' Created on first read, then shared by every caller, so a change made through its
            ' setters is seen by all later users of Empty. While it is being built, Value and Type
            ' raise OnPropertyChanged; Exceptions raises nothing because both the old and the new
            ' value are Nothing.
            If _empty Is Nothing Then
                Dim emptyInstance As New ConfigurationSettingCache
                With emptyInstance
                    .Value = String.Empty
                    .Type = Int32.MinValue
                    .Exceptions = Nothing
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Creates a collection of information about the properties of Type ConfigurationSettingCache
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        Dim t As Type = GetType(ConfigurationSettingCache)

        ' Type.GetProperty returns Nothing for a name with no matching public property, so these
        ' strings must match the property names exactly.
        pic.Add(t.GetProperty("Value"))
        pic.Add(t.GetProperty("Type"))
        pic.Add(t.GetProperty("Exceptions"))

        Return pic
    End Function

    ''' <summary>
    ''' Creates a collection of information on the various fields available from the reader. This is 
    ''' used when loading a list of ConfigurationSettingCache rows.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return ConfigurationSettingCache.PropertyInformation()
    End Function
#End Region
End Class
